''' <summary>
''' The program's message box, used through its default instance: frmMsg.ShowMsg(message, "" or
''' seconds, False).
''' </summary>
Public Class frmMsg
    Inherits frmDialog

    Friend lblMsg As Label
    Private WithEvents tmrClose As Timer

    Public Sub New()
        Text = _T("訊息", "")
        lblMsg = New Label With {.Name = "lblMsg", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Padding = New Padding(12)}
        Controls.Add(lblMsg)
        lblMsg.BringToFront()
        tmrClose = New Timer
    End Sub

    ''' <summary>
    ''' Shows psMsg until the user closes it. A number in pvSeconds closes it by itself after that
    ''' many seconds; pbAsk adds the cancel button. True only when the user confirmed.
    ''' </summary>
    Public Function ShowMsg(psMsg As String, pvSeconds As Object, pbAsk As Boolean) As Boolean
        On Error GoTo ErrHandler
        lblMsg.Text = psMsg
        cmdCancel.Visible = pbAsk
        CancelButton = If(pbAsk, cmdCancel, cmdOK)
        ActiveControl = cmdOK
        If IsNumeric(pvSeconds) AndAlso Val(pvSeconds) > 0 Then
            tmrClose.Interval = CInt(Val(pvSeconds) * 1000)
            tmrClose.Enabled = True
        End If
        ShowMsg = (ShowDialog() = DialogResult.OK)
ExitProc:
        tmrClose.Enabled = False
        Exit Function
ErrHandler:
        ErrorProc("frmMsg_ShowMsg")
        Resume ExitProc
    End Function

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        Close()
    End Sub
End Class
