''' <summary>
''' A choice shown as one large button per item, used through its default instance:
''' fmPickBtn.ShowPick(ByRef picked, title, items). Pressing an item's button (cmdItem0, cmdItem1,
''' …) picks it.
''' </summary>
Public Class fmPickBtn
    Inherits frmDialog

    Friend pnlItems As FlowLayoutPanel
    Private msPicked As String

    Public Sub New()
        pnlItems = New FlowLayoutPanel With {.Name = "pnlItems", .Dock = DockStyle.Fill, .AutoScroll = True, .Padding = New Padding(6)}
        Controls.Add(pnlItems)
        pnlItems.BringToFront()
        cmdOK.Visible = False
        AcceptButton = Nothing
        ClientSize = New Size(560, 420)
    End Sub

    ''' <summary>
    ''' Shows psTitle and one button per item of pItems. True only when the user pressed one;
    ''' psPicked then holds its text.
    ''' </summary>
    Public Function ShowPick(ByRef psPicked As String, psTitle As String, pItems As List(Of String)) As Boolean
        On Error GoTo ErrHandler
        Dim li As Integer
        Text = psTitle
        Do While pnlItems.Controls.Count > 0
            pnlItems.Controls(0).Dispose()
        Loop
        For li = 0 To pItems.Count - 1
            AddButton(pnlItems, pItems(li), "cmdItem" & li, AddressOf cmdItem_Click, 170, 64)
        Next
        If ShowDialog() <> DialogResult.OK Then GoTo ExitProc
        psPicked = msPicked
        ShowPick = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc(Name & "_ShowPick")
        Resume ExitProc
    End Function

    Private Sub cmdItem_Click(sender As Object, e As EventArgs)
        msPicked = sender.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
