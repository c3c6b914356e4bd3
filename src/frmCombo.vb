Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The pick list: rows of a code and its description in the grid fgCode, one of them picked by
''' double-click, Enter or cmdOK. Used through its default instance (PickSQL, PickRST, PickItem, or
''' rows added to fgCode and then SelectItem) and as New frmCombo.
''' </summary>
Public Class frmCombo
    Inherits frmDialog

    Friend WithEvents fgCode As C1FlexGridClassic

    Public Sub New()
        fgCode = New C1FlexGridClassic With {.Name = "fgCode", .Dock = DockStyle.Fill}
        Controls.Add(fgCode)
        fgCode.BringToFront()
        fgCode.Rows = 1
        fgCode.Cols = 2
        fgCode.SelectionMode = SelModeSettings.flexSelectionByRow
        fgCode.Editable = EditableSettings.flexEDNone
        GridFunc.FGSetHeader(fgCode, _T("代碼", "") & "|" & _T("說明", ""))
        fgCode.ColWidth(0) = 120
        fgCode.ColWidth(1) = 360
        ClientSize = New Size(520, 480)
    End Sub

    ''' <summary>
    ''' PickRST on the rows of psSQL (run on goFC).
    ''' </summary>
    Public Function PickSQL(psSQL As String, ByRef psCode As String, ByRef psDscp As String, psCaption1 As String, psCaption2 As String) As Boolean
        On Error GoTo ErrHandler
        PickSQL = PickRST(goFC.Execute(psSQL, 0), psCode, psDscp, psCaption1, psCaption2)
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("frmCombo_PickSQL")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' PickSQL under the name the menu screen uses (psTitle the description's caption).
    ''' </summary>
    Public Function PickItem(psSQL As String, ByRef psCode As String, ByRef psDscp As String, psCaption1 As String, psTitle As String) As Boolean
        Return PickSQL(psSQL, psCode, psDscp, psCaption1, psTitle)
    End Function

    ''' <summary>
    ''' Lists the rows of prs (first field the code, second the description) under the captions
    ''' given ("" keeps 代碼/說明) and lets the user pick one (see SelectItem).
    ''' </summary>
    Public Function PickRST(prs As FitsRS, ByRef psCode As String, ByRef psDscp As String, psCaption1 As String, psCaption2 As String) As Boolean
        On Error GoTo ErrHandler
        GridFunc.FGLoad(fgCode, prs)
        GridFunc.FGSetHeader(fgCode, _T("代碼", "") & "|" & _T("說明", ""))
        PickRST = SelectItem(psCode, psDscp, psCaption1, psCaption2)
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("frmCombo_PickRST")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' Shows the rows now in fgCode; captions given replace the column headers, the second also
    ''' titles the window. True only when the user picked a row: psCode then holds its code and
    ''' psDscp its description (the code when it has none).
    ''' </summary>
    Public Function SelectItem(ByRef psCode As String, ByRef psDscp As String, psCaption1 As String, psCaption2 As String) As Boolean
        On Error GoTo ErrHandler
        If psCaption1 <> "" Then fgCode(0, 0) = psCaption1
        If psCaption2 <> "" Then fgCode(0, 1) = psCaption2
        Text = If(psCaption2 <> "", psCaption2, _T("請選擇", ""))
        If fgCode.Rows > 1 Then fgCode.Row = 1
        ActiveControl = fgCode
        If ShowDialog() <> DialogResult.OK Then GoTo ExitProc
        psCode = fgCode(fgCode.Row, 0)
        psDscp = fgCode(fgCode.Row, 1)
        If psDscp = "" Then psDscp = psCode
        SelectItem = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("frmCombo_SelectItem")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' Enter on the grid picks the current row (the grid would otherwise take it to move down).
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter AndAlso fgCode.ContainsFocus Then
            cmdOK.PerformClick()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub fgCode_DoubleClick(sender As Object, e As EventArgs) Handles fgCode.DoubleClick
        cmdOK.PerformClick()
    End Sub

    Private Sub frmCombo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK AndAlso fgCode.Row < 1 Then e.Cancel = True
    End Sub
End Class
