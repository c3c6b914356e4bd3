' Runs an order-entry menu screen with three button grids: categories, items of the open category,
' and notes that change the selected grid line. AddButtonToPanel builds each grid and picks its
' click handler from the panel name. A category click loads page 1 of its items and its notes. The
' open category number and item page are kept in cmdPrevPage.Tag and cmdNextPage.Tag, which the
' paging and note handlers read back. Item clicks and typed codes add or change grid lines through
' helpers. Note clicks edit the selected line's note, price and amount, then CalcTotal recomputes
' the subtotal.
Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows one page of 30 items for a category. Each item goes to a fixed button slot taken from
    ''' its ItemNo, so gaps in numbering leave hidden buttons. Any runtime error goes to ErrorProc
    ''' with the method name, and the method then exits; every handler here works the same way.
    ''' </summary>
    Private Sub DispItemByNo(psTypeNo As String, psColor As String, piPage As Integer)
        ' MENUITEM
        On Error GoTo ErrorHandler

        Dim liPageBtn As Integer = 30

        Dim liBtnCount As Integer
        Dim i As Integer

        liBtnCount = mItemButtonList.Count

        Dim liItemNo As Integer
        Dim liStartNo As Integer
        Dim liEndNo As Integer

        ' For example, page 2 gives start 31 and end 60.
        liStartNo = (piPage - 1) * liPageBtn + 1
        liEndNo = piPage * liPageBtn

        vSQL = "SELECT RNo, ItemNo, ItemName, Remark,ItemCode, ImgFile FROM MENUITEM"
        vSQL = vSQL & " WHERE TypeNo = " & CLng(Val(psTypeNo))
        vSQL = vSQL & "   AND ItemNo < 900  "
        vSQL = vSQL & "   AND ItemNo >= " & liStartNo
        ' The query reads one page past the end. This lets the loop below see whether any item
        ' lies beyond this page.
        vSQL = vSQL & "   AND ItemNo <= " & (liEndNo + liPageBtn)
        vSQL = vSQL & " ORDER BY ItemNo"

        Dim RS As FitsRS

        Dim liRow As Integer

        RS = goFC.Execute(vSQL, 0)

        ' Prev is hidden here. cmdNextPage_Click and cmdPrevPage_Click set it again after this
        ' call returns.
        cmdNextPage.Visible = False
        cmdPrevPage.Visible = False

        ' All slots are reset first, so buttons left over from an earlier category or page are
        ' hidden.
        For i = 0 To (liBtnCount - 1)
            mItemButtonList(i).Tag = -1
            mItemButtonList(i).Visible = False
        Next

        Dim lsImgFile As String

        liRow = 0

        While (RS.EOF = False)
            liItemNo = Val(RS("ItemNo"))
            lsImgFile = RS("ImgFile") & ""
            ' The first row past this page ends the loop with the recordset not at EOF. That is
            ' what turns the Next button on below.
            If (liItemNo > liEndNo) Then
                Exit While
            End If

            ' The slot is the offset within the page. For example, item 45 on page 2 goes to
            ' button 14.
            liRow = liItemNo - liStartNo

            ' An ImgFile value that starts with "&H" is treated as a colour text and used as the
            ' button's back colour.
            If (Mid(lsImgFile, 1, 2) = "&H") Then
                mItemButtonList(liRow).BackColor = TranslateColor(lsImgFile, Drawing.Color.AliceBlue, True)
                mItemButtonList(liRow).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            End If

            mItemButtonList(liRow).Text = RS("ItemName")
            mItemButtonList(liRow).Visible = True

            RS.MoveNext()
        End While

        If (RS.EOF) Then
            cmdNextPage.Visible = False
        Else
            cmdNextPage.Visible = True
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("DispItemByNo")
        GoTo ExitHandler
        Resume Next
    End Sub


    Private Sub DispMenuItem(psTypeNo As String, psColor As String, piPage As Integer)
        ' MENUITEM
        On Error GoTo ErrorHandler

        ' Only forwards to DispItemByNo. psColor is passed through unchanged.
        DispItemByNo(psTypeNo, psColor, piPage)
        Exit Sub

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("DispMenuItem")
        GoTo ExitHandler
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the note buttons for a category. psListNo is empty for the first page, or the first
    ''' ListNo to show for a later page.
    ''' </summary>
    Private Sub DispMenuNote(psTypeNo As String, psListNo As String)
        ' MenuNote
        On Error GoTo ErrorHandler


        Dim liBtnCount As Integer
        Dim i As Integer

        liBtnCount = mNoteButtonList.Count

        ' With no note buttons, nothing is queried.
        If (liBtnCount <= 0) Then Exit Sub

        ' The count covers every note of the category, not only those from psListNo on. Later
        ' pages therefore also take the paging branch below.
        vSQL = "SELECT Count(*) as RecCount FROM MENUNote"
        vSQL = vSQL & " WHERE TypeNo = " & CLng(Val(psTypeNo))

        Dim RS As FitsRS
        Dim liNoteCount As Integer

        RS = goFC.Execute(vSQL, 0)
        liNoteCount = RS("RecCount")


        vSQL = "SELECT * FROM MENUNote"
        vSQL = vSQL & " WHERE TypeNo = " & CLng(Val(psTypeNo))
        If (psListNo = "") Then
        Else
            vSQL = vSQL & " And ListNo >= " & Trim(Str(Val(psListNo)))
        End If
        vSQL = vSQL & " ORDER BY ListNo"


        RS = goFC.Execute(vSQL, 0)

        i = 0

        ' When the notes cannot all fit, the last button is kept for paging.
        If (liNoteCount > liBtnCount) Then

            While (RS.EOF = False)
                mNoteButtonList(i).Text = RS("ItemNote")
                ' Remark is stored in Tag because cmdMenuNote_Click reads it as the price this note
                ' adds.
                mNoteButtonList(i).Tag = RS("Remark")
                mNoteButtonList(i).Visible = True
                i = i + 1
                ' With 8 buttons, notes fill slots 0 to 6. Slot 7 then becomes the page button,
                ' and its Tag is the current row's ListNo plus 1. cmdMenuNote_Click passes that
                ' Tag back in as psListNo.
                If (i >= (liBtnCount - 1)) Then
                    mNoteButtonList(i).Text = "下一頁"
                    mNoteButtonList(i).Tag = Val(RS("ListNo")) + 1
                    mNoteButtonList(i).Visible = True
                    Exit While
                End If

                RS.MoveNext()
            End While

            ' If the notes ran out before the page button was reached, the slots up to it are
            ' hidden.
            While (i < (liBtnCount - 1))
                mNoteButtonList(i).Visible = False
                i = i + 1
                If (i < (liBtnCount - 1)) Then
                    mNoteButtonList(liBtnCount - 1).Text = "下一頁"
                    mNoteButtonList(liBtnCount - 1).Tag = ""
                End If
            End While
        Else

            ' Every note fits, so each button shows a note and the unused ones are hidden.
            While (RS.EOF = False)
                mNoteButtonList(i).Text = RS("ItemNote")
                mNoteButtonList(i).Tag = RS("Remark")
                mNoteButtonList(i).Visible = True
                i = i + 1
                If (i >= liBtnCount) Then
                    Exit While
                End If

                RS.MoveNext()
            End While

            While (i < liBtnCount)
                mNoteButtonList(i).Visible = False
                i = i + 1
            End While
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("DispMenuNote")
        GoTo ExitHandler
        Resume Next
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        On Error GoTo ErrorHandler

        Dim lsItemNo As String
        Dim lsRemark As String

        lsItemNo = ""
        lsRemark = ""

        ' The two locals set above are not used. The handler only closes the form.
        Me.Close()

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdExit_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    Private Sub fmAP03_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        On Error GoTo ErrorHandler

        Select Case e.KeyCode
            Case Keys.F1
            Case Keys.F5
            ' Enter is marked handled here. KeyPress then treats it as the end of a typed code,
            ' and F1 and F5 do nothing.
            Case Keys.Enter
                e.Handled = True
        End Select

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmAP03_KeyDown")
        GoTo ExitHandler
        Resume Next
    End Sub

    Private Sub fmAP03_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress


        On Error GoTo ErrorHandler

        ' Builds a typed item code from digits, letters, space and hyphen, and echoes it in
        ' lblMsg.
        Select Case e.KeyChar
            Case "0" To "9"
                msInCode = msInCode & e.KeyChar
                e.Handled = True
                lblMsg.Text = msInCode
            Case "a" To "z"
                msInCode = msInCode & e.KeyChar
                e.Handled = True
                lblMsg.Text = msInCode
            Case "A" To "Z"
                msInCode = msInCode & e.KeyChar
                e.Handled = True
                lblMsg.Text = msInCode
            Case " ", "-"
                msInCode = msInCode & e.KeyChar
                e.Handled = True
                lblMsg.Text = msInCode
            ' Enter sends a non-empty code to AddOrderByCode and clears the buffer. An empty
            ' buffer does nothing.
            Case vbCr
                If (msInCode <> "") Then
                    lblMsg.Text = _T("輸入代碼: ", "") & msInCode
                    Call AddOrderByCode(msInCode)
                    msInCode = ""
                End If

                e.Handled = True
            ' Other keys only show ".." and leave the buffered code as it is.
            Case Else
                lblMsg.Text = ".."
        End Select


ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fmAP03_KeyPress")
        GoTo ExitHandler
        Resume Next
    End Sub

    Private Sub fmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clicking the first category button on load shows its items and notes. The list must
        ' already hold at least one button.
        mTypeButtonList(0).PerformClick()
    End Sub


    ''' <summary>
    ''' Lays out a grid of equal buttons with 3-pixel gaps and adds them to both the panel and
    ''' pList. The panel is cleared, but pList is appended to.
    ''' </summary>
    Private Sub AddButtonToPanel(ByRef pPanel As Panel, piRows As Integer, piCols As Integer, ByRef pList As List(Of Button))

        On Error GoTo ErrorHandler

        If (piRows <= 0) Then Exit Sub

        pPanel.Controls.Clear()

        Dim i, j As Integer
        Dim liSpcH, liSpcW As Integer
        Dim liHei, liWid As Integer
        Dim liTmp As Integer


        liSpcH = 3
        liSpcW = 3
        liTmp = (piRows + 1) * liSpcH
        ' Height per button is (panel height minus the gaps) divided by rows, cut to a whole
        ' number. For example, 300 high with 4 rows gives (300 - 15) / 4 = 71.
        liHei = Int((pPanel.Height - liTmp) / piRows)
        liTmp = (piCols + 1) * liSpcW
        liWid = Int((pPanel.Width - liTmp) / piCols)
        Dim lBtn As Button

        For i = 0 To piRows - 1
            For j = 0 To piCols - 1
                lBtn = New Button()
                lBtn.Width = liWid
                lBtn.Height = liHei
                ' With a width of 76, column 2 starts at 3 + 2 * 79 = 161.
                lBtn.Left = liSpcW + j * (liSpcW + liWid)
                lBtn.Top = liSpcH + i * (liSpcH + liHei)

                lBtn.FlatStyle = System.Windows.Forms.FlatStyle.Standard
                pPanel.Controls.Add(lBtn)

                ' The panel name decides the colour and which of the three click handlers the
                ' button gets.
                If (pPanel.Name = "pnlMenuType") Then
                    lBtn.BackColor = Color.Yellow
                    AddHandler lBtn.Click, AddressOf cmdMenuType_Click
                ElseIf (pPanel.Name = "pnlMenuNote") Then
                    lBtn.BackColor = Color.Ivory
                    AddHandler lBtn.Click, AddressOf cmdMenuNote_Click
                Else
                    lBtn.BackColor = Color.Ivory
                    AddHandler lBtn.Click, AddressOf cmdMenuItem_Click
                End If

                pList.Add(lBtn)


            Next
        Next


ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("AddButtonToPanel")
        GoTo ExitHandler
        Resume Next
    End Sub

    ''' <summary>
    ''' The button Tag holds the category number, and its text tells a page button apart from a
    ''' category.
    ''' </summary>
    Private Sub cmdMenuType_Click(sender As Object, e As EventArgs) Handles cmdMenuType.Click
        ' MENUTYPE

        On Error GoTo ErrorHandler


        Dim lCmd As Button
        Dim lsTypeNo As String
        Dim lsTypeName As String

        lCmd = TryCast(sender, Button)

        miTypeNo = Val(lCmd.Tag)
        lsTypeName = lCmd.Text
        msTypeName = lCmd.Text

        ' A page button shows the next set of category buttons through DispMENUTYPE.
        If ((lCmd.Text = _T("下一頁", "")) Or (lCmd.Text = _T("下頁", ""))) Then
            Call DispMENUTYPE(miTypeNo)
            ' The item buttons still show the open category (its number kept in cmdPrevPage.Tag).
            miTypeNo = Val(cmdPrevPage.Tag)
        Else
            If (lCmd.Text = _T("代碼輸入", "")) Then
            End If
            ' Items start on page 1 and notes from their first entry.
            Call DispMenuItem(miTypeNo, "", 1)
            Call DispMenuNote(miTypeNo, "")

            ' These Tags are the shared paging state that the page and note handlers read.
            cmdPrevPage.Tag = miTypeNo
            cmdNextPage.Tag = 1

            cmdPrevPage.Visible = False

            fgTmp.Focus()

        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdMenuType_Click")
        GoTo ExitHandler
        Resume Next
    End Sub

    Private Sub cmdMenuItem_Click(sender As Object, e As EventArgs) Handles cmdMenuItem.Click
        On Error GoTo ErrorHandler

        ' A negative miTypeNo means no category is open, so the click is ignored.
        If (miTypeNo < 0) Then Exit Sub

        Dim lCmd As Button
        Dim lsItemName As String

        lCmd = TryCast(sender, Button)

        lsItemName = lCmd.Text

        ' The change check box applies to one click only. It replaces through AddOrderChange and
        ' then clears itself.
        If (chkChangeItem.Checked = True) Then
            Call AddOrderChange(miTypeNo, lsItemName)
            chkChangeItem.Checked = False
        Else
            Call AddOrderTmp(miTypeNo, lsItemName)
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdMenuItem_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    ''' <summary>
    ''' Shows the next item page of the open category. The page number is kept in cmdNextPage.Tag.
    ''' </summary>
    Private Sub cmdNextPage_Click(sender As Object, e As EventArgs) Handles cmdNextPage.Click

        On Error GoTo ErrorHandler

        Dim lsTypeNo As String
        Dim liPage As Integer


        lsTypeNo = cmdPrevPage.Tag

        liPage = Val(cmdNextPage.Tag)
        liPage = liPage + 1

        DispMenuItem(lsTypeNo, "", liPage)

        cmdNextPage.Tag = liPage
        ' Prev is turned on after the display call, because DispItemByNo hides it.
        cmdPrevPage.Visible = True

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdNextPage_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    ''' <summary>
    ''' Shows the previous item page. Next is turned on again because a later page exists.
    ''' </summary>
    Private Sub cmdPrevPage_Click(sender As Object, e As EventArgs) Handles cmdPrevPage.Click

        On Error GoTo ErrorHandler

        Dim lsTypeNo As String
        Dim liPage As Integer


        lsTypeNo = cmdPrevPage.Tag

        liPage = Val(cmdNextPage.Tag)
        liPage = liPage - 1

        DispMenuItem(lsTypeNo, "", liPage)

        cmdNextPage.Tag = liPage
        cmdNextPage.Visible = True

        ' Page 1 has no earlier page, so Prev is hidden there.
        If (liPage = 1) Then
            cmdPrevPage.Visible = False
        Else
            cmdPrevPage.Visible = True
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrevPage_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    ''' <summary>
    ''' Toggles a note on the selected grid line, and adds or removes the price that the button's
    ''' Tag carries.
    ''' </summary>
    Private Sub cmdMenuNote_Click(sender As Object, e As EventArgs) Handles cmdMenuNote.Click

        On Error GoTo ErrorHandler

        Dim lCmd As Button
        Dim lsMsg As String
        Dim lsKey, lsNote, lsQty, lsType, lsPrice, lsCode, lsKeyy, lsItemName, lsAddPrice, lsRowPrice
        Dim lsTypeNo As String

        lCmd = TryCast(sender, Button)

        ' The paging button reloads notes from the ListNo kept in its Tag, within the open
        ' category.
        If (lCmd.Text = _T("下一頁", "")) Then
            lsTypeNo = cmdPrevPage.Tag
            DispMenuNote(lsTypeNo, lCmd.Tag)
            GoTo ExitHandler
        End If


        ' Row 0 is skipped, matching CalcTotal's loop from row 1.
        If fgTmp.Row < 1 Then GoTo ExitHandler


        ' Grid columns used: 1 item name, 3 quantity, 4 amount, 5 unit price, 7 item type, 8 type
        ' number, and FGTMP_ItemNote for the note text.
        lsCode = fgTmp(fgTmp.Row, FGTMP_ItemType)
        lsType = Val(fgTmp(fgTmp.Row, FGTMP_TypeNo))
        lsNote = fgTmp(fgTmp.Row, FGTMP_ItemNote)
        lsPrice = Val(fgTmp(fgTmp.Row, FGTMP_Price))
        lsItemName = fgTmp(fgTmp.Row, FGTMP_ItemName)
        lsQty = Val(fgTmp(fgTmp.Row, FGTMP_Qty))
        lsKey = Val(fgTmp(fgTmp.Row, FGTMP_Amt))
        lsRowPrice = Val(fgTmp(fgTmp.Row, FGTMP_Price))


        lsKeyy = lCmd.Text
        lsAddPrice = Val(lCmd.Tag)

        ' The note works as a toggle. If the button text is already in the note, it is removed
        ' (with its "." separator first) and its change to the price and amount is reversed.
        ' Otherwise both are added.
        If (InStr(1, lsNote, lsKeyy) > 0) Then
            ' The dotted form is removed first, then a bare match, which covers a note at the
            ' start. For example, "A.B" without "B" becomes "A".
            lsNote = Replace(lsNote, "." & lsKeyy, "", , , vbBinaryCompare)
            lsNote = Replace(lsNote, lsKeyy, "", , , vbBinaryCompare)
            If (lsAddPrice <> 0) Then
                ' The amount moves by quantity times the note's price. For example, a quantity of 2
                ' with a Tag of 30 moves column 4 by 60 and column 5 by 30.
                lsKey = lsKey - (lsQty * lsAddPrice)
                fgTmp(fgTmp.Row, FGTMP_Price) = lsRowPrice - lsAddPrice
                fgTmp(fgTmp.Row, FGTMP_Amt) = lsKey
                lsMsg = _T("口味備註", "") & ":" & lsNote
                Call CalcTotal()
            End If
        Else
            If (lsAddPrice <> 0) Then
                lsKey = lsKey + (lsQty * lsAddPrice)
                fgTmp(fgTmp.Row, FGTMP_Price) = lsRowPrice + lsAddPrice
                fgTmp(fgTmp.Row, FGTMP_Amt) = lsKey
                lsMsg = _T("口味備註", "") & ":" & lsNote & " " & _T("加價", "") & ":" & lsQty * lsAddPrice
                Call CalcTotal()
            End If

            ' A "-" note is put in front of the existing text. Other notes are joined with ".".
            If (lsKeyy = "-") Then
                lsNote = lsKeyy & lsNote
            ElseIf (lsNote = "") Then
                lsNote = lsKeyy
            Else
                lsNote = lsNote & "." & lsKeyy
            End If

            ' The note is kept to at most 30 characters.
            lsNote = Mid(lsNote, 1, 30)
        End If

        fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsNote

        If (gvCDType = "SCREEN") Then
        End If


        If (lsNote <> "") Then
            lsMsg = _T("口味備註", "") & ":" & lsNote
            Call DisplblMsg(lblMsg, lsMsg, 0)
        End If

ExitHandler:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("cmdMenuNote_Click")
        GoTo ExitHandler
        Resume Next
    End Sub


    ''' <summary>
    ''' Sums column 4 over the data rows into the subtotal shown on lblSubTotal. The unrounded Tag
    ''' keeps the TrimAmtFS result.
    ''' </summary>
    Private Sub CalcTotal()

        On Error GoTo ErrorHandler

        Dim mvPickCount
        Dim mvCount
        Dim i As Integer
        Dim ldKey As Decimal
        Dim ldKeyNeg As Decimal
        Dim ldKey5 As Decimal

        ldKey = 0
        ldKeyNeg = 0

        Dim ldSub As Decimal
        ldSub = 0
        ldKey5 = 0

        For i = 1 To fgTmp.Rows - 1
            ldSub = ldSub + ValFS(fgTmp(i, FGTMP_Amt))
            ldKey5 = fgTmp(i, FGTMP_Price)
            If (ldKey5 < 0) Then
                ldKeyNeg = ldKeyNeg + ValFS(fgTmp(i, FGTMP_Amt))
            Else
                ldKey = ldKey + ValFS(fgTmp(i, FGTMP_Amt))
            End If

            ' When mvCountItem is "Y", it counts item quantities for the average price. Lines with
            ' a negative price are skipped, and types S2, A1 and T1 are not counted.
            If (mvCountItem = "Y") Then
                Select Case (fgTmp(i, FGTMP_ItemType))
                    Case "HC"
                        mvCount = mvCount + Val(fgTmp(i, FGTMP_Qty))
                        If (Val(fgTmp(i, FGTMP_Price)) >= 0) Then mvPickCount = mvPickCount + Val(fgTmp(i, FGTMP_Qty))
                    Case "S2", "A1", "T1"
                    Case Else
                        If (Val(fgTmp(i, FGTMP_Price)) >= 0) Then mvPickCount = mvPickCount + Val(fgTmp(i, FGTMP_Qty))
                End Select
            End If
        Next

        ldSub = TrimAmtFS(ldSub)

        lblSubTotal.Tag = ldSub
        lblSubTotal.Text = Format(ldSub, gAmtFmt)

        ' The average is the subtotal divided by the counted quantity, cut to a whole number. For
        ' example, 450 over 4 gives 112.
        If (mvPickCount > 0) Then
            lblMsg.Text = _T("數量", "") & ": " & mvPickCount &
                "  (" & _T("均價", "") & ":" & Int(ldSub / mvPickCount) & ")"
        End If

        ' With only the header row left, the two PO values are cleared.
        If (fgTmp.Rows <= 1) Then
            mvPO_no = ""
            mvPO_PICK = ""
        End If

ExitHandler:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("CalcTotal")
        GoTo ExitHandler
        Resume Next
    End Sub

End Class
