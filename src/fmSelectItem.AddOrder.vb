' Adds a menu item to the pending order grid fgTmp. AddOrderByCode finds an item by its code and
' passes its type number and name to AddOrderTmp. AddOrderTmp reads the row again by that pair and
' fills an OrderItem. It then applies the type discount, picks a price level, asks for open
' prices, quantities and notes where the item's flags call for them, and places the item in fgTmp
' by its item type. Afterwards totals are recomputed and the grid is scrolled to its last row.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a message with the code when no MENUITEM row matches. Otherwise only the item's type
    ''' number and name are passed on, so AddOrderTmp must find the same item by that pair.
    ''' </summary>
    Private Sub AddOrderByCode(ByVal psItemCode)
        Dim lpName As String
        Dim lsTypeNo As String
        Dim lsTmp1 As String

        ' Any runtime error jumps to ErrProc, which reports it under this method's name and then
        ' leaves through ErrExit without rethrowing.
        On Error GoTo ErrProc

        goFC.SQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap, t.Discount, i.*  " & _
                    "From MENUITEM i LEFT JOIN MENUTYPE t On  i.TypeNo = t.TypeNo " & _
                    " WHERE i.ItemCode = " & QuotStr(psItemCode, False)
        With goFC.Execute("", 0)
            If .EOF Then
                lsTmp1 = _T("找不到對應品項", "") & "!. " & _T("代碼", "") & ":" & psItemCode
                Call frmSure.ShowMsg(lsTmp1, "", True)
            Else
                lsTypeNo = .Fields("TypeNo")
                lpName = .Fields("ItemName")
                Call AddOrderTmp(Val(lsTypeNo), lpName)
            End If
        End With
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call ErrorProc("AddOrderByCode")
        GoTo ErrExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds one OrderItem from the row matching piTypeNo and psItemName and places it in fgTmp.
    ''' Leaving through ErrExit at any check or cancelled prompt before placement adds nothing to
    ''' the grid.
    ''' </summary>
    Private Sub AddOrderTmp(ByVal piTypeNo As Integer, ByVal psItemName As String)
        Dim i As Object
        Dim lsTmp1 As String
        Dim lsOpenCode As String
        Dim jj As Object
        Dim r As FitsRS
        Dim liDis As Integer
        Dim lstmp As Object
        Dim oOrd As OrderItem
        Dim lsItemNo As String
        Dim lsTmp2 As String

        On Error GoTo ErrProc

        lsTmp1 = ""
        lsTmp2 = ""

        goFC.SQL = "SELECT t.TypeName, t.Price1Cap,t.Price2Cap,t.Price3Cap, t.Discount, i.*  " & _
                    "From MENUITEM i LEFT JOIN MENUTYPE t On  i.TypeNo = t.TypeNo " & _
                    " WHERE i.TypeNo = " & piTypeNo & " and i.Itemname = " & QuotStr(psItemName, False)
        r = goFC.Execute("", 0)
        If r.EOF Then
            lsTmp1 = _T("本品項已經被刪除了,請跳出POS收銀作業,重新進入!", "")
            Call frmSure.ShowMsg(lsTmp1, "", True)
            GoTo ErrExit
        End If
        lsItemNo = r.Fields("AvailTime")
        lsOpenCode = UCase(r.Fields("OpenCode"))
        ' Discount is read as a percentage of the price to keep, and only values from 1 to 99 take
        ' effect below.
        liDis = Val(r.Fields("Discount"))

        With oOrd
            .ItemName = r.Fields("ItemName")
            .TypeNo = r.Fields("TypeNo")
            .Remark = r.Fields("Remark")
            .ItemCode = r.Fields("ItemCode")
            .CtrlFlag = r.Fields("CtrlFlag")
            .KPType = r.Fields("KPtype")
            .ItemType = r.Fields("ItemType")
            .Price1 = r.Fields("Price1")
            .Price2 = r.Fields("Price2")
            .Price3 = r.Fields("Price3")
            .Price1Cap = r.Fields("Price1Cap")
            .Price2Cap = r.Fields("Price2Cap")
            .Price3Cap = r.Fields("Price3Cap")
            .DelMark = ""
            .Price = .Price1
            .PriceCap = .Price1Cap
            .PriceType = "1"
            .Qty = 1

            ' A KPType starting with a minus sign stops the sale before anything reaches the grid.
            If Mid(.KPType, 1, 1) = "-" Then
                lsTmp1 = _T("本品項已暫停出售...", "")
                Call frmSure.ShowMsg(lsTmp1, "", True)
                GoTo ErrExit
            End If

            '優惠處理
            If liDis > 0 And liDis < 100 Then
                If .Price1 <> 0.01D Then .Price1 = Int(.Price1 * (liDis / 100) + 0.5)
                If .Price2 <> 0.01D Then .Price2 = Int(.Price2 * (liDis / 100) + 0.5)
                If .Price3 <> 0.01D Then .Price3 = Int(.Price3 * (liDis / 100) + 0.5)
                .Price = .Price1
            End If

            ' When Price1 is 0.01, the first of Price2 and Price3 that is not 0.01 becomes the
            ' active price, with its caption and PriceType 2 or 3. If both are 0.01, Price1 stays.
            If .Price1 = 0.01D Then
                If .Price2 <> 0.01D Then
                    .Price = .Price2
                    .PriceType = "2"
                    .PriceCap = .Price2Cap
                Else
                    If .Price3 <> 0.01D Then
                        .Price = .Price3
                        .PriceType = "3"
                        .PriceCap = .Price3Cap
                    End If
                End If
            End If
            .Amt = .Price

            ' Open-code items take their price from the keypad, and cancelling adds nothing. A
            ' negative stored price keeps its sign, so entering 30 gives -30. PriceType N marks a
            ' typed price.
            If lsOpenCode = "Y" Then
                If .Price < 0 Then
                    lsTmp1 = _T("請輸入抵扣金額", "")
                Else
                    lsTmp1 = _T("請輸入價格", "")
                End If
                If frmNumKey.ShowInput(lsTmp2, lsTmp1, "") = False Then GoTo ErrExit
                If .Price < 0 Then
                    .Price = Val(lsTmp2) * -1
                Else
                    .Price = Val(lsTmp2)
                End If
                .Amt = .Price
                .PriceType = "N"
                .PriceCap = _T("時價", "")
            End If

            Select Case .CtrlFlag
                Case "BR" 'RoundMinus
                ' QQ asks for a quantity. A cancel, or a value of 0 or less, keeps quantity 1 and
                ' Amt equal to Price.
                Case "QQ"
                    If frmNumKey.ShowInput(lsTmp2, "", "") = True Then
                        If Val(lsTmp2) > 0 Then
                            .Qty = Val(lsTmp2)
                            .Amt = .Qty * .Price
                        End If
                    End If
            End Select

            Select Case .Remark
                Case "AN", _T("自帶口味", "")
                    vSQL = "SELECT ItemNote, '' as Remark "
                    vSQL = vSQL & " From MENUNOTE"
                    vSQL = vSQL & " Where TypeNo = 1001 "
                    vSQL = vSQL & "   And Remark = " & QuotStr(.ItemName, False)
                    vSQL = vSQL & " ORDER BY ListNo"
                    ' If notes exist under type 1001 for this item's name, that list is offered
                    ' and only the note is set. Otherwise the item type's own notes are shown, and
                    ' the extra amount returned in lsTmp2 is added to the unit price, so Amt = Qty
                    ' * (Price + extra).
                    r = goFC.Execute(vSQL, 0)
                    If r.EOF = False Then
                        If fmItemNote.ShowForm("1001", lstmp, lsTmp2, .ItemName) Then
                            .ItemNote = lstmp
                        End If
                    Else
                        If fmItemNote.ShowForm(.TypeNo, lstmp, lsTmp2, "") Then
                            .ItemNote = lstmp
                            .Price = .Price + ValFS(lsTmp2)
                            .Amt = .Qty * .Price
                        End If
                    End If
                Case "TO", _T("外帶", "")
                    .ItemNote = _T("外帶", "")
            End Select

            ' WN is treated as NT, which falls to Case Else and is appended.
            If .ItemType = "WN" Then .ItemType = "NT"
            Select Case .ItemType
                Case "S1", "SN", "SP", "SD"
                    ' Set items are appended and selected first, so fmSetAuto receives fgTmp with
                    ' the new row current.
                    AddFgTmp(oOrd, 0)
                    fgTmp.Row = fgTmp.Rows - 1
                    Call fmSetAuto.ShowForm(oOrd.TypeNo, oOrd.ItemName, oOrd.ItemType, fgTmp)
                Case "A1", "T1", "S2"
                    With fgTmp
                        i = .Row
                        ' These types attach to the current row. At the last row, or with no data
                        ' row chosen, they are appended. Otherwise they are inserted below row i,
                        ' and each following ListNo becomes row index minus Tag; for example, i =
                        ' 3 and Tag 0 give rows 4, 5 ListNo 4, 5. The new row is then selected and
                        ' its name right-aligned.
                        If i = .Rows - 1 Or i < 1 Then
                            AddFgTmp(oOrd, 0)
                            fgTmp.Row = fgTmp.Rows - 1
                            fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName) = AlignmentSettings.flexAlignRightCenter
                        Else
                            AddFgTmp(oOrd, i + 1)
                            fgTmp.Row = fgTmp.Rows - 1
                            For jj = i + 1 To fgTmp.Rows - 1
                                fgTmp(jj, FGTMP_ListNo) = jj - ValFS(fgTmp.Tag)
                            Next
                            fgTmp.Row = i + 1
                            fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName) = AlignmentSettings.flexAlignRightCenter
                        End If
                    End With
                Case "MM"
                    ' MM adds no row here and only opens fmSetAuto with the grid.
                    Call fmSetAuto.ShowForm(oOrd.TypeNo, oOrd.ItemName, oOrd.ItemType, fgTmp)
                Case Else
                    AddFgTmp(oOrd, 0)
                    fgTmp.Row = fgTmp.Rows - 1
            End Select
            Call CalcTotal()
            ' In the append paths the current row is 1 only when the grid held no items before
            ' this one.
            If fgTmp.Row = 1 Then Call AdjustPriceButton()

            '第一次增加品項後,價格按鈕才啟動
            If fgTmp.RowIsVisible(fgTmp.Rows - 1) = False Then
                ' Scrolls so the last row is visible, even when an insert left the current row
                ' higher up.
                fgTmp.TopRow = fgTmp.Rows - 1
            End If
            GoTo ErrExit
        End With
ErrExit:
        On Error Resume Next
        Exit Sub
ErrProc:
        Call ErrorProc("AddOrderTmp")
        GoTo ErrExit
        Resume Next
    End Sub

End Class
