''' <summary>
''' The common frame of the program's modal dialogs: a bottom bar with the confirm button cmdOK
''' (the AcceptButton, Enter) and the cancel button cmdCancel (the CancelButton, Escape), a fixed
''' border and a large font for the touch screen.
''' </summary>
Public Class frmDialog
    Inherits System.Windows.Forms.Form

    Friend cmdOK As Button
    Friend cmdCancel As Button
    Friend pnlButtons As FlowLayoutPanel

    Public Sub New()
        Font = New System.Drawing.Font(SystemFonts.DefaultFont.FontFamily, 12)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(480, 300)
        pnlButtons = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 60, .FlowDirection = FlowDirection.RightToLeft, .TabIndex = 99}
        Controls.Add(pnlButtons)
        cmdCancel = AddButton(pnlButtons, _T("取消", ""), "cmdCancel", Nothing)
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.TabIndex = 1
        cmdOK = AddButton(pnlButtons, _T("確定", ""), "cmdOK", Nothing)
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.TabIndex = 0
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' Adds a button to poParent; pfClick (if given) handles its click.
    ''' </summary>
    Friend Function AddButton(poParent As Control, psText As String, psName As String, pfClick As EventHandler,
                              Optional piWidth As Integer = 100, Optional piHeight As Integer = 48) As Button
        Dim lbtn As New Button With {.Text = psText, .Name = psName, .Size = New Size(piWidth, piHeight)}
        If pfClick IsNot Nothing Then AddHandler lbtn.Click, pfClick
        poParent.Controls.Add(lbtn)
        Return lbtn
    End Function
End Class
