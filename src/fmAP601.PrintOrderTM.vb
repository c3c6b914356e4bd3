' Prints the current order on the receipt printer held by frmTM88, and handles the form's address,
' copy and code-picker events. When the device is "NIP", printing is handed to PrintOrder_NIP.
' Otherwise the store header comes from parameters, the order, customer and shipping details come
' from the form's text boxes, and the items come from fgItem as a four-column table. The ZIP, city
' and area double-click handlers use the shared vSQL string and mCntZIP to query the ZIP table,
' and let the user choose a value through frmCombo. They only act when mvFormMode is ADDNEWMODE or
' UPDATEMODE. The copy handler writes a new order header and its items in one goFC transaction,
' and rolls it back through its Exit_ block if any step fails.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after PrintDoc has run without error. If psType equals the translated
    ''' shipping-slip title, only that title is printed. Any other value, including the default
    ''' empty string, prints the customer-order title with psType on a line below it.
    ''' </summary>
    Private Function PrintOrder_TM(Optional ByVal psType As String = "") As Boolean
        On Error GoTo Err_
        PrintOrder_TM = False
        ' For the NIP device, the whole result comes from PrintOrder_NIP and none of the layout
        ' below runs.
        If frmTM88.vsp.Device = "NIP" Then
            PrintOrder_TM = PrintOrder_NIP(psType)
            Exit Function
        End If
        Dim lsInvHead2, lsInvHead3 As String
        Dim lsHead2 As String = ""
        Dim lsHead3 As String = ""
        ' If a parameter lookup fails, its header line is blank. Head 2 then falls back to the
        ' store ID, but head 3 stays blank and its phone line is skipped.
        If GetParamValue("InvHead2", lsHead2, Nothing) = False Then lsHead2 = ""
        If GetParamValue("InvHead3", lsHead3, Nothing) = False Then lsHead3 = ""
        If lsHead2 = "" Then lsHead2 = txtStoreID.Text
        Dim lsRemark, lsM As String
        Dim liRow As Integer
        Dim lsStoreRemark As String = ""
        ' lsM is reused as scratch text throughout. The BHQ0601Remark parameter wins over the
        ' fixed text used for customer app "SP". With neither, no store remark is printed after
        ' the table.
        If GetParamValue("BHQ0601Remark", lsM, Nothing) = False Then lsM = ""
        If lsM <> "" Then
            lsStoreRemark = lsM
        ElseIf gvCustApp = "SP" Then
            lsStoreRemark = _T("五天內不得更改訂單(喜餅類7天)", "")
        End If

        Dim lsTableFmt, lsTable, lsTitles As String
        lsTableFmt = ""
        lsTable = ""
        With frmTM88.vsp
            '----1 - Vsprinter: Start -------
            .TableSep = "#;"
            .Orientation = VSPrinter8Lib.OrientationSettings.orPortrait
            ' StartDoc has to come before any Paragraph output. EndDoc and then PrintDoc close and
            ' send the document at the end.
            .StartDoc()

            '---2 - Printing content

            .TextAlign = 6
            .FontSize = 14
            .FontBold = True
            .Paragraph = "      " & gCustName ' 抬頭名稱
            ' The font is dropped to 12 in both branches before the next line. That line is the
            ' title alone for a shipping slip, or psType for an order.
            If psType = _T("出貨單", "") Then
                lsM = _T("出貨單", "")
                .Paragraph = lsM
                .FontBold = False
                .TextAlign = 6
                .FontSize = 12
            Else
                lsM = _T("客戶訂單", "")
                .Paragraph = "      " & lsM
                .FontBold = False
                .TextAlign = 6
                .FontSize = 12
                .Paragraph = psType
            End If
            .FontBold = True
            .MarginLeft = 300
            .LineSpacing = 110
            .SpaceBefore = 60
            .FontSize = 11   '//按內容調整 12 太大塞不下, 10 適中, 但 10 很小
            .FontBold = False
            .TextAlign = 6
            If lsHead2 <> "" Then .Paragraph = lsHead2
            If lsHead3 <> "" Then
                lsM = _T("電話:", "") & lsHead3
                .Paragraph = lsM
            End If
            ' Adds vertical gaps between the header, order, customer, shipping and amount blocks.
            .CurrentY = .CurrentY + 200
            lsM = _T("訂單編號:", "") & txtOrderNo.Text
            .Paragraph = lsM
            lsM = _T("訂貨日期:", "") & txtOrderDate.Text
            .Paragraph = lsM
            lsM = _T("交貨日期:", "") & txtShipDate.Text
            .Paragraph = lsM
            lsM = "交貨時間:" & txtShipTime.Text
            .Paragraph = lsM
            lsM = _T("取貨方式:", "") & txtShipTerm.Text
            .Paragraph = lsM
            .CurrentY = .CurrentY + 150

            lsM = _T("客戶姓名:", "") & txtCustName.Text
            .Paragraph = lsM
            lsM = _T("聯絡電話:", "") & txtTEL1.Text
            .Paragraph = lsM
            lsM = _T("手機:", "") & txtTEL2.Text
            .Paragraph = lsM
            lsM = _T("統編:", "") & txtUBNo.Text
            .Paragraph = lsM
            .CurrentY = .CurrentY + 150

            ' Each shipping line is printed only when its field is filled in.
            If txtShipCustName.Text <> "" Then
                lsM = _T("收貨人:", "") & txtShipCustName.Text ' 運送
                .Paragraph = lsM
            End If
            If txtShipAddr.Text <> "" Then
                lsM = _T("地址:", "") & txtShipAddr.Text
                .Paragraph = lsM
            End If
            If txtShipTEL1.Text <> "" Then
                lsM = _T("電話:", "") & txtShipTEL1.Text
                ' The second shipping phone is added after a "/" only when the first one exists. A
                ' second phone on its own is not printed.
                If txtShipTEL2.Text <> "" Then
                    lsM = lsM & "/" & txtShipTEL2.Text
                End If
                .Paragraph = lsM
            End If
            If txtPayType.Text <> "" Then
                lsM = _T("付款別: ", "") & "" & txtPayType.Text
                .Paragraph = lsM
            End If
            If txtINVType.Text <> "" Then
                lsM = _T("發票別:", "") & txtINVType.Text
                .Paragraph = lsM
            End If
            .CurrentY = .CurrentY + 150

            ' The deposit and the amount are formatted with gAmtFmt.
            lsM = _T("訂金:", "") & FormatFS(txtPayedAmt.Text, gAmtFmt)
            .Paragraph = lsM

            lsM = _T("金額:", "") & FormatFS(txtAmt.Text, gAmtFmt)
            .Paragraph = lsM

            ' The balance is the amount minus the deposit, shown through CStr without gAmtFmt. For
            ' example, an amount of 1200 with 500 paid prints 700.
            lsM = _T("餘額:", "") & CStr(ValFS(txtAmt.Text) - ValFS(txtPayedAmt.Text))
            .Paragraph = lsM

            lsM = _T("備註:", "") & txtRemark.Text
            .Paragraph = lsM
            '----   Body Items
            .MarginLeft = 300
            .FontSize = 10
            .TableBorder = VSPrinter8Lib.TableBorderSettings.tbAll '//tbNone 不翻新, tbAll 只留最後,中間會斷掉 ,tbBoxRows 不行, tbBoxColumns不行  
            ' Four columns with widths in twips, aligned left, right, centre and left. The header
            ' lsTitles and every row must have exactly four cells, split by "#" and ended by ";",
            ' matching TableSep.
            lsTableFmt = "<1500#>700#^650#<800;"
            lsTitles = _T("品名#單價#數量#備註;", "")
            .CurrentY += 200
            lsM = ""
            .TextAlign = 6
            ' Title:1 - 2
            .TableSep = "#;"
            ' The titles go in as body text shaded yellow, with False as the last argument. Each
            ' item row below calls AddTable with True in that position.
            .AddTable(lsTableFmt, "", lsTitles, "", Color.Yellow, False)


            ' Starts at 1, so fgItem row 0 is never printed.
            For liRow = 1 To fgItem.Rows - 1
                Dim lsItem, lsMDLot As Object
                Dim lsItemName, lsRemark1, lsMMAId As String
                Dim lsMDItem As String
                Dim lsMDLot2 As String
                Dim i As Integer
                Dim lsParts() As String
                lsMDItem = ""
                lsItem = fgItem.Item(liRow, FGITEM_ItemName)
                lsMDLot = fgItem.Item(liRow, FGITEM_Remark)
                lsRemark1 = fgItem.Item(liRow, FGITEM_PriceCap) '//顯示備註1 (爆底)
                lsMMAId = fgItem.Item(liRow, FGITEM_ItemType)
                ' With chkNoPrintS2Item checked, rows whose item type is S2 or SX are left out.
                If chkNoPrintS2Item.Checked = True Then
                    Select Case lsMMAId
                        Case "S2"
                            Continue For
                        Case "SX"
                            Continue For
                    End Select
                End If
                ' The name is joined to the PriceCap column text with "-". For example, "Cake"
                ' with "X" gives "Cake-X", and an empty remark leaves just "Cake".
                If lsRemark1 <> "" Then
                    lsItemName = lsItem & "-" & lsRemark1
                Else
                    lsItemName = lsItem
                End If
                ' The unsplit remark is kept here for the fourth table cell.
                lsMDLot2 = lsMDLot
                If lsMDLot <> "" Then
                    ' Splits the remark on "/". Pieces that start with a letter, in either case
                    ' because of UCase, build lsMDItem, and the others build lsMDLot. Empty pieces
                    ' are dropped. For example, "a1/23/B4" gives lsMDItem "a1/B4" and lsMDLot
                    ' "23".
                    lsParts = Split(CStr(lsMDLot), "/")
                    lsMDLot = ""
                    For i = LBound(lsParts) To UBound(lsParts)
                        lsM = lsParts(i)
                        If lsM = "" Then Continue For
                        ' lsMMAId is reused here, which is safe because the S2/SX check above has
                        ' already used it.
                        lsMMAId = UCase(Mid(lsM, 1, 1))
                        If lsMMAId >= "A" And lsMMAId <= "Z" Then
                            lsMDItem = lsMDItem & "/" & lsM
                        Else
                            lsMDLot = lsMDLot & "/" & lsM
                        End If
                    Next
                    If lsMDLot <> "" Then
                        ' Each piece was added with a leading "/", so Mid from 2 removes the first
                        ' one.
                        lsMDLot = Mid(lsMDLot, 2)
                    End If
                    If lsMDItem <> "" Then
                        lsMDItem = Mid(lsMDItem, 2)
                    End If
                End If
                '
                lsTable = ""
                ' Builds exactly four cells to match lsTableFmt. A "#" or ";" inside the item name
                ' or remark would be read as a separator and shift the cells.
                lsTable = lsTable & lsItemName & "#"
                lsTable = lsTable & fgItem.Item(liRow, FGITEM_Price) & "#"
                lsTable = lsTable & fgItem.Item(liRow, FGITEM_Qty) & "#"
                lsTable = lsTable & lsMDLot2 & ";"
                .AddTable(lsTableFmt, "", _
                        lsTable, "", "", True)
            Next

            ' The store remark is printed in brackets after the table.
            If lsStoreRemark <> "" Then
                .FontSize = 12
                .Paragraph = "[" & lsStoreRemark & "]"
            End If
            ' The receiver-signature line is printed only when chkPrintSign is unchecked.
            If chkPrintSign.Checked = False Then
                .CurrentY = .CurrentY + 200
                .FontSize = 12
                .Paragraph = " " & _T("收貨人簽名:", "")
            End If
            '---3 - End of Doc
            .EndDoc()

            '---4 - Print
            .PrintDoc()
        End With
        ' This is reached only if every printer call above succeeded.
        PrintOrder_TM = True
Exit Function
' Any error is logged through ErrorProc with this tag. The function then returns the False set at
' the start.
Err_:
        ErrorProc("fmAP601_PrintOrder_TM")
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Sends a fixed order number, with two empty arguments, straight to frmTM88.Print_PO.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTest.Click
        Dim lsOrderNo As String = "xxxxxx"
        frmTM88.Print_PO(lsOrderNo, "", "")
    End Sub

    ''' <summary>
    ''' The user picks a ZIP code, and the shipping city, area and ZIP boxes are filled from the ZIP
    ''' table.
    ''' </summary>
    Private Sub txtShipZIP_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipZIP.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsZIP, lsCity, lsArea As String
        Dim lnRowsAffected As Integer
        ' The double negative means the handler acts only in ADDNEWMODE or UPDATEMODE.
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            ' The list pairs each ZIP code with city and area joined, so the user can see the
            ' place. PickRST returns the chosen ZIP code in lsZIP, and a cancel exits with the
            ' boxes unchanged.
            vSQL = "Select  zip , city + area from ZIP order by ZIP "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsZIP = "" : lsCity = "" : lsArea = ""
            If frmCombo.PickRST(lr, lsZIP, "", "", "") = False Then Exit Sub
            ' A second query finds the city and area for the chosen ZIP code. If no row matches,
            ' both are set to blank.
            vSQL = "select city , area from zip "
            vSQL = vSQL & " where zip =  " & QuotStr(lsZIP, False)
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            If lr.EOF Then
                lsCity = "" : lsArea = ""
            Else
                lsCity = lr("City") & "" : lsArea = lr("Area") & ""
            End If
            txtShipAddr1.Text = lsCity ' 縣市
            txtShipAddr2.Text = lsArea ' 鄉鎮
            txtShipZIP.Text = lsZIP
        End If
Exit Sub
Err_:
        ErrorProc("fmAP601_txtZIP_DblClick")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Picking a shipping city clears the area, since the old area may not be in the new city. The
    ''' ZIP box is left as it was.
    ''' </summary>
    Private Sub txtShipAddr1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr1.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsCity, lsArea As String
        Dim lnRowsAffected As Integer
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            vSQL = "Select distinct city from ZIP order by city "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsCity = ""
            If frmCombo.PickRST(lr, lsCity, "縣市", "", "") = False Then Exit Sub
            txtShipAddr1.Text = lsCity ' 縣市
            txtShipAddr2.Text = "" '//清除 鄉鎮
        End If
Exit Sub
Err_:
        ErrorProc("fmAP601_txtShipAddr1_DblClick")
        Exit Sub
        Resume Next
    End Sub

    Private Sub txtShipAddr1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr1.TextChanged
    End Sub

    Private Sub txtShipAddr2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr2.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsCity, lsArea, lsZIP As String
        Dim lnRowsAffected As Integer
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            ' An area list needs a city, so nothing happens until txtShipAddr1 is filled.
            If txtShipAddr1.Text = "" Then Exit Sub
            vSQL = "Select distinct area from ZIP"
            vSQL = vSQL & " where city = " & QuotStr(txtShipAddr1.Text, False)
            vSQL = vSQL & " order by area "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsArea = ""
            If frmCombo.PickRST(lr, lsArea, _T("鄉鎮區域", ""), "", "") = False Then Exit Sub
            txtShipAddr2.Text = lsArea ' 縣市 區域改變
            ' The ZIP code is looked up from the city and the chosen area, and is set to blank
            ' when no row matches.
            vSQL = "Select zip from zip "
            vSQL = vSQL & " where city = " & QuotStr(txtShipAddr1.Text, False)
            vSQL = vSQL & " and area =  " & QuotStr(lsArea, False)
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            If lr.EOF Then
                lsZIP = ""
            Else
                lsZIP = lr("Zip") & ""
            End If
            txtShipZIP.Text = lsZIP
        End If
Exit Sub
Err_:
        ErrorProc("txtShipAddr2_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    Private Sub txtShipAddr2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr2.TextChanged
    End Sub

    ''' <summary>
    ''' Works the same way as the shipping ZIP picker, but fills the customer address boxes
    ''' txtAddr1, txtAddr2 and txtZIP.
    ''' </summary>
    Private Sub txtZIP_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtZIP.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsZIP, lsCity, lsArea As String
        Dim lnRowsAffected As Integer
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            vSQL = "Select  zip , city + area from ZIP order by ZIP "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsZIP = "" : lsCity = "" : lsArea = ""
            If frmCombo.PickRST(lr, lsZIP, "", "", "") = False Then Exit Sub
            vSQL = "select city , area from zip "
            vSQL = vSQL & " where zip =  " & QuotStr(lsZIP, False)
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            If lr.EOF Then
                lsCity = "" : lsArea = ""
            Else
                lsCity = lr("City") & "" : lsArea = lr("Area") & ""
            End If
            txtAddr1.Text = lsCity
            txtAddr2.Text = lsArea
            txtZIP.Text = lsZIP
        End If
Exit Sub
Err_:
        ErrorProc("txtZIP_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    Private Sub txtZIP_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtZIP.TextChanged
    End Sub

    ''' <summary>
    ''' Picks the customer city and clears the customer area. txtZIP is left unchanged.
    ''' </summary>
    Private Sub txtAddr1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddr1.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsCity, lsArea As String
        Dim lnRowsAffected As Integer
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            vSQL = "Select distinct city from ZIP order by city "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsCity = ""
            If frmCombo.PickRST(lr, lsCity, _T("縣市", ""), "", "") = False Then Exit Sub
            txtAddr1.Text = lsCity ' 縣市
            txtAddr2.Text = "" '//清除 鄉鎮
        End If
Exit Sub
Err_:
        ErrorProc("txtAddr1_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Picks an area within the customer city, then fills txtZIP from the city and area pair. It is
    ''' blank when no row matches.
    ''' </summary>
    Private Sub txtAddr2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddr2.DoubleClick
        On Error GoTo Err_
        Dim lr As FitsRS
        Dim lsCity, lsArea, lsZIP As String
        Dim lnRowsAffected As Integer
        If Not (mvFormMode <> "ADDNEWMODE" And mvFormMode <> "UPDATEMODE") Then
            If txtAddr1.Text = "" Then Exit Sub
            vSQL = "Select distinct area from ZIP"
            vSQL = vSQL & " where city = " & QuotStr(txtAddr1.Text, False)
            vSQL = vSQL & " order by area "
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            lsArea = ""
            If frmCombo.PickRST(lr, lsArea, _T("鄉鎮區域", ""), "", "") = False Then Exit Sub
            txtAddr2.Text = lsArea ' 縣市區域改變
            lsZIP = ""
            vSQL = "Select zip from zip "
            vSQL = vSQL & " where city = " & QuotStr(txtAddr1.Text, False)
            vSQL = vSQL & " and area =  " & QuotStr(lsArea, False)
            lr = mCntZIP.Execute(vSQL, lnRowsAffected)
            If lr.EOF Then
                lsZIP = ""
            Else
                lsZIP = lr("Zip") & ""
            End If
            txtZIP.Text = lsZIP
        End If
Exit Sub
Err_:
        ErrorProc("txtAddr2_DoubleClick")
        Exit Sub
        Resume Next
    End Sub

    Private Sub txtAddr2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddr2.TextChanged
    End Sub

    Private Sub txtShipZIP_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipZIP.TextChanged
    End Sub

    ''' <summary>
    ''' Copies the selected order with a new ship date. Customer app "STL" only preloads a new
    ''' entry, while every other app saves a copy right away.
    ''' </summary>
    Private Sub cmdCopyPO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyPO.Click
        On Error GoTo Err_
        Dim lsMsg, lsOrderNo, lsInvNo, lsOPDate As String : lsMsg = ""
        Dim lsCustName, lsTEL1, lsTEL2, lsAddr, lsUbNo, lsPayType As String
        Dim lsShipDate, lsDateFm, lsDatePicked, lsNewOrderNo As String
        Dim lcPO_H As PO_H
        Dim lbTrans As Boolean = False
        '
        If mvFormMode <> "BROWSEMODE" Then
            lsMsg = "需先選擇訂單..."
            DisplblMsg(lblMsg, lsMsg, 0)
            GoTo Exit_
        End If
        If txtOrderNo.Text = "" Then
            lsMsg = "需先選擇訂單..."
            DisplblMsg(lblMsg, lsMsg, 0)
            GoTo Exit_
        End If

        ' The button is hidden so it cannot be clicked again while the copy runs. DoEvents
        ' repaints it, and Exit_ always shows it again.
        cmdCopyPO.Visible = False
        DoEvents()
        lsOrderNo = txtOrderNo.Text
        lsOPDate = gOPDate
        ' Cancelling the date picker ends the copy with nothing changed.
        If frmDate.PickDate("", "") = False Then GoTo Exit_   ' 光日期
        lsDatePicked = frmDate.DatePicked
        '
        lsCustName = "" : lsAddr = "" : lsTEL1 = "" : lsTEL2 = ""
        ' The four contact fields are read before SetADDNEWMODE and written back after it.
        ' Together with the picked ship date, they are what the new entry starts with. Nothing is
        ' saved in this branch.
        If gvCustApp = "STL" Then  ' 同一客戶
            lsCustName = txtCustName.Text
            lsAddr = txtAddr.Text
            lsTEL1 = txtTEL1.Text
            lsTEL2 = txtTEL2.Text
            SetADDNEWMODE()
            txtShipDate.Text = lsDatePicked
            txtCustName.Text = lsCustName
            txtAddr.Text = lsAddr
            txtTEL1.Text = lsTEL1
            txtTEL2.Text = lsTEL2
        Else
            ' A new order number is made from gOPDate. An empty result stops the copy before any
            ' write.
            lsNewOrderNo = GenOrderNo(lsOPDate)
            If lsNewOrderNo = "" Then GoTo Exit_
            txtOrderNo.Text = lsNewOrderNo
            txtShipDate.Text = lsDatePicked
            txtOrderDate.Text = lsOPDate
            ' RNo is cleared before MoveData copies the form into the header. AddNew supplies the
            ' new value, which is shown at the next step.
            txtRNo.Text = ""
            lcPO_H = New PO_H
            If MoveData(lcPO_H) = False Then GoTo Exit_
            ' The log records the old and new numbers and the item count, which is the fgItem rows
            ' minus row 0.
            lsMsg = "複製訂單:" & lsOrderNo & "=>" & lsNewOrderNo & ", 項數: " & fgItem.Rows - 1
            WriteLog(lsMsg)
            ' From here on, lbTrans being True makes Exit_ roll back. A failed AddNew or
            ' ExecAddItems therefore undoes the header write and shows a retry message.
            goFC.BeginTrans()
            lbTrans = True
            If lcPO_H.AddNew(goFC) = False Then
            Else
                txtRNo.Text = lcPO_H.RNo   '// AddNew 寫入 
                If ExecAddItems() = False Then
                    goFC.WriteAPLog(App.EXEName, "ExecAddNew", _T("訂單明細無法寫入", ""))
                Else
                    ' Only a full success commits and clears lbTrans. The mode is set to
                    ' ADDNEWMODE before RefreshFGListRow, and SetBrowseMode then runs.
                    goFC.CommitTrans()
                    lbTrans = False
                    mvFormMode = "ADDNEWMODE"
                    '
                    RefreshFGListRow()
                    '
                    SetBrowseMode()
                End If
            End If
        End If

Exit_:
        ' Switching to Resume Next here means errors during rollback or cleanup cannot jump back
        ' into Err_. The button is restored either way.
        On Error Resume Next
        If lbTrans Then
            goFC.RollbackTrans()
            lsMsg = "複製訂單:" & lsNewOrderNo & "錯誤, 請重試."
            WriteLog(lsMsg)
            frmMsg.ShowMsg(lsMsg, "", False)
        End If
        cmdCopyPO.Visible = True
        Exit Sub
' Errors go to Exit_ rather than exiting directly, so an open transaction is still rolled back.
Err_:
        ErrorProc("cmdCopyPO_Click")
        GoTo Exit_
        Resume Next
    End Sub

    Private Sub lblShipTerm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblShipTerm.Click
    End Sub

    Private Sub fgItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgItem.Click
    End Sub

    ''' <summary>
    ''' Opens fmMDOrder for the order number in the current fgList row. A row outside 1 to Rows - 1,
    ''' such as the header row, does nothing.
    ''' </summary>
    Private Sub cmdMDOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMDOrder.Click
        On Error GoTo Err_
        Dim lsItem As String
        Dim liRow As Integer = fgList.Row
        If liRow < 1 Or liRow > fgList.Rows - 1 Then
        Else
            lsItem = fgList.Item(liRow, FGLIST_OrderNo)
            fmMDOrder.ShowForm(lsItem)
        End If

Exit Sub
Err_:
        ErrorProc("cmdMDOrder_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdSetOldPrice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetOldPrice.Click
        On Error GoTo Err_
Exit Sub
Err_:
        ErrorProc("cmdSetOldPrice_Click")
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Shared by the code box and its description box. A read-only box means the form is not
    ''' editable, so no picker is shown.
    ''' </summary>
    Private Sub txtOrderType_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderType.DoubleClick, txtOrderTypeDscp.DoubleClick
        On Error Resume Next
        If txtOrderType.ReadOnly Then Exit Sub
        Dim lstr As String = ""
        Dim lsDscp As String = ""
        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'OrderType'"
        vSQL = vSQL & " Order by Code "
        If frmCombo.PickSQL(vSQL, lstr, lsDscp, "代碼", "訂單類型") = False Then Exit Sub
        txtOrderType.Text = lstr
        txtOrderTypeDscp.Text = lsDscp
        ' Order type "1" clears the invoice type and takes it out of the tab order. Any other type
        ' puts it back in. Both paths unlock pag1.
        If lstr = "1" Then
            txtINVType.Text = ""
            txtINVType.TabStop = False
            UnlockForm(pag1)
        Else
            txtINVType.TabStop = True
            UnlockForm(pag1)
        End If
Exit Sub
Err_:
        ErrorProc("txtOrderType_DoubleClick")
        Resume Next
    End Sub

    ''' <summary>
    ''' Picks an invoice type from the xxCode rows of type InvType and fills both the code box and
    ''' the description box. A cancel leaves both unchanged.
    ''' </summary>
    Private Sub txtINVType_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtINVType.DoubleClick, txtInvTypeDscp.DoubleClick
        On Error Resume Next
        If txtINVType.ReadOnly Then Exit Sub
        Dim lstr As String = ""
        Dim lsDscp As String = ""
        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'InvType'"
        vSQL = vSQL & " Order by Code "
        If frmCombo.PickSQL(vSQL, lstr, lsDscp, "代碼", "發票類型") = False Then Exit Sub
        txtINVType.Text = lstr
        txtInvTypeDscp.Text = lsDscp
Exit Sub
Err_:
        ErrorProc("txtINVType_DoubleClick")
        Resume Next
    End Sub

End Class
