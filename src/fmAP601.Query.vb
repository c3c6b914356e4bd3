' Loads, shows and rewrites order data held in the PO_H header table and the PO_I line table.
' InitGrid prepares the file, order-list and item grids and builds the base header SELECT that
' ExecQuery later completes with the user's filter. ExecQuery fills fgList, colours its rows by
' status, switches to browse mode and shows the first row through DataDisp. DataDisp copies one
' list row into the edit fields, splits the stored addresses into zip, city, area and street, and
' calls DataDispItem to load that order's lines. UpdateS2SubOrderNo renames an item across a group
' of orders, regenerates their order files and clears the form fields that requested it. Each
' routine reports errors through ErrorProc and then resumes at the next statement.
Imports ADODB
Imports System.Math
Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces the item name and code on order lines whose order has invCustName equal to
    ''' msUpdOrderNo and whose current item name is msOItemName, then writes one order file per such
    ''' order. It reads five module fields set elsewhere and clears them and mbUpdateS2 at the end,
    ''' so a further call needs them set again.
    ''' </summary>
    Private Sub UpdateS2SubOrderNo()

        On Error GoTo ErrHandler
        Dim rsA As FitsRS
        Dim vOrderNo As String
        Dim vUpdateSql As String
        Dim vOrderNoSql As String

        ' The item-name filter is appended after the subquery, so only lines still carrying the
        ' old name change; other lines of the same orders are left alone.
        vUpdateSql = "update po_i set itemname = " & QuotStr(msChgItemName, False) & " , itemcode = " & " " & QuotStr(msChgItemCode, False)
        vUpdateSql = vUpdateSql & " where orderno in "
        vUpdateSql = vUpdateSql & " ( select distinct orderno from po_h where invCustName = " & QuotStr(msUpdOrderNo, False) & "  ) "
        vUpdateSql = vUpdateSql & "  and itemname = " & QuotStr(msOItemName, False)
        WriteLog(vUpdateSql)
        ' The update runs before the order numbers are read and the files generated, so each
        ' generated file already carries the new name and code.
        goFC.Execute(vUpdateSql, 0)
        ' Uses the same invCustName filter as the update's subquery, so the loop visits the same
        ' orders, including any that had no matching line.
        vOrderNoSql = "select distinct orderno from po_h where invCustName = " & QuotStr(msUpdOrderNo, False)
        rsA = goFC.Execute(vOrderNoSql, 0)

        While rsA.EOF = False
            vOrderNo = rsA("OrderNo") & ""
            ' Each order number gets its own file in the folder named in textSendDir.
            GenPOFile(textSendDir.Text, vOrderNo)
            rsA.MoveNext()
        End While


        ' With auto-send on, the folder is listed into fgFile again so the grid shows the newly
        ' written files before SendOrderProc runs.
        If chkAutoSendPO.Checked = True Then
            ListDirPOfiles(textSendDir.Text, fgFile)
            SendOrderProc()
        End If
        mbUpdateS2 = False
        msUpdOrderNo = ""
        msOItemName = ""
        msChgItemName = ""
        msChgItemCode = ""
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fmAP601_UpdateS2SubOrderNo")
        ' Resume Next continues at the statement after the failing one, so a failed update still
        ' leads on to file generation and to the field reset.
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets up three grids: fgFile with a file-name column and a status column, fgList with
    ''' captions for the header query kept in mvQuerySQL, and fgItem with 29 columns for order
    ''' lines.
    ''' </summary>
    Private Sub InitGrid()

        On Error GoTo ErrHandler

        Dim vtemp1 As String = ""
        Dim vHeader As String
        Dim colindex As Integer
        With fgFile
            .Cols = 2

            .ColWidth(0) = 300
            .ColWidth(1) = 100

            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
            .Rows = 1
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone

        End With

        GridFunc.FGSetHeader(fgFile, _T("訂單檔名|作業狀態", ""))

        ' Base SELECT with no WHERE; ExecQuery appends the filter and ORDER BY. Its 36 columns
        ' must stay in the order of the captions below and of the FGLIST_ indexes, since grid
        ' columns are matched by position.
        mvQuerySQL = "Select RNo , SourceID , OrderType ,  OrderNo , OrderDate ,"
        mvQuerySQL = mvQuerySQL & " ShipDate , ShipTime  ,"
        mvQuerySQL = mvQuerySQL & " CustName , VIPNo , Addr ,"
        mvQuerySQL = mvQuerySQL & " TEL1 , TEL2 , INVCustName , INVType , PayType  , "
        mvQuerySQL = mvQuerySQL & " AreaCode , UBNo ,  ShipCustName , ShipAddr , ShipTerm , "
        mvQuerySQL = mvQuerySQL & " ShipTEL1 ,ShipTEL2 , Discount ,"
        mvQuerySQL = mvQuerySQL & " MiscAmt , PayedAmt , Amt  , INVMark , ClearMark , Status ,"
        mvQuerySQL = mvQuerySQL & " Remark , POSID , UserID , UpdUserID ,"
        mvQuerySQL = mvQuerySQL & "StoreID , FileDate , UpdDate  From PO_H"

        ' One caption per selected column, 36 in all, passed through _T before use.
        vtemp1 = "記錄序號|來源別|類型|訂單編號|訂貨日期|交貨日期|"
        vtemp1 = vtemp1 & "交貨時間|客戶名稱|會員編號|地址|聯絡電話1|聯絡電話2|"
        vtemp1 = vtemp1 & "發票抬頭|發票類型|付款別|區別|客戶統編|收貨人名稱|"
        vtemp1 = vtemp1 & "收貨地址|交貨方式|收貨人電話1|收貨人電話2|折扣|其它金額|"
        vtemp1 = vtemp1 & "訂金|總金額|發票號碼|已付清|狀態|備註|電腦名稱|"
        vtemp1 = vtemp1 & "建檔人員|資料更新人員|店代號|建檔日期|更新日期"
        vtemp1 = _T(vtemp1, "")
        GridFunc.FGSetHeader(fgList, vtemp1)


        With fgList
            .ColHidden(FGLIST_RNo) = True
            .ColHidden(FGLIST_SourceID) = True

            .ColHidden(FGLIST_AreaCode) = True
            .ColHidden(FGLIST_UBNo) = True
            .ColHidden(FGLIST_INVCustName) = True
            .ColHidden(FGLIST_INVType) = True

            .ColHidden(FGLIST_INVMark) = True

            .ColHidden(FGLIST_POSID) = True
            .ColHidden(FGLIST_UserID) = True
            .ColHidden(FGLIST_StoreID) = True


            ' The first six columns stay in view when scrolling sideways; RNo and SourceID are
            ' hidden, so the visible frozen ones are type, order number, order date and ship date.
            .FrozenCols = 6
            .Rows = 1
            .AutoSize(0, fgList.Cols - 1)
        End With


        With fgItem
            ' One column per field selected in DataDispItem; the empty caption between price type
            ' and quantity belongs to PriceCap.
            .Cols = 29
            vHeader = ""

            vHeader = "記錄序號|來源別|訂單類型|訂單號碼|訂貨日期|區域別|"
            vHeader = vHeader & "送貨日期|送貨時間|付款方式|排序號|類別代號|"
            vHeader = vHeader & "類別名稱|產品名稱|單價|價別||數量|"
            vHeader = vHeader & "金額|部門|產品別|產品代碼|刪除記號|備註說明|"
            vHeader = vHeader & "POS識別碼|建檔人員代號|更新人員代號|店代號|"
            vHeader = vHeader & "建檔日期|更新日期"
            GridFunc.FGSetHeader(fgItem, _T(vHeader, ""))

            .ColHidden(FGITEM_RNo) = True
            .ColHidden(FGITEM_SourceID) = True
            .ColHidden(FGITEM_OrderType) = True
            .ColHidden(FGITEM_OrderNo) = True
            .ColHidden(FGITEM_OrderDate) = True
            .ColHidden(FGITEM_AreaCode) = True
            .ColHidden(FGITEM_PriceType) = True
            .ColHidden(FGITEM_ShipDate) = True
            .ColHidden(FGITEM_ShipTime) = True
            .ColHidden(FGITEM_DelMark) = True
            .ColHidden(FGITEM_POSID) = True
            .ColHidden(FGITEM_UserID) = True
            .ColHidden(FGITEM_UpdUserID) = True
            .ColHidden(FGITEM_FileDate) = True
            .ColHidden(FGITEM_UpdDate) = True
            .ColHidden(FGITEM_StoreID) = True
            .ColHidden(FGITEM_TypeNo) = True

            .ColHidden(FGITEM_PayType) = True


            ' Every column is made left-aligned first and price, quantity and amount are switched
            ' to right-aligned after; swapping these steps would undo the right alignment.
            For colindex = 0 To .Cols - 1
                .ColAlignment(colindex) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(colindex) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            Next

            .ColAlignment(FGITEM_Price) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_Qty) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(FGITEM_Amt) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            ' Both branches use 13 fixed columns; the STL setup differs only in turning column
            ' sorting off.
            If gvCustApp = "STL" Then
                .FixedCols = 13
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None

            Else
                .FixedCols = 13
            End If
            .Rows = 1
        End With

        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("InitGrid")
        Resume Next
    End Sub

    ''' <summary>
    ''' Asks the query dialog for a WHERE clause, loads matching order headers into fgList, colours
    ''' each row and shows the first one. Returns False when the dialog reports failure or nothing
    ''' matches, True otherwise.
    ''' </summary>
    Private Function ExecQuery()
        On Error GoTo ErrHandler

        Dim vOrderType As String
        Dim rowindex
        Dim vStatus As String

        lblMsg.Text = ""

        ExecQuery = False

        'Set Query Condition
        Dim vWhere As String = ""
        Dim vWhichCase As Integer = 0

        ' A False result from the query dialog ends here, before the grid is reloaded.
        If fmQuery.SetQuery("PO_H", vWhere, vWhichCase) = False Then
            Exit Function
        End If


        vSQL = mvQuerySQL

        vSQL = vSQL & vWhere
        ' Latest ship date first; within one date, ship time and then order number ascend.
        vSQL = vSQL & " Order By ShipDate Desc , ShipTime , orderNo  "

        GridFunc.FGLoad(fgList, vSQL)

        fgList.AutoSize(0, fgList.Cols - 1)


        ' Row 0 is the header, so a single row means nothing matched.
        If fgList.Rows <= 1 Then
            Exit Function
        End If
        For rowindex = 1 To fgList.Rows - 1

            vStatus = CStr(fgList(rowindex, FGLIST_Status))

            ' Rows of order type MD get their own colour.
            vOrderType = fgList(rowindex, FGLIST_OrderType)
            ' The checks form a cascade: status decides first and the MD colour applies only when
            ' no listed status matches, e.g. an MD row with status 已出貨 gets the shipped colour.
            ' "已出貨*" is compared exactly, so it never falls into this first branch.
            If vStatus = "已取貨" Or vStatus = "已出貨" Then
                fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&HC0FFC0", System.Drawing.Color.White)
            Else
                If vStatus = "已出貨*" Then
                    fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&HC0C0FF", System.Drawing.Color.White)
                Else
                    If vStatus = "已作廢" Then
                        fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&HFFFFC0", System.Drawing.Color.White)
                        ' For the STL setup a voided row is coloured again at once, so this second
                        ' colour is the one shown.
                        If gvCustApp = "STL" Then
                            fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&HC0C0C0", System.Drawing.Color.White)
                        End If
                    Else
                        If vOrderType = "MD" Then
                            fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&H80FF", System.Drawing.Color.White)
                        Else
                            fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, rowindex, 0, rowindex, fgList.Cols - 1) = TranslateColor("&HFFFFFF", System.Drawing.Color.White)
                        End If
                    End If
                End If
            End If
        Next rowindex

        ' Always true at this point, since an empty result exits above; row 1 is selected first
        ' because DataDisp reads fgList.Row.
        If fgList.Rows > 1 Then
            fgList.Row = 1
            SetBrowseMode()
            DataDisp()

        End If

        ExecQuery = True
        Exit Function
ErrHandler:
        ErrorProc("ExecQuery")

        Resume Next
    End Function

    ''' <summary>
    ''' Copies one fgList row into the edit fields and loads its order lines. pvRow 0 means the
    ''' grid's current row; any other value picks that row directly.
    ''' </summary>
    Public Sub DataDisp(Optional ByVal pvRow As Integer = 0)
        On Error GoTo ErrHandler

        Dim rsA As FitsRS
        Dim vAddr As String
        Dim vInStr As String
        Dim vRow

        lblMsg.Text = ""

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If fgList.Rows > 1 Then

            If pvRow = 0 Then
                vRow = fgList.Row
            Else
                vRow = pvRow
            End If

            txtRNo.Text = fgList(vRow, FGLIST_RNo)
            txtSourceID.Text = fgList(vRow, FGLIST_SourceID)
            txtOrderType.Text = fgList(vRow, FGLIST_OrderType)
            txtOrderNo.Text = fgList(vRow, FGLIST_OrderNo)


            txtOrderDate.Text = fgList(vRow, FGLIST_OrderDate)

            txtAreaCode.Text = fgList(vRow, FGLIST_AreaCode)
            txtCustName.Text = fgList(vRow, FGLIST_CustName)
            txtVIPNo.Text = fgList(vRow, FGLIST_VIPNo)

            vAddr = fgList(vRow, FGLIST_Addr)


            ' Addresses are stored as zip, hyphen, rest; only the first hyphen splits, e.g. "104-A
            ' 1-2" gives zip "104" and address "A 1-2".
            If InStr(vAddr, "-") > 0 Then

                txtZIP.Text = LeftFS(vAddr, InStr(vAddr, "-") - 1)
                txtAddr.Text = Mid(vAddr, InStr(vAddr, "-") + 1)

                ' The zip table can return several city/area rows. The row whose City & Area
                ' equals the text before the first space is shown and that prefix is cut off
                ' (leaving "Road 5"). If none matches, city and area stay empty and the address
                ' is kept whole.
                txtAddr1.Text = "" : txtAddr2.Text = ""
                ' The lookup needs the zip option on and a space in the remaining address, since
                ' the city/area prefix is the text before the first space.
                If mbUseZIP = True And InStr(txtAddr.Text, " ") > 0 Then

                    ' vSQL is the form-level field also used by ExecQuery and DataDispItem; it is
                    ' overwritten here and rebuilt by DataDispItem later in this call.
                    vSQL = "select city , area from zip "
                    vSQL = vSQL & "where zip =  " & QuotStr(txtZIP.Text, False)

                    rsA = mCntZIP.Execute(vSQL, 0)
                    vInStr = LeftFS(txtAddr.Text, InStr(txtAddr.Text, " ") - 1)
                    While rsA.EOF = False
                        If vInStr = rsA("City") & rsA("Area") Then
                            txtAddr1.Text = rsA("City")
                            txtAddr2.Text = rsA("Area")
                            txtAddr.Text = Mid(txtAddr.Text, InStr(txtAddr.Text, " ") + 1)
                            Exit While
                        End If
                        rsA.MoveNext()
                    End While
                End If
            Else
                ' With no "-" the whole value is taken as the address and the zip fields are
                ' cleared.
                txtAddr.Text = vAddr
                txtZIP.Text = ""
                txtAddr1.Text = ""
                txtAddr2.Text = ""
            End If

            txtTEL1.Text = fgList(vRow, FGLIST_TEL1)
            txtTEL2.Text = fgList(vRow, FGLIST_TEL2)

            txtUBNo.Text = fgList(vRow, FGLIST_UBNo)

            txtINVCustName.Text = fgList(vRow, FGLIST_INVCustName)
            txtINVType.Text = fgList(vRow, FGLIST_INVType)
            txtPayType.Text = fgList(vRow, FGLIST_PayType)

            txtShipDate.Text = fgList(vRow, FGLIST_ShipDate)
            txtShipTime.Text = fgList(vRow, FGLIST_ShipTime)

            txtStatus.Text = fgList(vRow, FGLIST_Status)
            ' Tag keeps the status as loaded, so it still holds that value if the text box is
            ' later edited.
            txtStatus.Tag = txtStatus.Text

            txtShipCustName.Text = fgList(vRow, FGLIST_ShipCustName)


            vAddr = fgList(vRow, FGLIST_ShipAddr)


            ' Same split and zip lookup as for the customer address, applied to the shipping
            ' fields.
            If InStr(vAddr, "-") > 0 Then

                txtShipZIP.Text = LeftFS(vAddr, InStr(vAddr, "-") - 1)
                txtShipAddr.Text = Mid(vAddr, InStr(vAddr, "-") + 1)
                txtShipAddr1.Text = "" : txtShipAddr2.Text = ""
                If mbUseZIP = True And InStr(txtShipAddr.Text, " ") > 0 Then

                    vSQL = "select city , area from zip "
                    vSQL = vSQL & "where zip =  " & QuotStr(txtShipZIP.Text, False)

                    rsA = mCntZIP.Execute(vSQL, 0)
                    vInStr = LeftFS(txtShipAddr.Text, InStr(txtShipAddr.Text, " ") - 1)
                    While rsA.EOF = False
                        If vInStr = rsA("City") & rsA("Area") Then
                            txtShipAddr1.Text = rsA("City")
                            txtShipAddr2.Text = rsA("Area")
                            txtShipAddr.Text = Mid(txtShipAddr.Text, InStr(txtShipAddr.Text, " ") + 1)
                            Exit While
                        End If
                        rsA.MoveNext()
                    End While
                End If

            Else
                txtShipAddr.Text = vAddr
                txtShipZIP.Text = ""
                txtShipAddr1.Text = ""
                txtShipAddr2.Text = ""
            End If

            txtShipTerm.Text = fgList(vRow, FGLIST_ShipTerm)
            txtShipTEL1.Text = fgList(vRow, FGLIST_ShipTEL1)
            txtShipTEL2.Text = fgList(vRow, FGLIST_ShipTEL2)

            txtMiscAmt.Text = fgList(vRow, FGLIST_MiscAmt)
            txtAmt.Text = fgList(vRow, FGLIST_Amt)

            txtRemark.Text = fgList(vRow, FGLIST_Remark)


            txtINVMark.Text = fgList(vRow, FGLIST_INVMark)
            txtUserID.Text = fgList(vRow, FGLIST_UserID)
            txtUpdUserID.Text = fgList(vRow, FGLIST_UpdUserID)
            txtFileDate.Text = fgList(vRow, FGLIST_FileDate)

            txtPayedAmt.Text = fgList(vRow, FGLIST_PayedAmt)
            ' UCase makes "y" and "Y" both count as cleared; any other value, empty included,
            ' unchecks the box.
            If UCase(fgList(vRow, FGLIST_ClearMark)) = "Y" Then
                chkClearMark.Checked = True
                chkClearMark.BackColor = System.Drawing.Color.LightSkyBlue

            Else
                chkClearMark.Checked = False
                chkClearMark.BackColor = System.Drawing.Color.LightYellow

            End If
            txtStoreID.Text = fgList(vRow, FGLIST_StoreID)

            ' These lookups read the text boxes filled above, so they must stay after them.
            txtInvTypeDscp.Text = goFC.CodeDscp("InvType", txtINVType.Text)
            txtOrderTypeDscp.Text = goFC.CodeDscp("OrderType", txtOrderType.Text)


            ' DataDispItem filters on txtOrderNo, which must already hold this row's order number.
            DataDispItem()

            ' Row 0 is the header, so the total is Rows minus 1, e.g. row 3 of an 11-row grid
            ' shows 3/10.
            lblMsg.Text = _T("第", "") & vRow & "/" & fgList.Rows - 1 & _T("筆資料", "")

        End If

        ' Reached on both paths, since the handler resumes forward after an error, so the cursor
        ' is put back either way.
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

ErrHandler:
        ErrorProc("DataDisp")
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the lines of the order in txtOrderNo into fgItem, ordered by RNo. The 29 selected
    ''' columns line up by position with the captions and FGITEM_ indexes set in InitGrid.
    ''' </summary>
    Private Sub DataDispItem()
        On Error GoTo ErrHandler

        vSQL = "Select RNo , SourceID , OrderType , OrderNo ,"
        vSQL = vSQL & "OrderDate , AreaCode , ShipDate , ShipTime , "
        vSQL = vSQL & "PayType , ListNo , TypeNo , TypeName , ItemName ,"
        vSQL = vSQL & "Price , PriceType , PriceCap , Qty , Amt , KPType ,"
        vSQL = vSQL & "ItemType , ItemCode , DelMark , Remark , POSID ,"
        vSQL = vSQL & "UserID , UpdUserID , StoreID , FileDate , UpdDate  From PO_I"
        vSQL = vSQL & " Where OrderNo = " & QuotStr(txtOrderNo.Text, False)


        vSQL = vSQL & " Order by Rno  "


        GridFunc.FGLoad(fgItem, vSQL)
        fgItem.AutoSize(0, fgItem.Cols - 1)

        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("DataDispItem")

        Resume Next
    End Sub

    ''' <summary>
    ''' Puts the form into read-only browsing: locks the pag1 controls, records BROWSEMODE in
    ''' mvFormMode, enables the add, query, update, delete, print, browse and navigation buttons,
    ''' disables only Exec and Cancel, turns editing off, and moves to the second tab with focus on
    ''' fgList.
    ''' </summary>
    Public Sub SetBrowseMode()
        On Error GoTo ErrHandler
        LockForm(pag1)
        mvFormMode = "BROWSEMODE"
        lblMsg.Text = ""
        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = True
        cmdDelete.Enabled = True
        cmdPrint.Enabled = True
        cmdBrowse.Enabled = True
        cmdFirst.Enabled = True
        cmdPrevious.Enabled = True
        cmdNext.Enabled = True
        cmdLast.Enabled = True
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        EnableEdit(False)
        TabPage.SelectedIndex = 1
        fgList.Focus()


        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("SetBrowseMode")
        Resume Next
    End Sub


End Class
