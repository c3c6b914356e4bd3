' Handles three actions on the current order's grid, fgTmp: setting a line's note, discounting one
' line, and discounting the whole subtotal. Each handler reads and writes grid cells through the
' FGTMP_ column constants. After any change to a price, quantity or amount, it calls CalcTotal so
' the totals follow the grid. Both discounts leave the discounted prices alone and instead add a
' separate negative line through AddFgTmp, with PriceType "D" and PriceCap "ND". The line discount
' also marks its source line so that line is refused a second discount, and it first asks
' CheckLockItem whether the row may be changed. Each handler uses On Error with one exit label
' that returns focus to the grid.
Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

    '毛利用到的欄位
    Private Const FGTMP_Price3 As Integer = 18

    ''' <summary>
    ''' Sets the note of the selected row, and the dialog used depends on the row. A negative
    ''' quantity gets a return-reason list, and a priced line with zero amount gets a free-reason
    ''' list. Negative-priced lines, "NI" lines and two named lines get free text. All other rows
    ''' get the fmItemNote picker, whose note price is added to the line.
    ''' </summary>
    Private Sub cmdItemNote_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemNote.Click
        Dim lsKeyInHer As String
        Dim lvItemType As Object
        Dim lsNotePrice As String
        Dim lsMsg As String = ""
        Dim lsCaption As String
        Dim lsItemNote As String
        Dim liPos As Integer
        Dim lcCurrPrice, lcCurrQty, lcAmt, lcPurPrice, lcAddPrice As Decimal
        Dim lsType As String
        Dim lcAdd As Decimal
        Dim liType As Integer

        On Error GoTo ERR_cmdItemNote_Click
        ' Row 0 is the grid's header, so nothing is done unless a data row is selected.
        liPos = fgTmp.Row
        If liPos < 1 Then GoTo EXIT_cmdItemNote_Click

        lvItemType = fgTmp(fgTmp.Row, FGTMP_ItemType)
        ' Electronic-ticket lines ("EV") can't take a note; the user is told and the handler ends.
        If lvItemType = "EV" Then
            lsMsg = _T("電子票券不可以設定口味", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo EXIT_cmdItemNote_Click
        End If

        lsItemNote = fgTmp(fgTmp.Row, FGTMP_ItemNote)
        ' lcAdd and lcCurrPrice come from the same Price cell; lcAdd only decides which input path
        ' is taken below.
        lcAdd = Val(fgTmp(fgTmp.Row, FGTMP_Price))
        lsCaption = fgTmp(fgTmp.Row, FGTMP_ItemName)
        lcCurrQty = Val(fgTmp(fgTmp.Row, FGTMP_Qty))
        lcAmt = Val(fgTmp(fgTmp.Row, FGTMP_Amt))
        lcCurrPrice = Val(fgTmp(fgTmp.Row, FGTMP_Price))

        '處理口味
        If lcCurrQty < 0 Then
            '退菜原因
            Dim lsReturnCode As String = ""
            Dim lsValue As String = ""

            ' A negative quantity marks a returned line, so the note is picked from the RETURNCODE
            ' codes and replaced by the chosen description; cancelling leaves the note unchanged.
            vSQL = "SELECT Code, Dscp "
            vSQL = vSQL & " From xxCODE "
            vSQL = vSQL & " Where CodeType = 'RETURNCODE' "
            vSQL = vSQL & " ORDER BY CODE "
            If Not frmCombo.PickItem(vSQL, lsReturnCode, lsValue, "", _T("退菜原因", "")) Then GoTo EXIT_cmdItemNote_Click
            If Not lsValue = "" Then
                fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsValue
            End If
        Else
            ' A positive price with zero amount is a line given free, and its reason comes from
            ' FreeTypeCode. Cancelling that list falls through to the normal picker at
            ' SELECT_ItemNote, while a pick ends the handler and writes the description only when
            ' it isn't empty.
            If lcCurrPrice > 0 And lcAmt = 0 Then
                Dim lsReturnCode As String = ""
                Dim lsValue As String = ""
                vSQL = "SELECT Code, Dscp "
                vSQL = vSQL & " From xxCODE "
                vSQL = vSQL & " Where CodeType = 'FreeTypeCode' "
                vSQL = vSQL & " ORDER BY CODE "
                If Not frmCombo.PickItem(vSQL, lsReturnCode, lsValue, "", "") Then GoTo SELECT_ItemNote
                If Not lsValue = "" Then
                    fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsValue
                    GoTo EXIT_cmdItemNote_Click
                Else
                    GoTo EXIT_cmdItemNote_Click
                End If
            End If

            '九宮價口味特殊處理
            If lcAdd < 0 And Not lsCaption = _T("支出", "") Then
                '20190725
                '價格例外的 可以自行輸入口味
                If frmANumKey.ShowInput(lsItemNote, "") = True Then
                    ' Typed notes longer than 30 characters are refused with a message in lblMsg,
                    ' and the old note stays.
                    If Len(lsItemNote) > 30 Then
                        lsMsg = _T("最多輸入30碼", "")
                        DisplblMsg(lblMsg, lsMsg, 0)
                        GoTo EXIT_cmdItemNote_Click
                    Else
                        fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsItemNote
                        GoTo EXIT_cmdItemNote_Click
                    End If
                Else
                    GoTo EXIT_cmdItemNote_Click
                End If
            ElseIf fgTmp(fgTmp.Row, FGTMP_KPType) = "NI" And lcAdd >= 0 Then
                If frmANumKey.ShowInput(lsItemNote, "") = True Then
                    ' Lines whose KPType is "NI" and whose price isn't negative get the same free
                    ' text and 30-character limit.
                    If Len(lsItemNote) > 30 Then
                        lsMsg = _T("最多輸入30碼", "")
                        DisplblMsg(lblMsg, lsMsg, 0)
                        GoTo EXIT_cmdItemNote_Click
                    Else
                        fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsItemNote
                        GoTo EXIT_cmdItemNote_Click
                    End If
                Else
                    GoTo EXIT_cmdItemNote_Click
                End If
            Else
                Select Case lsCaption
                    Case _T("訂金抵扣", ""), _T("簽帳回款", "")
                        ' Only these two captions get free text here; any other caption falls out
                        ' of the Select and on to SELECT_ItemNote.
                        If frmANumKey.ShowInput(lsItemNote, "") = True Then
                            If Len(lsItemNote) > 30 Then
                                lsMsg = _T("最多輸入30碼", "")
                                DisplblMsg(lblMsg, lsMsg, 0)
                                GoTo EXIT_cmdItemNote_Click
                            Else
                                fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsItemNote
                                GoTo EXIT_cmdItemNote_Click
                            End If
                        Else
                            GoTo EXIT_cmdItemNote_Click
                        End If

                End Select
            End If

SELECT_ItemNote:
            vSQL = "SELECT ItemNote, Remark, ListNo "
            vSQL = vSQL & " From MENUNOTE"
            vSQL = vSQL & " Where TypeNo = " & miTypeNo
            vSQL = vSQL & " ORDER BY ListNo"

            lsNotePrice = ""
            lsKeyInHer = ""
            liType = Val(fgTmp(fgTmp.Row, FGTMP_TypeNo))
            lsType = fgTmp(fgTmp.Row, FGTMP_PriceType)
            ' ShowForm is given the row's own TypeNo and returns the chosen note in lsKeyInHer and
            ' its surcharge in lsNotePrice; cancelling leaves the row unchanged.
            If Not fmItemNote.ShowForm(liType, lsKeyInHer, lsNotePrice, "") Then GoTo EXIT_cmdItemNote_Click
            If IsNumeric(lsNotePrice) Then
                lcAddPrice = Val(lsNotePrice)
                ' A nonzero surcharge is added to the unit price, and qty × surcharge is added to
                ' the amount. For example, price 50, qty 2, amount 100 and surcharge 10 give price
                ' 60 and amount 120.
                If lcAddPrice <> 0 Then
                    '----------- 價格
                    lcAmt = lcAmt + lcCurrQty * lcAddPrice
                    fgTmp(fgTmp.Row, FGTMP_Price) = lcCurrPrice + lcAddPrice
                    fgTmp(fgTmp.Row, FGTMP_Amt) = lcAmt

                    lsMsg = _T("口味備註:", "") & lsItemNote & _T(" 加價:", "") & lcCurrQty * lcAddPrice
                    CalcTotal()
                End If
            End If

            '價格處理
            If lsKeyInHer = "-" Then
                ' A key of "-" is put in front of the row's current note, and the dash is acted on
                ' after truncation below.
                lsItemNote = lsKeyInHer & lsItemNote
            ElseIf lsKeyInHer = "" Then
                ' An empty key clears the note and undoes any surcharge. It does this by comparing
                ' the current price with the base price column chosen by PriceType "1", "2" or
                ' "3".
                lsItemNote = ""
                lcAddPrice = 0     '目前的價格需由原價倒推
                Select Case lsType
                    Case "1"
                        '計算差額: 目前的價格-備註價格
                        lcPurPrice = ValFS(fgTmp(liPos, FGTMP_Price1))
                        lcAddPrice = lcCurrPrice - lcPurPrice
                    Case "2"
                        lcPurPrice = ValFS(fgTmp(liPos, FGTMP_Price2))
                        lcAddPrice = lcCurrPrice - lcPurPrice
                    Case "3"
                        lcPurPrice = ValFS(fgTmp(liPos, FGTMP_Price3))
                        lcAddPrice = lcCurrPrice - lcPurPrice
                End Select

                ' Only a price above its base is reset. With PriceType "2", Price2 100 and current
                ' price 120, the gap is 20, so the price becomes 100 and the amount qty × 100. Any
                ' other PriceType leaves the gap at 0 and changes nothing.
                If lcAddPrice > 0 Then
                    '----------- 價格
                    fgTmp(fgTmp.Row, FGTMP_Price) = lcPurPrice
                    fgTmp(fgTmp.Row, FGTMP_Amt) = lcCurrQty * lcPurPrice
                    WriteLog("cmdItemNote_click:" & _T("清除加價", ""))
                    CalcTotal()
                End If
            ElseIf lsItemNote = "" Then
                ' Otherwise the new key is appended to an existing note with a dot, so "A" plus
                ' "B" gives "A.B".
                lsItemNote = lsKeyInHer
            Else
                lsItemNote = lsItemNote & "." & lsKeyInHer
            End If

            ' The combined note is cut to 40 characters before it is written.
            lsItemNote = Mid(lsItemNote, 1, 40)

            Select Case Mid(lsItemNote, 1, 1)
                Case "-"
                    '退項之後的品項也要加退項
                    For liPos = fgTmp.Row To fgTmp.Rows - 1
                        fgTmp(liPos, FGTMP_ItemNote) = Mid(lsItemNote, 2)
                        If Mid(lsItemNote, 2) = _T("退項", "") Then
                            fgTmp(liPos, FGTMP_Qty) = ValFS(fgTmp(liPos, FGTMP_Qty)) * -1
                            fgTmp(liPos, FGTMP_Amt) = ValFS(fgTmp(liPos, FGTMP_Amt)) * -1
                            CalcTotal()
                        End If
                    Next
                Case Else
                    fgTmp(fgTmp.Row, FGTMP_ItemNote) = lsItemNote
                    ' Without the dash, 退項 flips the sign of this row's quantity and amount only.
                    If lsItemNote = _T("退項", "") Then
                        fgTmp(fgTmp.Row, FGTMP_Qty) = ValFS(fgTmp(fgTmp.Row, FGTMP_Qty)) * -1
                        fgTmp(fgTmp.Row, FGTMP_Amt) = ValFS(fgTmp(fgTmp.Row, FGTMP_Amt)) * -1
                        CalcTotal()
                    End If
            End Select

            ' An empty note, as after clearing, shows no message.
            If Not lsItemNote = "" Then
                lsMsg = _T("口味備註", "") & ":" & lsItemNote
                DisplblMsg(lblMsg, lsMsg, 0)
            End If

        End If

EXIT_cmdItemNote_Click:
        ' Every path, including errors, ends here, and Resume Next lets focus return to the grid
        ' even if that step fails.
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub

ERR_cmdItemNote_Click:
        ' Errors are logged through ErrorProc under the POS id and handler name, and then the
        ' normal exit runs.
        ErrorProc(gPOSID & "_cmdItemNote_Click")
        GoTo EXIT_cmdItemNote_Click
        Resume Next
    End Sub

    ''' <summary>
    ''' Discounts part or all of one line's quantity by adding a negative "DO" line after it. First
    ''' it checks for a lock, the password, non-discountable items, a non-positive price and any
    ''' earlier discount.
    ''' </summary>
    Private Sub cmdItemDO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemDO.Click
        Dim lsKeyInHer As String = ""
        Dim lsDiscCode As String
        Dim lsMsg As String = ""
        Dim lcLastQty, lcAmt, lcPrice, lcPriceDiscount, lcDiscountPrice As Decimal
        Dim liDefDiscount As Integer
        Dim liMenuRows, liPos As Integer
        Dim lvQty As Object
        Dim lsItemName As String
        Dim lsMenuKey As String
        Dim lsPriceCap As String

        On Error GoTo ERR_cmdItemDO_Click

        ' A grid with only its header row has nothing to discount.
        If fgTmp.Rows <= 1 Then GoTo EXIT_cmdItemDO_Click
        liPos = fgTmp.Row
        If liPos < 1 Then GoTo EXIT_cmdItemDO_Click
        ' Rows marked LK in RowData are refused by CheckLockItem, which shows its own message.
        If CheckLockItem(liPos) Then GoTo EXIT_cmdItemDO_Click
        ' When a discount password is set, it must be typed exactly; a wrong one shows a message
        ' and nothing changes.
        If mvDiscountPassword <> "" Then
            If frmANumKey.ShowInput(lsKeyInHer, "") = False Then
                GoTo EXIT_cmdItemDO_Click
            End If
            If lsKeyInHer <> mvDiscountPassword Then
                lsMsg = _T("折扣密碼錯誤", "") & "(DiscountPassword)"
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo EXIT_cmdItemDO_Click
            End If
        End If
        lblMsg.Text = ""
        liMenuRows = ValFS(fgTmp(liPos, FGTMP_RNo))
        ' The button is hidden while the dialogs run, and EXIT_cmdItemDO_Click shows it again on
        ' every path.
        cmdItemDO.Visible = False
        DoEvents()

        Dim lsType, lsTypeNo As String
        lsTypeNo = fgTmp(liPos, FGTMP_TypeNo)
        lsType = fgTmp(liPos, FGTMP_ItemType)
        ' A TypeNo of 100 or more, or ItemType "ND", marks a line that can't be discounted unless
        ' mvDiscountNDItem is "Y".
        If Val(lsTypeNo) >= 100 Or lsType = "ND" Then
            If mvDiscountNDItem = "Y" Then
                GoTo CheckND_Ok
            Else
                lsMsg = _T("本品項已設定不能折扣", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo EXIT_cmdItemDO_Click
            End If
        End If
CheckND_Ok:
        '20170705
        '品名加上*ND的商品
        lsItemName = fgTmp(liPos, FGTMP_ItemName)
        ' An item name ending in "*ND" is treated the same way.
        If RightFS(lsItemName, 3) = "*ND" Then
            If mvDiscountNDItem = "Y" Then
                GoTo CheckND_OK2
            Else
                lsMsg = _T("本品項已設定不能折扣", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo EXIT_cmdItemDO_Click
            End If
        End If
CheckND_OK2:
        ''''  -------------------------------

        lcLastQty = Val(fgTmp(liPos, FGTMP_Qty))
        lcPrice = Val(fgTmp(liPos, FGTMP_Price))
        lcAmt = Val(fgTmp(liPos, FGTMP_Amt))
        lsMenuKey = fgTmp(liPos, FGTMP_PriceType)
        lsPriceCap = fgTmp(liPos, FGTMP_PriceCap)
        ' Lines with a price of zero or below can't be discounted, and that includes earlier
        ' discount lines, whose price is negative.
        If lcPrice <= 0 Then GoTo EXIT_cmdItemDO_Click


        ' A menu key starting with "D", or "ND" in column 2 (set below), marks a line already
        ' discounted, so a second discount is refused until the original price is restored.
        If Mid(lsMenuKey, 1, 1) = "D" Or InStr(lsPriceCap, "ND") > 0 Then
            lsMsg = _T("本品項已折扣過,請先恢復原價再折價", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo EXIT_cmdItemDO_Click
        End If

        ' A single unit needs no prompt. Otherwise the quantity to discount must be above 0 and no
        ' more than the line's quantity, so 2 of 3 may be discounted.
        If lcLastQty = 1 Then
            lvQty = lcLastQty
        Else
            lsMsg = _T("輸入要折價的份數", "")
            lsKeyInHer = lcLastQty
            If frmNumKey.ShowInput(lsKeyInHer, lsMsg, "") = False Then GoTo EXIT_cmdItemDO_Click
            lvQty = ValFS(lsKeyInHer)
            If lvQty <= 0 Then
                lsMsg = _T("輸入份數需大於0", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo EXIT_cmdItemDO_Click
            End If
            If lvQty > lcLastQty Then
                lsMsg = _T("輸入份數大於>原點數量", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo EXIT_cmdItemDO_Click
            End If
        End If

        Dim lsPriceDesc As String = ""

        ' Codes are listed highest first, and the chosen Dscp becomes part of the discount line's
        ' name.
        vSQL = "Select Code, Dscp"
        vSQL = vSQL & " From xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'Discount' "
        vSQL = vSQL & " Order By Code Desc"
        lsDiscCode = ""
        If Not frmCombo.PickItem(vSQL, lsDiscCode, lsPriceDesc, "", "") Then
            GoTo EXIT_cmdItemDO_Click
        End If

        ' 若收銀人員輸入的不是百分比數字，有可能是選S或Y時，這裡要小心，因為option改了選項以後還是要能動作，可能L117 option D，只能判斷"%"或"S"
        If lsDiscCode = "S" Then
            lsKeyInHer = ""
            If frmNumKey.ShowInput(lsKeyInHer, _T("輸入要折價的金額(每份)", ""), "") = False Then
                GoTo EXIT_cmdItemDO_Click
            End If
            ' For S, the typed figure is the discount per unit, and the percentage step is
            ' skipped.
            lcDiscountPrice = ValFS(lsKeyInHer)
            GoTo DoNext
        Else
            ' Any other code is read as a percentage once its "%" is removed.
            lsDiscCode = Replace(lsDiscCode, "%", "")
            liDefDiscount = Val(lsDiscCode)
        End If

        ' The percentage is the share of the price kept, and the discount is the rest. For
        ' example, price 80 with "90%" keeps 72 before RoundDiscAmt rounds it by mvDiscountRound,
        ' so 8 per unit is taken off.
        lcPriceDiscount = (lcPrice * liDefDiscount) / 100
        lcPriceDiscount = RoundDiscAmt(lcPriceDiscount, mvDiscountRound)
        lcDiscountPrice = lcPrice - lcPriceDiscount

DoNext:
        lsMenuKey = lsPriceCap
        ' The source line's PriceCap gets an "ND" prefix only once, and the check above uses it to
        ' refuse a second discount.
        If InStr(lsPriceCap, "ND") <= 0 Then lsMenuKey = "ND" & lsPriceCap

        fgTmp(liPos, FGTMP_PriceCap) = lsMenuKey

        Dim vItem As OrderItem
        ' The new line is named after the item and the code's description, and it keeps the source
        ' line's TypeNo.
        vItem.ItemName = lsItemName & "-" & lsPriceDesc
        vItem.TypeNo = lsTypeNo
        vItem.KPType = "DO"
        vItem.ItemType = "NS"
        vItem.Price = lcDiscountPrice * -1
        vItem.Qty = lvQty
        ' Qty 2 at 8 off gives price -8 and amount -16; AddFgTmp adds the line and CalcTotal
        ' refreshes the totals.
        vItem.Amt = vItem.Price * vItem.Qty
        vItem.PriceType = "D"
        vItem.PriceCap = "ND"
        AddFgTmp(vItem, 0)
        CalcTotal()

EXIT_cmdItemDO_Click:
        On Error Resume Next
        ' Re-enables the form and shows the button again on every exit, including after an error.
        Me.Enabled = True
        cmdItemDO.Visible = True
        fgTmp.Focus()
        Exit Sub

ERR_cmdItemDO_Click:
        ErrorProc(gPOSID & "_cmdItemDO_Click")
        GoTo EXIT_cmdItemDO_Click
        Resume Next
    End Sub

    ''' <summary>
    ''' 總額折價: a discount on the order's subtotal, taken as cmdItemDO_Click takes one on a line
    ''' (the DiscountPassword, a xxCODE 'Discount' code: a percentage, or S for an amount typed in)
    ''' and added as one negative line.
    ''' </summary>
    Private Sub cmdTotalDO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTotalDO.Click
        Dim lsKeyInHer As String = ""
        Dim lsDiscCode As String = ""
        Dim lsPriceDesc As String = ""
        Dim lcSubTotal, lcDiscountPrice As Decimal
        Dim vItem As OrderItem

        On Error GoTo ERR_cmdTotalDO_Click

        ' The subtotal is read from lblSubTotal.Tag, and nothing happens when it is zero or below.
        lcSubTotal = ValFS(lblSubTotal.Tag)
        If lcSubTotal <= 0 Then GoTo EXIT_cmdTotalDO_Click
        If mvDiscountPassword <> "" Then
            If frmANumKey.ShowInput(lsKeyInHer, "") = False Then GoTo EXIT_cmdTotalDO_Click
            If lsKeyInHer <> mvDiscountPassword Then
                frmMsg.ShowMsg(_T("折扣密碼錯誤", "") & "(DiscountPassword)", "", False)
                GoTo EXIT_cmdTotalDO_Click
            End If
        End If

        vSQL = "Select Code, Dscp From xxCODE WHERE CodeType = 'Discount' Order By Code Desc"
        If Not frmCombo.PickItem(vSQL, lsDiscCode, lsPriceDesc, "", "") Then GoTo EXIT_cmdTotalDO_Click
        If lsDiscCode = "S" Then
            lsKeyInHer = ""
            ' Here the typed S amount is taken off the whole order once, not per unit.
            If frmNumKey.ShowInput(lsKeyInHer, _T("輸入要折價的金額", ""), "") = False Then GoTo EXIT_cmdTotalDO_Click
            lcDiscountPrice = ValFS(lsKeyInHer)
        Else
            ' As in cmdItemDO_Click: "90%" on a subtotal of 1,235 keeps RoundDiscAmt(1,111.5) = 1,112,
            ' so 123 is taken off.
            lcDiscountPrice = lcSubTotal - RoundDiscAmt(lcSubTotal * Val(Replace(lsDiscCode, "%", "")) / 100, mvDiscountRound)
        End If

        vItem.ItemName = _T("總額折價", "") & "-" & lsPriceDesc
        vItem.TypeNo = 0    ' no category (fmAP601 looks the type's name up by this number)
        vItem.KPType = "DO"
        vItem.ItemType = "NS"
        vItem.Price = lcDiscountPrice * -1
        ' The total discount is one line of quantity 1 whose amount equals its negative price.
        vItem.Qty = 1
        vItem.Amt = vItem.Price
        vItem.PriceType = "D"
        vItem.PriceCap = "ND"
        AddFgTmp(vItem, 0)
        CalcTotal()

EXIT_cmdTotalDO_Click:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub

ERR_cmdTotalDO_Click:
        ErrorProc(gPOSID & "_cmdTotalDO_Click")
        GoTo EXIT_cmdTotalDO_Click
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True, after telling the user, when the row's RowData is "LK". Header rows, any other
    ''' row and errors give False, because the result is set to False before anything else runs.
    ''' </summary>
    Private Function CheckLockItem(ByVal piRow As Integer) As Boolean
        On Error GoTo ERR_CheckLockItem
        CheckLockItem = False
        Dim lsMsg As String = ""
        Dim lsPrice As String
        Dim lsKeyInHer As String = ""

        If piRow < 1 Then GoTo EXIT_CheckLockItem
        lsPrice = fgTmp.RowData(piRow)
        If lsPrice = "LK" Then
            lsMsg = _T("本品項不能調整", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            CheckLockItem = True
        End If
EXIT_CheckLockItem:
        On Error Resume Next
        Exit Function
ERR_CheckLockItem:
        ErrorProc(gPOSID & "_CheckLockItem")
        GoTo EXIT_CheckLockItem
        Resume Next
    End Function

End Class
