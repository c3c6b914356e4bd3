Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The set-menu picker, used through its default instance: fmSetAuto.ShowForm(typeNo, itemName,
''' itemType, fgTmp) for a set item just added (S1, SN, SP, SD, MM). A choice is one button per
''' side (see fmPickBtn).
''' </summary>
Public Class fmSetAuto
    Inherits fmPickBtn

    ''' <summary>
    ''' Appends the set's sides to pFG: the MENUITEM rows with TypeNo &gt;= 10000 whose Remark is
    ''' psItemName, one per CtrlFlag group, the user picking where a group holds several (cancel
    ''' ends the picking; the rows added so far stay). Each is filled as fmSelectItem.AddOrderTmp
    ''' and AddFgTmp fill an S2 row (price 1, or price 2 or 3 where price 1 is 0.01, after the
    ''' type's discount). The sides are found by the set's name alone, so pvTypeNo and psItemType
    ''' are not read.
    ''' </summary>
    Public Sub ShowForm(pvTypeNo As Object, psItemName As String, psItemType As String, pFG As C1FlexGridClassic)
        On Error GoTo ErrHandler
        Const SQL_SIDE As String = "SELECT t.TypeName, t.Price1Cap, t.Price2Cap, t.Price3Cap, t.Discount, i.* " &
            "From MENUITEM i LEFT JOIN MENUTYPE t On i.TypeNo = t.TypeNo Where i.TypeNo >= 10000 And i.Remark = ?"
        Dim lrs As FitsRS, r As FitsRS, lsFlag As String, lsPick As String, liDis As Integer
        Dim lNames As New List(Of String)
        Dim lo As OrderItem
        lrs = goFC.ExecuteParam(SQL_SIDE & " ORDER BY i.CtrlFlag, i.ItemNo", psItemName)
        Do While Not lrs.EOF
            lsFlag = lrs("CtrlFlag")
            lNames.Clear()
            Do While Not lrs.EOF AndAlso lrs("CtrlFlag") = lsFlag
                lNames.Add(lrs("ItemName"))
                lrs.MoveNext()
            Loop
            lsPick = lNames(0)
            If lNames.Count > 1 AndAlso Not ShowPick(lsPick, psItemName & " - " & _T("請選擇品項", ""), lNames) Then Exit Do
            r = goFC.ExecuteParam(SQL_SIDE & " And i.CtrlFlag = ? And i.ItemName = ?", psItemName, lsFlag, lsPick)
            lo = New OrderItem
            With lo
                .ItemName = r.Fields("ItemName") : .TypeNo = r.Fields("TypeNo") : .Remark = r.Fields("Remark")
                .ItemCode = r.Fields("ItemCode") : .CtrlFlag = r.Fields("CtrlFlag") : .KPType = r.Fields("KPtype")
                .ItemType = r.Fields("ItemType")
                .Price1 = r.Fields("Price1") : .Price2 = r.Fields("Price2") : .Price3 = r.Fields("Price3")
                .Price1Cap = r.Fields("Price1Cap") : .Price2Cap = r.Fields("Price2Cap") : .Price3Cap = r.Fields("Price3Cap")
                liDis = Val(r.Fields("Discount"))
                If liDis > 0 And liDis < 100 Then
                    .Price1 = Int(.Price1 * (liDis / 100) + 0.5)
                    If .Price2 <> 0.01D Then .Price2 = Int(.Price2 * (liDis / 100) + 0.5)
                    If .Price3 <> 0.01D Then .Price3 = Int(.Price3 * (liDis / 100) + 0.5)
                End If
                .Price = .Price1 : .PriceCap = .Price1Cap : .PriceType = "1"
                If .Price1 = 0.01D And .Price2 <> 0.01D Then
                    .Price = .Price2 : .PriceCap = .Price2Cap : .PriceType = "2"
                ElseIf .Price1 = 0.01D And .Price3 <> 0.01D Then
                    .Price = .Price3 : .PriceCap = .Price3Cap : .PriceType = "3"
                End If
                .Qty = 1
                .Amt = .Price
                ' The columns of fmSelectItem.AddFgTmp, in its order (FGTMP_ListNo … FGTMP_RNo).
                pFG.AddItem(String.Join(vbTab, New Object() {pFG.Rows - ValFS(pFG.Tag), .ItemName, .PriceCap, .Qty, .Amt, .Price, .PriceType,
                    .ItemType, .TypeNo, .KPType, .ItemNote, .DelMark, .Remark, .AvailQty, .ItemCode, .CtrlFlag, .Price1, .Price2, .Price3,
                    .Price1Cap, .Price2Cap, .Price3Cap, .ServType, .RNo}))
            End With
            pFG.Row = pFG.Rows - 1
            pFG.Cell(CellPropertySettings.flexcpAlignment, pFG.Row, 1) = AlignmentSettings.flexAlignRightCenter
        Loop
ExitProc:
        Exit Sub
ErrHandler:
        ErrorProc("fmSetAuto_ShowForm")
        Resume ExitProc
    End Sub
End Class
