' Loads the parent order of a split delivery into this form and works out how much of each item
' its child orders have already taken. ShowForm resolves the given order to its parent: the order
' itself when it has no ship date or is marked 分批交貨, otherwise the number held in INVCustName. It
' then reads the settings and calls ConnectServer, which puts either the head-office database or
' the local one into mcntPO. Next it fills the header boxes and both item grids, and GetAvailQty
' writes the shipped and remaining quantities before the form is shown modally. CheckShipQty sums
' the child orders in the same way and rejects a caller's grid whose quantities fall below what is
' already shipped. msHostIP and msPOHead must be read before ConnectServer runs, and msOrderNo
' must hold the parent before either child-total query runs.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Partial Public Class fmMDOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when no ListNo/TypeNo/ItemName group, summed over all orders whose
    ''' INVCustName is psOrderNo, exceeds the column 16 quantity of a pFG row that matches it in
    ''' columns 9, 10 and 12. For example, if the children total 5 and a matching row holds 3, the
    ''' message shows 5 and 3 and the function returns False. It also returns False when the
    ''' connection fails or an error is raised, because the result is set to False first.
    ''' </summary>
    Public Function CheckShipQty(ByVal psOrderNo As String, ByRef pFG As C1FlexGridClassic) As Boolean
        On Error GoTo L1
        CheckShipQty = False
        msOrderNo = psOrderNo
        ' The host IP and POHead must be loaded before ConnectServer, which chooses the remote or
        ' local database from them; an empty value in either keeps the local connection.
        msHostIP = GetSetting("BKSendBHQ", "FTP", "FtpHostIP")
        Dim lsMsg As String
        lsMsg = _T("總部模式MDOrder:", "") & ", HostIP=" & msHostIP
        Call WriteLog(lsMsg)
        ' A missing POHead parameter leaves the field empty, which ConnectServer treats as local
        ' mode; otherwise it is stored upper-cased.
        If GetParamValue("POHead", msPOHead, Nothing) = False Then
            msPOHead = ""
        Else
            msPOHead = UCase(msPOHead)
        End If

        If ConnectServer() = False Then
            lsMsg = "PO主機連線失敗!"
            frmMsg.ShowMsg(lsMsg, "", False)
            Exit Function
        End If

        ' Sums quantities per ListNo, TypeNo and item name across every order whose INVCustName
        ' names this parent, so each total is what the child orders have already taken.
        vSQL = "select ListNo, TypeNo, itemname , sum(qty) as sumQty from po_i "
        vSQL &= " where orderno in "
        vSQL &= " ( select distinct orderno from po_h where invCustName = " & QuotStr(msOrderNo, False)
        vSQL &= "  ) group by ListNo, TypeNo, itemname order by ListNo, typeno, itemname "

        Dim lrsPOI As FitsRS
        lrsPOI = mcntPO.Execute(vSQL)

        Dim lsTypeNo As String, lsItemName As String, lsListNo As String
        Dim liOrgQty As Integer, liQty As Integer, i As Integer
        While lrsPOI.EOF = False
            lsTypeNo = lrsPOI("TypeNo") & ""
            lsItemName = lrsPOI("ItemName") & ""
            liQty = ValFS(lrsPOI("SumQty") & "") : lsListNo = lrsPOI("ListNo") & ""
            ' Every row is checked, not only the first match, so each duplicate line in the grid
            ' is compared against the full group total.
            For i = 1 To pFG.Rows - 1
                If lsListNo = pFG.Item(i, 9) Then
                    If lsTypeNo = pFG.Item(i, 10) And lsItemName = pFG.Item(i, 12) Then
                        liOrgQty = ValFS(pFG.Item(i, 16))
                        If liQty > liOrgQty Then
                            lsMsg = lsItemName & "已出數量:" & liQty
                            lsMsg &= vbNewLine & "超過修改數量:" & liOrgQty
                            frmMsg.ShowMsg(lsMsg, "", False)
                            Exit Function
                        End If
                    End If
                End If
            Next
            lrsPOI.MoveNext()
        End While
        ' Reached only when no group exceeded its rows, which includes the case where there are no
        ' child orders at all.
        CheckShipQty = True
' Shared exit point: errors jump to L1, which reports through ErrorProc and comes back here, so
' the function leaves with whatever result was set before the error.
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("CheckShipQty")
        GoTo L0
        Resume Next
    End Function

    ''' <summary>
    ''' Opens the form for either the parent of a split delivery or one of its children and shows
    ''' the parent. It returns early with a message when the order, its parent, or the head-office
    ''' copy of the parent cannot be found.
    ''' </summary>
    Public Function ShowForm(ByVal psOrderNo As String)
        On Error GoTo L1
        Dim lsVIPNoO As String = ""
        Dim lsMsg As String
        Dim lrsPOH As FitsRS
        Dim lrsZIP As FitsRS
        Dim lsShipDate As String
        Dim lsshipTerm As String, lsINVCustName As String
        Dim lsZIP As String
        Dim lsAddr As String
        msHostIP = GetSetting("BKSendBHQ", "FTP", "FtpHostIP")
        lsMsg = _T("總部模式MDOrder:", "") & ", HostIP=" & msHostIP
        Call WriteLog(lsMsg)
        If GetParamValue("POHead", msPOHead, Nothing) = False Then
            msPOHead = ""
        Else
            msPOHead = UCase(msPOHead)
        End If
        ' Cleared so it stays empty unless the order turns out to be a parent; an empty value then
        ' means the parent is looked up through INVCustName.
        msOrderNo = ""
        vSQL = "select * from po_h "
        vSQL &= " where orderno = " & QuotStr(psOrderNo, False)
        ' This first lookup goes to the local database, because the connection chosen by
        ' ConnectServer is not made until later.
        lrsPOH = FitsDB.goFC.Execute(vSQL)

        If lrsPOH.EOF Then
            lsMsg = _T("POS機資料庫無此訂單號碼", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            GoTo L0
        End If
        lsShipDate = lrsPOH("ShipDate") & ""
        lsshipTerm = lrsPOH("ShipTerm") & ""
        ' An order with no ship date, or whose ship term is 分批交貨, is treated as the parent itself;
        ' any other order is taken as a child.
        If lsShipDate = "" Or lsshipTerm = _T("分批交貨", "") Then
            msOrderNo = psOrderNo
        End If
        If msOrderNo = "" Then
            ' For a child, INVCustName holds the parent order number: a child whose INVCustName is
            ' A001 makes A001 the order shown, provided A001 is found locally.
            lsINVCustName = lrsPOH("INVCustName") & ""
            If lsINVCustName = "" Then
                lsMsg = _T("此單並非分批交貨的母單或子單,無法處理", "")
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo L0
            End If
            vSQL = "select * from po_h where orderno = " & QuotStr(lsINVCustName, False)
            lrsPOH = FitsDB.goFC.Execute(vSQL)
            If lrsPOH.EOF Then
                lsMsg = "找不到分批交貨的母單,單號:" & lsINVCustName
                frmMsg.ShowMsg(lsMsg, "", False)
                GoTo L0
            Else
                msOrderNo = lsINVCustName
            End If
        End If

        TabPage.SelectedIndex = 0
        TabPage.TabPages(2).TabVisible = False
        Call ClearForm(Me)
        lblMode.Text = "MDO_220929"
        If ConnectServer() = False Then
            GoTo L0
        End If
        ' mcntPO now points at head office or at the local database, depending on msHostIP and
        ' msPOHead, so the parent must also exist on that connection.
        vSQL = "select * from po_h where orderno = " & QuotStr(msOrderNo, False)
        lrsPOH = mcntPO.Execute(vSQL)

        If lrsPOH.EOF Then
            lsMsg = _T("母訂單未上傳總公司", "")
            frmMsg.ShowMsg(lsMsg, "", False)
            Me.Hide()
            GoTo L0
        Else
            lsMsg = lblMode.Text
            Call WriteLog(lsMsg)
        End If

        txtOrderDate.Text = FormatFS(lrsPOH("OrderDate") & "", "YYYY/MM/DD")
        txtVIPNo.Text = lrsPOH("VIPNo") & ""

        txtCustName.Text = lrsPOH("CustName") & ""
        txtTEL1.Text = lrsPOH("Tel1") & "" : txtTEL2.Text = lrsPOH("Tel2") & ""
        txtShipCustNameMD.Text = lrsPOH("ShipCustName") & ""
        txtShipTEL1MD.Text = lrsPOH("ShipTEL1") & ""
        txtShipTEL2MD.Text = lrsPOH("ShipTEL2") & ""

        ' Addr holds the zip code and the address joined by the first '-'. For example, 100-Main
        ' Rd 5 gives ZIP 100 and address Main Rd 5. Without a '-', the whole text becomes the
        ' address and the zip boxes are cleared.
        lsAddr = lrsPOH("Addr") & ""
        If InStr(lsAddr, "-") > 0 Then
            txtZIP.Text = LeftFS(lsAddr, InStr(lsAddr, "-") - 1)
            txtAddr.Text = Mid(lsAddr, InStr(lsAddr, "-") + 1)
            ' When the text before the first space is city plus area, it is matched against the
            ' zip table. On a match it is moved into txtAddr1/txtAddr2 and cut from txtAddr. If no
            ' row matches, those boxes stay empty and txtAddr keeps the whole text.
            txtAddr1.Text = "" : txtAddr2.Text = ""
            If mbUseZIP = True And InStr(txtAddr.Text, " ") > 0 Then
                vSQL = "select city , area from zip where zip =  " & QuotStr(txtZIP.Text, False)
                lrsZIP = mCntZIP.Execute(vSQL)
                lsZIP = LeftFS(txtAddr.Text, InStr(txtAddr.Text, " ") - 1)
                While Not lrsZIP.EOF
                    If lsZIP = lrsZIP("City") & lrsZIP("Area") Then
                        txtAddr1.Text = lrsZIP("City") : txtAddr2.Text = lrsZIP("Area")
                        txtAddr.Text = Mid(txtAddr.Text, InStr(txtAddr.Text, " ") + 1)
                        Exit While
                    Else
                        lrsZIP.MoveNext()
                    End If
                End While
            End If
        Else
            txtAddr.Text = lsAddr
            txtZIP.Text = "" : txtAddr1.Text = "" : txtAddr2.Text = ""
        End If
        txtINVType.Text = lrsPOH("InvType") & ""
        txtPayedAmt.Text = ValFS(lrsPOH("PayedAmt") & "")
        txtAmt.Text = ValFS(lrsPOH("Amt") & "")
        ' Shows the resolved parent number, not psOrderNo, and both item queries below read the
        ' order number back from this box.
        txtOrderNo.Text = msOrderNo
        txtSourceID.Text = lrsPOH("SourceID") & ""
        txtINVCustName.Text = lrsPOH("INVCustName") & ""
        txtPayType.Text = lrsPOH("PayType") & ""
        txtStatus.Text = lrsPOH("Status") & ""
        txtUBNo.Text = lrsPOH("UBNo") & ""
        txtRemark.Text = lrsPOH("Remark") & ""

        txtOrderType.Text = lrsPOH("OrderType") & ""
        txtAreaCode.Text = lrsPOH("AreaCode") & ""

        Call QueryPO()
        '-- DD 220929 --
        vSQL = "Select ListNo , TypeNo , TypeName , ItemName ,"
        ' The three blank columns pad the result to the 11 columns set up in initForm, leaving
        ' empty cells for GetAvailQty to fill with shipped and remaining quantities; rows with a
        ' negative price or price type D are excluded here and in fgItem.
        vSQL &= "Price , PriceType , PriceCap , Qty, '' as f1 , '' as f2 , '' as f3"
        vSQL &= "  From PO_I"
        vSQL &= " Where OrderNo = " & QuotStr(txtOrderNo.Text, False)
        vSQL &= "  And Price >= 0 and PriceType <> 'D'  "
        vSQL &= " Order by Rno  "
        lrsPOH = mcntPO.Execute(vSQL)
        Call FGLoad(fgSumItem, lrsPOH)
        fgSumItem.AutoSize(0, 10)

        vSQL = "Select  '' as f1 , SourceID , OrderType , OrderNo ,"
        vSQL &= "OrderDate , AreaCode , ShipDate , ShipTime , "
        vSQL &= "PayType , ListNo , TypeNo , TypeName , ItemName ,"
        ' Qty is selected twice so that the second copy starts off in its own column beside the
        ' total, and the blank columns keep each row at the 33 columns set up in initForm.
        vSQL &= "Price , PriceType , PriceCap , Qty, qty as TQty, '' as f2 , Amt , KPType ,"
        vSQL &= "ItemType , ItemCode , DelMark , Remark , POSID ,"
        vSQL &= "UserID , UpdUserID , StoreID , FileDate , UpdDate , '' as f3 , '' as f4  From PO_I"
        vSQL &= " Where OrderNo = " & QuotStr(txtOrderNo.Text, False)
        vSQL &= "  And Price >= 0 and PriceType <> 'D'  "
        vSQL &= " Order by Rno  "
        lrsPOH = mcntPO.Execute(vSQL)
        Call FGLoad(fgItem, lrsPOH)
        ' Must run after both grids are loaded, since it matches child totals against their rows;
        ' ShowDialog then blocks until the user closes the form.
        Call GetAvailQty()
        Call CCenterForm(Me) : Me.ShowDialog()
        '-- End DD 220929 --
L0:
        On Error Resume Next
        ' Every path out of ShowForm passes here, including early returns and the close of the
        ' dialog, so mcntPO is released each time.
        mcntPO = Nothing
        Exit Function
L1:
        ErrorProc("fmMDOrder_ShowForm")
        GoTo L0
        Resume Next
    End Function

    ''' <summary>
    ''' Fills both grids from the child-order totals for the parent in msOrderNo. In fgItem, only
    ''' the first row matching ListNo, TypeNo and ItemName gets AvailQty = TotalQty - total. In
    ''' fgSumItem, every matching row gets TotalOut = total and AvailQty = OrderQty - total. For
    ''' example, a parent line of 10 with children totalling 4 shows 4 out and 6 remaining. Rows
    ''' with no child orders keep their loaded values, and a child total above the parent gives a
    ''' negative figure.
    ''' </summary>
    Private Sub GetAvailQty()
        On Error GoTo L1
        ' Only the header row is present, so there are no item rows to update and the query is
        ' skipped.
        If fgItem.Rows = 1 Then Exit Sub
        vSQL = "select ListNo, TypeNo, itemname , sum(qty) as sumQty from po_i "
        vSQL &= " where orderno in ( select distinct orderno from po_h where invCustName = " & QuotStr(msOrderNo, False)
        vSQL &= "  ) group by ListNo, TypeNo, itemname order by ListNo, typeno, itemname "

        Dim lrsPOI As FitsRS
        lrsPOI = mcntPO.Execute(vSQL)

        Dim lsTypeNo As String, lsItemName As String, lsListNo As String
        Dim liOrgQty As Integer, liQty As Integer, i As Integer, j As Integer
        While lrsPOI.EOF = False
            lsTypeNo = lrsPOI("TypeNo") & ""
            lsItemName = lrsPOI("ItemName") & ""
            liQty = ValFS(lrsPOI("SumQty") & "") : lsListNo = lrsPOI("ListNo") & ""
            For i = 1 To fgItem.Rows - 1
                If lsListNo = fgItem.Item(i, FGITEM_ListNo) Then
                    If lsTypeNo = fgItem.Item(i, FGITEM_TypeNo) And lsItemName = fgItem.Item(i, FGITEM_ItemName) Then
                        liOrgQty = ValFS(fgItem.Item(i, FGITEM_TotalQty))
                        fgItem.Item(i, FGITEM_AvailQty) = liOrgQty - liQty
                        ' Stops at the first match, unlike the summary loop below, which updates
                        ' every matching row.
                        Exit For
                    End If
                End If
            Next
            For j = 1 To fgSumItem.Rows - 1
                If lsListNo = fgSumItem.Item(j, FGSUMITEM_ListNo) Then
                    If lsTypeNo = fgSumItem.Item(j, FGSUMITEM_TypeNo) And lsItemName = fgSumItem.Item(j, FGSUMITEM_ItemName) Then
                        liOrgQty = ValFS(fgSumItem.Item(j, FGSUMITEM_OrderQty))
                        fgSumItem.Item(j, FGSUMITEM_TotalOut) = liQty
                        fgSumItem.Item(j, FGSUMITEM_AvailQty) = liOrgQty - liQty
                    End If
                End If
            Next
            lrsPOI.MoveNext()
        End While
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmMDOrder_GetAvailQty")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Lays out the list, summary and item grids, then decides whether the zip-code lookup can be
    ''' used; ShowForm's address parsing depends on the mbUseZIP and mCntZIP values set here.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        Me.C1SizerLight1.Enabled = False
        ' DoEvents lets the wait cursor paint before the slower setup below runs.
        Me.Cursor = Cursors.WaitCursor : DoEvents()
        Dim lToolTip As New ToolTip()
        Call lToolTip.SetToolTip(Me.lblProgID, App.UpdateDate)

        Timer1.Interval = 1000
        Timer1.Enabled = True
        Dim i As Integer, j As Integer, lsCaption As String
        Dim lsLogFile As String

        Call initCaption(Me, False)
        pag1.Text = _T("母單資料", "") : pag2.Text = _T("子單瀏覽", "")
        pag3.Text = _T("子單明細", "")

        ' Query for the list grid; its column order must line up with the FGLIST_ constants and
        ' the caption string below, where the blank fN columns take the description headings.
        msQuerySQL = "Select RNo , SourceID , '' as f1 , OrderType , '' as f2 , OrderNo , OrderDate , AreaCode , '' as f3 ,CustName , VIPNo , Addr , TEL1 , TEL2 , UBNo , invcustname , INVType  ,PayType  , '' as f4, ShipDate , ShipTime  , ShipCustName , ShipAddr , ShipTerm , '' as f5 , ShipTEL1 ,ShipTEL2 , Discount , MiscAmt , PayedAmt , Amt  , invmark, ClearMark , Status , Remark , POSID , UserID , UpdUserID ,StoreID , FileDate , UpdDate  From PO_H"
        lsCaption = "記錄序號|SourceID|來源別|類型|ordertypeDscp|訂單編號|訂貨日期|區別|AreaCodeDscp|客戶名稱|會員編號|地址|聯絡電話1|聯絡電話2|客戶統編|母單編號|發票方式|付款別|PayTypeDscp|交貨日期|交貨時間|收貨人名稱|收貨地址|交貨方式|ShipTermDscp|收貨人電話1|收貨人電話2|折扣|其它金額|訂金|總金額||已付清|狀態|備註|電腦名稱|建檔人員|資料更新人員|店代號|建檔日期|更新日期"
        Call FGSetHeader(fgList, lsCaption)
        With fgList
            .ColHidden(FGLIST_RNo) = True : .ColHidden(FGLIST_SourceID) = True : .ColHidden(FGLIST_OrderTypeDscp) = True
            .ColHidden(FGLIST_AreaCodeDscp) = True : .ColHidden(FGLIST_PayTypeDscp) = True : .ColHidden(FGLIST_ShipTermDscp) = True
            .ColHidden(FGLIST_POSID) = True : .ColHidden(FGLIST_UserID) = True : .ColHidden(FGLIST_StoreID) = True
            ' 客戶資料
            .ColHidden(FGLIST_CustName) = True : .ColHidden(FGLIST_VIPNo) = True : .ColHidden(FGLIST_Addr) = True : .ColHidden(FGLIST_TEL1) = True
            .ColHidden(FGLIST_TEL2) = True : .ColHidden(FGLIST_UBNo) = True : .ColHidden(FGLIST_INVCustName) = True : .ColHidden(FGLIST_INVType) = True
            .ColHidden(FGLIST_PayTypeDscp) = True
            .ColHidden(FGLIST_Discount) = True : .ColHidden(FGLIST_MiscAmt) = True : .ColHidden(FGLIST_PayedAmt) = True
            .ColHidden(FGLIST_INVMark) = True : .ColHidden(FGLIST_ClearMark) = True
            ' The first six columns stay in view while the grid scrolls sideways.
            .FrozenCols = 6
            For i = 0 To .Cols - 1
                .ColAlignment(i) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(i) = AlignmentSettings.flexAlignCenterCenter
            Next
            .ColAlignment(FGLIST_ShipTime) = AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(FGLIST_ClearMark) = AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(FGLIST_Discount) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGLIST_MiscAmt) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGLIST_Amt) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGLIST_PayedAmt) = AlignmentSettings.flexAlignRightCenter
            .Rows = 1
        End With

        With fgSumItem
            .Cols = 11
            lsCaption = "序號|類別代號|"
            lsCaption &= "類別名稱|產品名稱|單價|PT|價別|母單總數|已出量|未出量|本單數量"
            Call FGSetHeader(fgSumItem, lsCaption)
            .ColHidden(FGSUMITEM_TypeNo) = True : .ColHidden(FGSUMITEM_TypeName) = True
            .ColHidden(FGSUMITEM_PriceType) = True : .ColHidden(FGSUMITEM_PriceCap) = True
            .ColAlignment(FGSUMITEM_Price) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGSUMITEM_OrderQty) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGSUMITEM_TotalOut) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGSUMITEM_Qty) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGSUMITEM_AvailQty) = AlignmentSettings.flexAlignRightCenter
            .Rows = 1
        End With

        With fgItem
            ' 33 columns, matching the item query in ShowForm field for field.
            .Cols = 33
            lsCaption = "記錄序號|來源別|訂單類型|訂單號碼|訂貨日期|區域別|"
            lsCaption &= "送貨日期|送貨時間|付款方式|序號|類別代號|"
            lsCaption &= "類別名稱|產品名稱|單價|價別|.|總數|可提領|數量|"
            lsCaption &= "金額|部門|產品別|產品代碼|刪除記號|備註說明|"
            lsCaption &= "POS識別碼|建檔人員代號|交易記錄|店代號|"
            lsCaption &= "建檔日期|更新日期|RNO2|OriginQty"
            Call FGSetHeader(fgItem, lsCaption)
            .ColHidden(FGITEM_RNo) = True : .ColHidden(FGITEM_RNO2) = True : .ColHidden(FGITEM_SourceID) = True : .ColHidden(FGITEM_OrderType) = True
            .ColHidden(FGITEM_OrderNo) = True : .ColHidden(FGITEM_OrderDate) = True : .ColHidden(FGITEM_AreaCode) = True : .ColHidden(FGITEM_PriceType) = True
            .ColHidden(FGITEM_ShipDate) = True : .ColHidden(FGITEM_ShipTime) = True : .ColHidden(FGITEM_DelMark) = True : .ColHidden(FGITEM_POSID) = True
            .ColHidden(FGITEM_UserID) = True : .ColHidden(FGITEM_FileDate) = True
            .ColHidden(FGITEM_UpdDate) = True : .ColHidden(FGITEM_StoreID) = True
            .ColHidden(FGITEM_TypeNo) = True : .ColHidden(FGITEM_PayType) = True : .ColHidden(FGITEM_OriginQty) = True
            If CheckIDE() = True Then .ColHidden(FGITEM_OriginQty) = False
            For j = 0 To .Cols - 1
                .ColAlignment(j) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(j) = AlignmentSettings.flexAlignCenterCenter
            Next
            .ColAlignment(FGITEM_Price) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_Qty) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_Amt) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_TotalQty) = AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_AvailQty) = AlignmentSettings.flexAlignRightCenter
            .Editable = EditableSettings.flexEDKbdMouse
            ' With 18 fixed columns, only the columns from the one headed 數量 onward are left for
            ' the user to edit.
            .FixedCols = 18
            .Rows = 1 : .AutoSize(0, fgItem.Cols - 1)
        End With

        ' The zip lookup is off when LLID is GB or when Zip3.mdb is missing from the application
        ' folder; otherwise an OLE DB connection to that file is kept in mCntZIP.
        If LLID = "GB" Then
            mbUseZIP = False
        Else
            lsLogFile = App.Path & "\Zip3.mdb"
            If FileExists(lsLogFile) = True Then mCntZIP = New FitsConnection("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & lsLogFile) Else mCntZIP = Nothing
            If IsNothing(mCntZIP) Then mbUseZIP = False Else mbUseZIP = True
        End If

        ' Without the lookup, the address boxes are widened over the space of the city and area
        ' boxes, which are then hidden.
        If mbUseZIP = False Then
            txtAddr.Left = txtAddr1.Left
            txtAddr.Width += txtAddr1.Width + txtAddr2.Width
            txtAddr1.Visible = False : txtAddr2.Visible = False
            txtShipAddr.Left = txtShipAddr1.Left
            txtShipAddr.Width += txtShipAddr1.Width + txtShipAddr2.Width
            txtShipAddr1.Visible = False : txtShipAddr2.Visible = False
        End If
        ' In a single-line If, every statement after Then belongs to the condition, so both of
        ' these lines change controls only when gvCustApp is STL.
        If gvCustApp = "STL" Then cmdCalcS2Qty.Visible = True : txtPayedAmt.TabStop = False
        If gvCustApp = "STL" Then txtZIP.Visible = False : txtAddr1.Visible = False : txtAddr2.Visible = False : lblAddr.Text = "E-Mail"
        Me.Cursor = Cursors.Default : DoEvents() : Me.C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("initForm")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets mcntPO and mbStore. With no host IP or no POHead, it reuses the local connection and
    ''' mbStore stays True; otherwise it opens the BHQ database through the PostgreSQL ODBC driver
    ''' on port 5432 and clears mbStore. It returns False only when that remote connection is not
    ''' open or an error occurs.
    ''' </summary>
    Public Function ConnectServer() As Boolean
        On Error GoTo L1
        ConnectServer = False
        Dim lsMsg As String, lsConnectString As String
        mbStore = True

        If msHostIP = "" Then
            mcntPO = FitsDB.goFC
            lsMsg = _T("總部/本機模式", "") : Call WriteLog(lsMsg)
        ElseIf msPOHead = "" Then
            mcntPO = FitsDB.goFC
            lsMsg = _T("總部/本機模式(POHead未設定)", "") : Call WriteLog(lsMsg)
        Else
            lsConnectString = "DRIVER={PostgreSQL Unicode};DATABASE=BHQ;SERVER=" & msHostIP & ";PORT=5432;UID=<user>;PWD=<password>;"
            mcntPO = New FitsConnection(lsConnectString)
            If mcntPO.IsOpen = False Then
                lsMsg = _T("總部連線失敗:", "") & msHostIP : Call WriteLog(lsMsg)
                Exit Function
            Else
                mbStore = False
            End If
            lsMsg = _T("連線BHQ:", "") & msHostIP : Call WriteLog(lsMsg)
        End If
        ConnectServer = True
L0:
        On Error Resume Next
        Exit Function
L1:
        ErrorProc("fmMDOrder_ConnectServer")
        GoTo L0
        Resume Next
    End Function

    ''' <summary>
    ''' Closes mcntPO only in the remote case, using the same tests as ConnectServer, so the local
    ''' connection in FitsDB.goFC stays open. It returns False if closing raises an error, which is
    ''' recorded through ErrorSave.
    ''' </summary>
    Private Function CloseServer() As Boolean
        On Error GoTo L2
        CloseServer = False
        If msHostIP = "" Then
        ElseIf msPOHead = "" Then
        Else
            mcntPO.Close() : mcntPO = Nothing
        End If
        CloseServer = True
L1:
        On Error Resume Next
        Exit Function
L2:
        ErrorSave("fmMDOrder_CloseServer", "")
        GoTo L1
        Resume Next
    End Function

End Class
