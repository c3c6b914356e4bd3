''' <summary>
''' The flavour/note choices of a menu type, used through its default instance:
''' fmItemNote.ShowForm(typeNo, ByRef note, ByRef notePrice, itemName). One button per note
''' (see fmPickBtn).
''' </summary>
Public Class fmItemNote
    Inherits fmPickBtn

    ''' <summary>
    ''' Offers the MENUNOTE notes of type pvTypeNo (those whose Remark is psItemName when a name is
    ''' given; else each with its surcharge, the Remark) and 清除 for none. True only when the user
    ''' picked one: psNote then holds the note ("" for 清除) and psNotePrice its surcharge. False at
    ''' once when there are no notes.
    ''' </summary>
    Public Function ShowForm(pvTypeNo As Object, ByRef psNote As String, ByRef psNotePrice As String, psItemName As String) As Boolean
        On Error GoTo ErrHandler
        Dim lrs As FitsRS, lsPick As String = "", li As Integer
        Dim lNotes As New List(Of String), lPrices As New List(Of String), lItems As New List(Of String)
        If psItemName <> "" Then
            lrs = goFC.ExecuteParam("SELECT ItemNote, '' as Remark From MENUNOTE Where TypeNo = ? And Remark = ? ORDER BY ListNo", CLng(Val(pvTypeNo)), psItemName)
        Else
            lrs = goFC.ExecuteParam("SELECT ItemNote, Remark From MENUNOTE Where TypeNo = ? ORDER BY ListNo", CLng(Val(pvTypeNo)))
        End If
        If lrs.EOF Then GoTo ExitProc
        Do While Not lrs.EOF
            lNotes.Add(lrs("ItemNote"))
            lPrices.Add(lrs("Remark"))
            lItems.Add(lrs("ItemNote") & If(Val(lrs("Remark")) <> 0, " " & Format(Val(lrs("Remark")), "+0.##;-0.##"), ""))
            lrs.MoveNext()
        Loop
        lNotes.Add("") : lPrices.Add("") : lItems.Add(_T("清除", ""))
        If Not ShowPick(lsPick, If(psItemName <> "", psItemName, _T("口味備註", "")), lItems) Then GoTo ExitProc
        li = lItems.IndexOf(lsPick)
        psNote = lNotes(li)
        psNotePrice = lPrices(li)
        ShowForm = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("fmItemNote_ShowForm")
        Resume ExitProc
    End Function
End Class
