''' <summary>
''' The numeric keypad of the touch screen, used through its default instance:
''' frmNumKey.ShowInput(ByRef value, prompt, ""). The on-screen keys and the keyboard both type
''' into txtValue.
''' </summary>
Public Class frmNumKey
    Inherits frmDialog

    Friend lblPrompt As Label
    Friend WithEvents txtValue As TextBox
    Private msFilter As String

    Public Sub New()
        Me.New("789456123-0.", 3, "789456123-0.")
    End Sub

    ''' <summary>
    ''' Builds the keypad: one key per character of psKeys, piPerRow keys a row, then the
    ''' backspace and clear keys. Typed characters not in psFilter are refused ("" takes all).
    ''' </summary>
    Protected Sub New(psKeys As String, piPerRow As Integer, psFilter As String)
        Dim lpnlKeys As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .Padding = New Padding(4)}
        Dim lsKey As Char
        msFilter = psFilter
        Text = _T("請輸入", "")
        Controls.Add(lpnlKeys)
        lpnlKeys.BringToFront()
        txtValue = New TextBox With {.Name = "txtValue", .Dock = DockStyle.Top, .Font = New System.Drawing.Font(Font.FontFamily, 18)}
        Controls.Add(txtValue)
        lblPrompt = New Label With {.Name = "lblPrompt", .Dock = DockStyle.Top, .Height = 32, .TextAlign = ContentAlignment.MiddleLeft}
        Controls.Add(lblPrompt)
        For Each lsKey In psKeys
            AddButton(lpnlKeys, lsKey, "cmdKey" & lsKey, AddressOf cmdKey_Click, 70, 56)
        Next
        AddButton(lpnlKeys, "←", "cmdBack", AddressOf cmdBack_Click, 70, 56)
        AddButton(lpnlKeys, _T("清除", ""), "cmdClear", AddressOf cmdClear_Click, 70, 56)
        ClientSize = New Size(piPerRow * 76 + 12, -Int(-(Len(psKeys) + 2) / piPerRow) * 62 + 150)
    End Sub

    ''' <summary>
    ''' Shows the keypad with psValue typed in. True only when the user confirmed; psValue then
    ''' holds what was typed. psTitle (if given) is the window title.
    ''' </summary>
    Public Function ShowInput(ByRef psValue As String, psPrompt As String, psTitle As String) As Boolean
        On Error GoTo ErrHandler
        Text = If(psTitle <> "", psTitle, _T("請輸入", ""))
        lblPrompt.Text = psPrompt
        txtValue.Text = psValue
        txtValue.SelectAll()
        ActiveControl = txtValue
        If ShowDialog() <> DialogResult.OK Then GoTo ExitProc
        psValue = txtValue.Text
        ShowInput = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc(Name & "_ShowInput")
        Resume ExitProc
    End Function

    Private Sub cmdKey_Click(sender As Object, e As EventArgs)
        txtValue.SelectedText = sender.Text
        txtValue.Focus()
    End Sub

    Private Sub cmdBack_Click(sender As Object, e As EventArgs)
        If txtValue.SelectionLength = 0 AndAlso txtValue.SelectionStart > 0 Then txtValue.Select(txtValue.SelectionStart - 1, 1)
        txtValue.SelectedText = ""
        txtValue.Focus()
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs)
        txtValue.Text = ""
        txtValue.Focus()
    End Sub

    Private Sub txtValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValue.KeyPress
        If msFilter <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso InStr(msFilter, e.KeyChar) = 0 Then e.Handled = True
    End Sub
End Class
