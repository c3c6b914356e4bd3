' Manages the order-entry grid fgTmp on the item-selection form. It swaps a selected unsent line
' for another menu item, appends or inserts lines, takes units off a line, clears the working
' order, and shows or hides the price buttons as the selection moves. AddOrderChange reads the
' replacement item from MENUITEM joined to MENUTYPE and prices it against the old line. It then
' hands an OrderItem to AddFgTmp, which writes it as one tab-separated row whose field order fixes
' the FGTMP_ column indexes. fgTmp.Tag holds an offset that AddFgTmp and the renumbering loop
' share to turn row indexes into displayed line numbers. AddOrderChange and cmdQtyMinus_Click
' finish with CalcTotal, and every routine here reports errors through ErrorProc and exits.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes into fgTmp that match the positions AddFgTmp writes: ItemNote is field 10,
    ''' Remark (read here as the menu remark) is field 12, Price2 is field 17 and RNo is field 23,
    ''' the last one.
    ''' </summary>
    Private Const FGTMP_ItemNote As Integer = 10
    Private Const FGTMP_MenuRemark As Integer = 12
    Private Const FGTMP_Price2 As Integer = 17
    Private Const FGTMP_RNo As Integer = 23

    ''' <summary>
    ''' Replaces the selected grid line, in full or for part of its quantity, with the menu item
    ''' psItemName of type piTypeNo. Only unsent lines with a positive quantity and item type S2, S3
    ''' or SX can be swapped. A1 or T1 lines are allowed only under LYSL when the new item has the
    ''' same type. Every refusal shows a message and leaves the grid unchanged.
    ''' </summary>
    Private Sub AddOrderChange(piTypeNo As Integer, psItemName As String)
        On Error GoTo ErrProc

        Dim lsOpenCode As String
        Dim lvItemCode
        Dim lsItemType As String, lsKPtype As String
        Dim liRow As Integer
        Dim ldPrice1 As Decimal, ldPrice2 As Decimal, ldPrice3 As Decimal
        Dim lsPrice1Cap As String, lsPrice2Cap As String, lsPrice3Cap As String
        Dim lrsTmp As FitsRS
        Dim lbNewLine As Boolean, liR As Integer, lsMsg As String

        ' Row 0 is the header, so a selection below 1, or a grid holding only the header, leaves
        ' no line to swap.
        If fgTmp.Row < 1 Then
            lsMsg = _T("要先在左邊[點單區]選取被換的菜式", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        ElseIf fgTmp.Rows <= 1 Then
            lsMsg = _T("要先在左邊[點單區]選取被換的菜式", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        ' A nonzero RNo marks a line already sent, and such lines are locked against swapping.
        Dim checkRNo = Convert.ToInt32(ValFS(fgTmp.Item(fgTmp.Row, FGTMP_RNo)))
        If checkRNo > 0 Then
            lsMsg = _T("已送單品項無法換菜", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Sub
        End If

        Dim loNewItem = New OrderItem()
        With loNewItem

            ' The type number is forced numeric through ValFS and the name quoted through QuotStr
            ' before both go into the SQL; an empty result means no such item exists in that type.
            vSQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap"
            vSQL &= " , t.Discount, i.*"
            vSQL &= " FROM MENUITEM i LEFT JOIN MENUTYPE t "
            vSQL &= "   ON i.TypeNo = t.TypeNo"
            vSQL &= " WHERE i.TypeNo = " & ValFS(piTypeNo)
            vSQL &= "   AND i.ItemName = " & QuotStr(psItemName, False)
            lrsTmp = FitsDB.goFC.Execute(vSQL, 0)

            If lrsTmp.EOF Then
                lsMsg = _T("查詢錯誤:", "") & psItemName
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If

            ' lbNewLine stays True for a whole-line swap, where the old row is removed and
            ' replaced; liRow remembers its index.
            lbNewLine = True
            liRow = fgTmp.Row

            ldPrice1 = ValFS(lrsTmp("Price1") & "")
            ldPrice2 = ValFS(lrsTmp("Price2") & "")
            ldPrice3 = ValFS(lrsTmp("Price3") & "")
            lsPrice1Cap = lrsTmp("Price1Cap") & ""
            ' Price2Cap and Price3Cap are always empty here, which is why cmdPrice2 and cmdPrice3
            ' end up hidden further down.
            lsPrice2Cap = ""
            lsPrice3Cap = ""
            lsItemType = lrsTmp("ItemType") & ""
            lsKPtype = lrsTmp("KPtype") & ""
            lsOpenCode = lrsTmp("OpenCode") & ""
            lvItemCode = lrsTmp("ItemCode") & ""

            .ItemName = lrsTmp("ItemName")
            .Remark = lrsTmp("Remark")
            .ItemCode = lrsTmp("ItemCode")
            .CtrlFlag = lrsTmp("CtrlFlag")
            .KPType = lrsTmp("KPtype")
            .ItemType = lrsTmp("ItemType")
            .Price1 = CDec(lrsTmp("Price1"))
            .Price2 = CDec(lrsTmp("Price2"))
            .Price3 = CDec(lrsTmp("Price3"))
            .Price1Cap = lsPrice1Cap
            .Price2Cap = lsPrice2Cap
            .Price3Cap = lsPrice3Cap

            ' These values come from the line being replaced and decide whether the swap is
            ' allowed, plus the new line's type number, kitchen print type and discount base.
            Dim lsOldItemType As Object = fgTmp.Item(fgTmp.Row, FGTMP_ItemType)
            Dim lvTypeNo As Object = fgTmp.Item(fgTmp.Row, FGTMP_TypeNo)
            Dim ldOldPrice As Decimal = ValFS(fgTmp.Item(fgTmp.Row, FGTMP_Price))
            Dim lvOldPriceType As Object = fgTmp.Item(fgTmp.Row, FGTMP_PriceType)
            Dim lvQty As Object = ValFS(fgTmp.Item(fgTmp.Row, FGTMP_Qty))
            Dim lvOldKPType As Object = fgTmp.Item(fgTmp.Row, FGTMP_KPType)
            Dim lsMenuNote As String = fgTmp.Item(fgTmp.Row, FGTMP_MenuRemark)

            '不能更換退單
            If lvQty < 1 Then
                lsMsg = _T("不能更換退單項目", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If

            Dim lvRemark As Object = lrsTmp("Remark") & ""
            Dim ldNewPrice As Decimal = ldPrice1
            ' The new line inherits the old line's price type, and its caption starts as the
            ' type's first price caption.
            Dim lsPriceType As String = lvOldPriceType, lsPriceCap As String = getPriceCap(piTypeNo, "1")

            lsKPtype = UCase(lsKPtype)
            ' A kitchen print type starting with a minus sign marks the item as suspended, so it
            ' cannot be swapped in.
            If Mid(lsKPtype, 1, 1) = "-" Then
                lsMsg = _T("本菜式已暫停出菜...", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If
            Dim ldQty As Object
            ldQty = lvQty

            ' Only a line with more than one unit asks how many to swap. A blank answer means the
            ' whole quantity, and anything above the ordered quantity or at most zero is refused.
            If lvQty > 1 Then
                lsMsg = _T("請輸入要換數量..", "")
                If Not frmNumKey.ShowInput(ldQty, lsMsg, "") Then
                    Exit Sub
                End If
                If ldQty = "" Then ldQty = lvQty
                ldQty = ValFS(ldQty)
                If ldQty > lvQty Then
                    lsMsg = _T("換菜數量不能超過原點數量!", "")
                    frmMsg.ShowMsg(lsMsg, 10, False)
                    Exit Sub
                ElseIf ldQty <= 0 Then
                    lsMsg = _T("換菜數量不能<=0", "")
                    frmMsg.ShowMsg(lsMsg, 10, False)
                    Exit Sub
                End If

                ' On a partial swap the old row keeps the rest, and its amount is recomputed from
                ' its unit price: 3 ordered with 2 swapped leaves 1 at 1 x price, and the new line is
                ' inserted above it instead of replacing it, both below once the swap is allowed.
                If ldQty < lvQty Then
                    lbNewLine = False
                End If
            End If

            Dim lvNewTypeNo As Object = piTypeNo
            ' Set lines (S2, SX, S3) get the caption [換] and keep the old line's type number. If
            ' the chosen item is not itself a set item, it takes the old item type and starts at
            ' price 0, which only the allowance rules below can raise.
            Select Case lsOldItemType
                Case "S2", "SX"
                    lsPriceCap = _T("[換]", "")
                    lvNewTypeNo = lvTypeNo
                    Select Case lsItemType
                        Case "S2", "S3", "SX"
                        Case Else
                            lsItemType = lsOldItemType
                            ldNewPrice = 0
                    End Select
                Case "S3"
                    lsPriceCap = _T("[換]", "")
                    lvNewTypeNo = lvTypeNo
                    Select Case lsItemType
                        Case "S2", "SX", "S3"
                        Case Else
                            lsItemType = lsOldItemType
                            ldNewPrice = 0
                    End Select
                Case "A1", "T1"
                    ' A1 and T1 lines can only be swapped under the LYSL customer setting, and
                    ' only for an item of the same type.
                    If gvCustApp = "LYSL" Then

                        If lsItemType <> lsOldItemType Then

                            lsMsg = _T("類別不同, 無法換菜", "")
                            frmMsg.ShowMsg(lsMsg, 5, False)
                            Exit Sub
                        End If
                    Else
                        lsMsg = _T("並非附餐項目, 無法換菜", "")
                        frmMsg.ShowMsg(lsMsg, 5, False)
                        Exit Sub
                    End If
                Case Else
                    lsMsg = _T("並非附餐項目, 無法換菜", "")
                    frmMsg.ShowMsg(lsMsg, 5, False)
                    Exit Sub
            End Select

            Dim lvDisc As Decimal = 0
            ' The old line's Price2 is the allowance the new item is charged against; the
            ' C_ITEMPRICEOFF value counts as no allowance.
            Dim ldPrice2Tmp As Decimal = ValFS(fgTmp.Item(fgTmp.Row, FGTMP_Price2))
            '2016/4/19-P3-3 含2x 折扣要檢查: 若0, 則不優惠
            If CDbl(ldPrice2Tmp) = C_ITEMPRICEOFF Then
                ldPrice2Tmp = 0
            End If

            ' The new line costs only what exceeds the allowance: Price1 50 against Price2 30
            ' gives 20, and Price1 25 against 30 gives 0.
            If ldPrice2Tmp > 0 Then
                If ldPrice1 >= ldPrice2Tmp Then
                    ldNewPrice = ldPrice1 - ldPrice2Tmp
                    lvDisc = ldNewPrice
                ElseIf ldPrice1 - ldPrice2Tmp <= 0 Then
                    ldNewPrice = 0
                Else
                    ldNewPrice = ldNewPrice - ldPrice2Tmp
                End If
            ElseIf Mid(lsMenuNote, 1, 1) = "=" Then
                '2018/2/9
                ldPrice2Tmp = ValFS(Mid(lsMenuNote, 2))
                ' Without a Price2 allowance, a menu remark such as =30 supplies one instead, so
                ' Price1 50 gives 20. When Price1 is not above it, the price stays as set earlier.
                If ldPrice1 > ldPrice2Tmp Then
                    ldNewPrice = ldPrice1 - ldPrice2Tmp
                    lvDisc = ldNewPrice
                End If
            End If

            ' Lines printed as AK or KA, and every line under the GPL setting, keep the old
            ' kitchen print type instead of the new item's.
            If lvOldKPType = "AK" Or lvOldKPType = "KA" Then
                lsKPtype = lvOldKPType
            ElseIf gvCustApp = "GPL" Then
                lsKPtype = lvOldKPType
            End If

            Dim lbNoChangeItemType As Object
            ' A missing NoChangeItemType parameter counts as not Y. With Y the line takes
            ' lvNewTypeNo, which is the chosen type or the old one for set lines; otherwise it
            ' keeps the old line's type number.
            If Not GetParamValue("NoChangeItemType", lbNoChangeItemType, Nothing) Then
                lbNoChangeItemType = ""
            Else
                lbNoChangeItemType = UCase(lbNoChangeItemType)
            End If
            If lbNoChangeItemType = "Y" Then
                .TypeNo = lvNewTypeNo
            Else
                .TypeNo = lvTypeNo
            End If
            .PriceCap = lsPriceCap
            .Qty = ldQty
            .Price = ldNewPrice
            .Price2 = ldPrice2Tmp
            ' The amount is quantity times the adjusted price, for example 2 x 20 = 40.
            .Amt = ldQty * ldNewPrice
            .PriceType = lsPriceType
            .ItemType = lsItemType
            .KPType = lsKPtype

            ' For a whole swap the old row is deleted first. If the current row is still liRow
            ' afterwards, the new line goes back at that index; otherwise it is appended at the
            ' end and selected there.
            If lbNewLine Then
                fgTmp.RemoveItem(liRow)
                If fgTmp.Row = liRow Then
                    AddFgTmp(loNewItem, liRow)
                    fgTmp.Row = liRow
                Else
                    AddFgTmp(loNewItem)
                    fgTmp.Row = fgTmp.Rows - 1
                End If
            Else
                fgTmp.Item(fgTmp.Row, FGTMP_Qty) = lvQty - ldQty
                fgTmp.Item(fgTmp.Row, FGTMP_Amt) = ldOldPrice * (lvQty - ldQty)
                AddFgTmp(loNewItem, liRow)
                ' The insert shifted every later row down by one, so column 0 is rewritten to the
                ' row index less the Tag offset.
                For liR = liRow + 1 To fgTmp.Rows - 1
                    fgTmp(liR, FGTMP_ListNo) = liR - ValFS(fgTmp.Tag)
                Next liR
                fgTmp.Row = liRow
            End If

            ' Scrolls so the selected line stays in view once it is past the first few rows.
            If fgTmp.Row > 6 Then
                fgTmp.TopRow = fgTmp.Row
            End If

            ' Set lines are right-aligned in the item name column, and A1 and T1 lines are also
            ' coloured red.
            Select Case lsItemType
                Case "S2", "S3", "SX"
                    fgTmp.Cell(Classic.CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName) = Classic.AlignmentSettings.flexAlignRightCenter
                Case "A1", "T1"
                    fgTmp.Cell(Classic.CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName) = Classic.AlignmentSettings.flexAlignRightCenter
                    fgTmp.Cell(Classic.CellPropertySettings.flexcpForeColor, fgTmp.Row, FGTMP_ItemName) = Color.Red
            End Select

            cmdPrice3.Tag = ldPrice3

            ' Refreshes the price buttons for the new item: cmdPrice1 shows its caption,
            ' defaulting to 價格, above Price1, and its Tag carries that price.
            If lsPrice1Cap = "" Then lsPrice1Cap = _T("價格", "")
            cmdPrice1.Text = lsPrice1Cap & vbNewLine & ldPrice1
            cmdPrice1.Tag = ldPrice1

            ' A button is hidden with Tag 0 when it has no caption or its price is the
            ' C_ITEMPRICEOFF marker; cmdPrice3's final Tag is decided here, not by the earlier
            ' assignment.
            If lsPrice2Cap = "" Or CDbl(ldPrice2) = C_ITEMPRICEOFF Then
                cmdPrice2.Visible = False
                cmdPrice2.Tag = 0
            Else
                cmdPrice2.Visible = True
                cmdPrice2.Text = lsPrice2Cap & vbNewLine & ldPrice2
                cmdPrice2.Tag = ldPrice2
            End If

            If lsPrice3Cap = "" Or CDbl(ldPrice3) = C_ITEMPRICEOFF Then
                cmdPrice3.Visible = False
                cmdPrice3.Tag = 0
            Else
                cmdPrice3.Visible = True
                cmdPrice3.Text = lsPrice3Cap & vbNewLine & ldPrice3
                cmdPrice3.Tag = ldPrice3
            End If

            ' Totals are recomputed only after the grid holds both the reduced old line and the
            ' new one.
            CalcTotal()

        End With

' Errors jump to ErrProc, which reports them under the POS id and this routine's name, then leave
' through ExitProc.
ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc(gPOSID & "_AddOrderChange")
        GoTo ExitProc
        Resume Next

    End Sub

    ''' <summary>
    ''' Writes puOrderItem as one grid row, inserted before piRow when piRow is above 0 and appended
    ''' otherwise. The tab-separated fields must stay in the order the FGTMP_ column constants
    ''' expect, with RNo last.
    ''' </summary>
    Private Sub AddFgTmp(puOrderItem As OrderItem, Optional piRow As Integer = 0)
        On Error GoTo ErrProc

        Dim vOrderItem As String, liOrderNo As Integer

        ' fgTmp.Tag is an offset subtracted from the row count (from piRow for an inserted line) to give
        ' the displayed line number, so 5 rows with Tag 2 shows 3. Sent lines (RNo > 0) get no number.
        liOrderNo = Convert.ToInt32(ValFS(fgTmp.Tag))

        If puOrderItem.RNo > 0 Then
            vOrderItem = ""
        Else
            ' An inserted line is numbered from its target index, and an appended one from the
            ' current row count, which becomes its index once it is added.
            vOrderItem = If(piRow > 0, piRow, fgTmp.Rows) - liOrderNo
        End If

        vOrderItem = vOrderItem & vbTab & puOrderItem.ItemName

        vOrderItem = vOrderItem & vbTab & puOrderItem.PriceCap
        vOrderItem = vOrderItem & vbTab & puOrderItem.Qty
        vOrderItem = vOrderItem & vbTab & puOrderItem.Amt
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price
        vOrderItem = vOrderItem & vbTab & puOrderItem.PriceType
        vOrderItem = vOrderItem & vbTab & puOrderItem.ItemType
        vOrderItem = vOrderItem & vbTab & puOrderItem.TypeNo
        vOrderItem = vOrderItem & vbTab & puOrderItem.KPType
        vOrderItem = vOrderItem & vbTab & puOrderItem.ItemNote
        vOrderItem = vOrderItem & vbTab & puOrderItem.DelMark
        vOrderItem = vOrderItem & vbTab & puOrderItem.Remark
        vOrderItem = vOrderItem & vbTab & puOrderItem.AvailQty
        vOrderItem = vOrderItem & vbTab & puOrderItem.ItemCode
        vOrderItem = vOrderItem & vbTab & puOrderItem.CtrlFlag
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price1
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price2
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price3
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price1Cap
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price2Cap
        vOrderItem = vOrderItem & vbTab & puOrderItem.Price3Cap
        vOrderItem = vOrderItem & vbTab & puOrderItem.ServType
        vOrderItem = vOrderItem & vbTab & puOrderItem.RNo

        ' Only appended sent lines get the light-gray background; inserted lines are left
        ' uncoloured here.
        If piRow > 0 Then
            fgTmp.AddItem(vOrderItem, piRow)
        Else
            fgTmp.AddItem(vOrderItem)
            If puOrderItem.RNo > 0 Then
                fgTmp.Cell(Classic.CellPropertySettings.flexcpBackColor, fgTmp.Rows - 1, 0, fgTmp.Rows - 1, fgTmp.Cols - 1) = Color.LightGray
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("AddFgTmp")
        GoTo ExitProc
        Resume Next

    End Sub

    ''' <summary>
    ''' Resets the working order: the card and CUP payment amounts, the PO fields, the grid down to
    ''' its header row, the subtotal label and its Tag, and the table name, area, number and
    ''' sequence.
    ''' </summary>
    Private Sub ClearWorkData()
        On Error GoTo ErrProc

        Dim lsTagPrompt As String, lsText As String

        lsTagPrompt = ""
        lsText = ""

        mdCCardPayAmt = 0
        mdCUP_PayAmt = 0

        mvPO_no = ""
        mvPO_PICK = ""

        fgTmp.Rows = 1
        lblSubTotal.Text = ""
        lblSubTotal.Tag = 0
        msTblName = ""
        msAreaNo = ""
        msTblNo = ""
        miTblSeq = 0

ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("ClearWorkData")
        GoTo ExitProc
        Resume Next

    End Sub

    ''' <summary>
    ''' Takes one unit off the selected line and recomputes its amount from the unit price, so 3 at
    ''' 40 becomes 2 and 80. A line that reaches 0 is removed.
    ''' </summary>
    Private Sub cmdQtyMinus_Click(sender As System.Object, e As System.EventArgs) Handles cmdQtyMinus.Click
        On Error GoTo ErrProc

        Dim liRow As Integer, ldOldQty As Decimal, ldOldUPrice As Decimal, ldOldAmt As Decimal
        Dim lsOldQty As String, lsMsg As String

        liRow = fgTmp.Row

        If liRow >= 1 Then

            ' Under the STL setting, S2, SX and A1 lines are refused with a message to adjust the
            ' S1 line instead.
            If gvCustApp = "STL" Then
                Select Case fgTmp.Item(liRow, FGTMP_ItemType)
                    Case "S2", "SX", "A1"
                        lsMsg = "本項目為附餐項目, 請調整S1項"
                        frmMsg.ShowMsg(lsMsg, "", False)
                        Exit Sub
                End Select
            End If

            lsOldQty = fgTmp.Item(liRow, FGTMP_Qty)
            ldOldQty = Val(lsOldQty)
            ldOldUPrice = fgTmp.Item(liRow, FGTMP_Price)


            ldOldQty = ldOldQty - 1

            ' AdjustS2Qty gets the new quantity before the row is removed, while fgTmp.Row still
            ' points at it.
            If ldOldQty = 0 Then
                AdjustS2Qty(ldOldQty)
                fgTmp.RemoveItem(liRow)
                CalcTotal()
            Else


                fgTmp.Item(liRow, FGTMP_Qty) = ldOldQty

                ldOldAmt = ldOldQty * ldOldUPrice
                fgTmp.Item(liRow, FGTMP_Amt) = ldOldAmt
                AdjustS2Qty(ldOldQty)

                CalcTotal()
            End If

        End If


ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("cmdQtyMinus_Click")
        GoTo ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows price buttons only for a real, unsent line. The header, no selection, or a line with a
    ''' nonzero RNo hides all three; otherwise AdjustPriceButton sets them.
    ''' </summary>
    Private Sub fgTmp_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgTmp.AfterRowColChange
        On Error GoTo ErrProc

        If fgTmp.Row < 1 Then
            cmdPrice1.Visible = False
            cmdPrice2.Visible = False
            cmdPrice3.Visible = False
        Else
            Dim checkRNo = ValFS(fgTmp.Item(fgTmp.Row, FGTMP_RNo))
            If checkRNo <> 0 Then
                '已有ENO不能改價
                cmdPrice1.Visible = False
                cmdPrice2.Visible = False
                cmdPrice3.Visible = False
                Exit Sub
            End If
            Call AdjustPriceButton()
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrProc:
        ErrorProc("fgTmp_AfterRowColChange")
        GoTo ExitProc
        Resume Next
    End Sub

End Class
