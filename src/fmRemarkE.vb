''' <summary>
''' The remark editor, used through its default instance: fmRemarkE.ShowForm(ByRef remark).
''' </summary>
Public Class fmRemarkE
    Inherits frmDialog

    Friend txtRemark As TextBox

    Public Sub New()
        Text = _T("備註", "")
        txtRemark = New TextBox With {.Name = "txtRemark", .Dock = DockStyle.Fill, .Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical}
        Controls.Add(txtRemark)
        txtRemark.BringToFront()
        ClientSize = New Size(560, 320)
    End Sub

    ''' <summary>
    ''' Edits psRemark over several lines; it takes the edited text only when the user confirmed.
    ''' </summary>
    Public Sub ShowForm(ByRef psRemark As String)
        On Error GoTo ErrHandler
        txtRemark.Text = psRemark
        ActiveControl = txtRemark
        If ShowDialog() = DialogResult.OK Then psRemark = txtRemark.Text
ExitProc:
        Exit Sub
ErrHandler:
        ErrorProc("fmRemarkE_ShowForm")
        Resume ExitProc
    End Sub
End Class
