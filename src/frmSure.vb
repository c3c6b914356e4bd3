''' <summary>
''' The program's yes/no question, used through its default instance: frmSure.ShowMsg(message,
''' "", True) is True only when the user answered yes (see frmMsg.ShowMsg).
''' </summary>
Public Class frmSure
    Inherits frmMsg

    Public Sub New()
        Text = _T("確認", "")
        cmdOK.Text = _T("是", "")
        cmdCancel.Text = _T("否", "")
    End Sub
End Class
