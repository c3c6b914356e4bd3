' Handles the buttons and item grid of a form that creates and edits child orders of type "MD",
' with saved orders in fgList and item lines in fgItem. cmdAddnew and cmdUpdate fill the edit tab
' (index 2): cmdAddnew starts a blank order with shipping details copied from the parent fields,
' and cmdUpdate loads the selected order's PO_H and PO_I rows; both then call GetAvailQty. cmdExec
' checks the edit fields and quantities, builds a PO_H object and writes it through goFC, and also
' through mcntPO when mbStore is False, then runs ExecAUDitems and requeries. miRNO_POH is shared
' between them: zero means cmdExec inserts a new order, and non-zero is the record number it
' updates. Each database handler opens with ConnectServer and leaves through a CloseServer label
' that calls CloseServer.
Option Strict Off
Option Explicit On
Partial Public Class fmMDOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check failure jumps to CloseServer, which re-enables the form and restores the cursor.
    ''' The early checks come before Me.Enabled = False, so reaching CloseServer from them does no
    ''' harm.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        On Error GoTo ErrorHandler
        Dim dAmt, dsubAmt As Decimal
        Dim iQty As Integer
        Dim iMDQty As Integer
        Dim iReQty As Integer
        Dim iRecCnt As Integer
        Dim sTotQty As String
        Dim obData As PO_H
        Dim oRs As FitsRS
        Dim sPOHead As String
        Dim OrderNo As String
        Dim sMsg As String = ""
        ' A child order may not use the split-delivery ship term, whatever gvCustApp is.
        If txtShipTerm.Text = _T("分批交貨", "") Then
            sMsg = _T("子單的送貨方式不可以是分批交貨", "")
            frmMsg.ShowMsg(sMsg, "", False)
            GoTo CloseServer
        End If
        ' For IXLATO, ship term, ship date and recipient name are required. The two phones are
        ' concatenated, so one filled phone is enough. The home-delivery term also requires a ship
        ' time.
        Select Case gvCustApp
            Case "IXLATO"
                If txtShipTerm.Text = "" Then
                    vMsg = _T("需輸入交貨方式", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo CloseServer
                End If
                If txtShipDate.Text = "" Then
                    vMsg = _T("需輸入交貨日期", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo CloseServer
                End If
                If txtShipCustName.Text = "" Then
                    vMsg = _T("需輸入收貨人姓名", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo CloseServer
                End If
                If txtShipTEL1.Text & txtShipTEL2.Text = "" Then
                    vMsg = _T("需輸入收貨人手機或電話", "")
                    frmMsg.ShowMsg(vMsg, "", False)
                    GoTo CloseServer
                End If
                If txtShipTerm.Text = "宅配" Then
                    If txtShipTime.Text = "" Then
                        vMsg = "宅配訂單需輸入交貨時間"
                        frmMsg.ShowMsg(vMsg, "", False)
                        GoTo CloseServer
                    End If
                End If
        End Select
        ' Runs for every customer app, after the IXLATO field checks and before the form is
        ' disabled and the connection is opened.
        If Not fmAP601.Check_ShipDate(txtShipDate.Text) Then GoTo CloseServer
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        If Not ConnectServer() Then GoTo CloseServer

        ' The phone length limits of 15 are checked after connecting, so a failure here still goes
        ' through CloseServer to close the connection.
        If Len(txtShipTEL1.Text) > 15 Then
            sMsg = "欄位太長:電話1"
            frmMsg.ShowMsg(sMsg, "", False)
            GoTo CloseServer
        End If

        If Len(txtShipTEL2.Text) > 15 Then
            sMsg = "欄位太長:電話2"
            frmMsg.ShowMsg(sMsg, "", False)
            GoTo CloseServer
        End If
        Select gvCustApp
            Case "IXLATO"
                'remark長度先不檢查
            Case Else
                ' Outside IXLATO, the remark is limited to 40 characters.
                If Len(txtRemark2.Text) > 40 Then
                    sMsg = "欄位太長:備註"
                    frmMsg.ShowMsg(sMsg, "", False)
                    GoTo CloseServer
                End If
        End Select
        sTotQty = 0
        For i = 1 To fgItem.Rows - 1
            sTotQty = sTotQty + ValFS(fgItem.Item(i, FGITEM_Qty))
        Next i
        ' Sums the Amt column into dsubAmt. Each row's new Qty may not exceed AvailQty plus
        ' OriginQty, where OriginQty is what this order already held when it was loaded. For
        ' example, AvailQty 3 and OriginQty 2 allow up to 5; 6 is rejected with the item name in
        ' front of the message. The loop starts at row 1, skipping row 0.
        For i = 1 To fgItem.Rows - 1
            dAmt = ValFS(fgItem.Item(i, FGITEM_Amt))
            dsubAmt = dsubAmt + dAmt
            iMDQty = CInt(ValFS(fgItem.Item(i, FGITEM_Qty)))
            iReQty = CInt(ValFS(fgItem.Item(i, FGITEM_OriginQty)))
            iQty = CInt(ValFS(fgItem.Item(i, FGITEM_AvailQty)))
            sMsg = fgItem.Item(i, FGITEM_ItemName)
            If iMDQty > (iQty + iReQty) Then
                sMsg = sMsg & _T("已超過可訂數量!", "")
                frmMsg.ShowMsg(sMsg, "", False)
                GoTo CloseServer
            End If
        Next i
        ' PayedAmt is set equal to Amt, so the order is saved with its whole summed amount as
        ' paid. msOrderNo is stored in INVCustName.
        obData = New PO_H
        obData.Amt = dsubAmt
        obData.PayedAmt = dsubAmt
        obData.INVCustName = msOrderNo
        obData.OrderType = "MD"
        ' When editing, POS, store and order date come from the selected fgList row and UpdUserID
        ' is the current user. A new order takes them from the globals, with UpdUserID left empty,
        ' and gets a generated number.
        If miRNO_POH <> 0 Then
            obData.POSID = fgList.Item(fgList.Row, FGLIST_POSID)
            obData.StoreID = fgList.Item(fgList.Row, FGLIST_StoreID)
            obData.UpdUserID = gUserID
            obData.OrderDate = fgList.Item(fgList.Row, FGLIST_OrderDate)
        Else
            obData.POSID = gPOSID
            obData.StoreID = gStoreID
            obData.UpdUserID = ""
            obData.OrderDate = gOPDate
            OrderNo = ""
            ' Takes characters 1–4, 6–7 and 9–10 of txtOrderDate, so text in "yyyy/MM/dd" form
            ' becomes the prefix "yyyyMMdd".
            sPOHead = Mid(txtOrderDate.Text, 1, 4) & Mid(txtOrderDate.Text, 6, 2) & Mid(txtOrderDate.Text, 9, 2)
' Asks goFC for the next "BO" number under that prefix and puts msPOHead plus a dash in front when
' msPOHead is set. If PO_H on goFC already holds that number, it loops back for another.
FirstLoop:
            If Not goFC.GetNextXXNo("BO", sPOHead, iRecCnt, OrderNo) Then
                sMsg = _T("取號錯誤", "")
                frmSure.ShowMsg(sMsg, "", True)
                GoTo CloseServer
            End If
            If msPOHead <> "" Then OrderNo = msPOHead & "-" & OrderNo
            vSQL = "Select * from PO_H "
            vSQL = vSQL & " Where OrderNo = " & QuotStr(OrderNo, False)
            oRs = goFC.Execute(vSQL, 0)
            If oRs.EOF = False Then
                GoTo FirstLoop
            End If
            txtOrderNo2.Text = OrderNo
        End If
        ' MoveData copies the remaining form fields into obData. Its failure aborts before either
        ' store is written.
        If Not MoveData(obData) Then GoTo CloseServer
        ' The goFC record is identified by miRNO_POH, which cmdUpdate sets from goFC when mbStore
        ' is False.
        If miRNO_POH <> 0 Then
            obData.RNo = miRNO_POH
            If Not obData.Update(goFC) Then
                GoTo CloseServer
            End If
        Else
            If Not obData.AddNew(goFC) Then
                GoTo CloseServer
            End If
        End If

        ' When mbStore is False, the same header is also written to mcntPO. The RNo for that write
        ' comes from the selected fgList row, because miRNO_POH holds the goFC one.
        If mbStore = False Then

            If miRNO_POH <> 0 Then
                obData.RNo = CLng(ValFS(fgList.Item(fgList.Row, FGLIST_RNo)))
                If Not obData.Update(mcntPO) Then
                    GoTo CloseServer
                End If
            Else
                If Not obData.AddNew(mcntPO) Then
                    GoTo CloseServer
                End If
            End If
        End If
        ' Item lines are written only after both headers succeed. The list is then requeried and
        ' the edit tab hidden.
        If Not ExecAUDitems() Then GoTo CloseServer
        QueryPO()
        TabPage.SelectedIndex = 1
        TabPage.TabPages.Item(2).TabVisible = False
' Reached on success, on failed checks and after ErrorProc. On Error Resume Next lets the form be
' re-enabled even if closing the connection fails.
CloseServer:
        On Error Resume Next
        CloseServer()


        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("fmLPOrder_cmdExec_Click")
        GoTo CloseServer
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads the selected order into the edit tab. It requires a data row to be selected, and the
    ''' row's StoreID must equal gStoreID.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        On Error GoTo ErrorProc
        Dim dAmt As Decimal
        Dim iListNo As Integer
        Dim iQty As Integer
        Dim lRNo As Long

        Dim oRs As FitsRS
        Dim sMsg As String
        Dim sOrderNo As String
        Dim iRow As Integer
        Dim sStoreID As String
        Dim sAddr As String
        Dim sZipAddr As String
        iRow = fgList.Row
        If iRow < 1 Or iRow > fgList.Rows - 1 Then
            sMsg = _T("請選資料", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo CloseServer
        End If

        If Not ConnectServer() Then
            sMsg = _T("連線錯誤..", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo CloseServer
        End If

        sStoreID = fgList.Item(iRow, FGLIST_StoreID)
        If sStoreID <> gStoreID Then
            sMsg = _T("原店代號是:", "") & sStoreID & _T(", 目前店代號是:", "") & gStoreID & _T(". 不能編輯", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo CloseServer
        End If

        ' The header is read from mcntPO. Setting miRNO_POH here switches cmdExec into update
        ' mode.
        sOrderNo = fgList.Item(iRow, FGLIST_OrderNo)
        vSQL = "select * from po_h "
        vSQL = vSQL & " where orderno =  " & QuotStr(sOrderNo, False)
        oRs = mcntPO.Execute(vSQL, 0)
        If oRs.EOF Then
            sMsg = _T("沒找到PO_H..", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo CloseServer
        End If

        miRNO_POH = CLng(ValFS(oRs("RNo") & ""))
        txtOrderNo2.Text = oRs("OrderNo") & ""
        txtShipDate.Text = oRs("ShipDate") & ""
        txtShipTime.Text = oRs("ShipTime") & ""
        txtShipTerm.Text = oRs("ShipTerm") & ""
        txtShipCustName.Text = oRs("ShipCustName") & ""
        txtShipTEL1.Text = oRs("ShipTEL1") & ""
        txtShipTEL2.Text = oRs("ShipTEL2") & ""
        txtStatus2.Text = oRs("Status") & ""
        txtRemark2.Text = oRs("Remark") & ""
        ' ShipAddr is split at its first dash into ZIP and address; for example "100-Main Rd 5"
        ' gives ZIP "100" and address "Main Rd 5". Text without a dash goes whole into the
        ' address, and the ZIP, city and area fields are cleared.
        sAddr = oRs("ShipAddr") & ""
        If InStr(sAddr, "-") > 0 Then
            txtShipZIP.Text = LeftFS(sAddr, InStr(sAddr, "-") - 1)
            txtShipAddr.Text = Mid(sAddr, InStr(sAddr, "-") + 1)
            txtShipAddr1.Text = "" : txtShipAddr2.Text = ""
            If mbUseZIP And InStr(txtShipAddr.Text, " ") > 0 Then
                '讀取zip資料
                vSQL = "select city , area from zip where zip =  " & QuotStr(txtShipZIP.Text, False)
                oRs = mCntZIP.Execute(vSQL, 0)

                ' Finds the zip row whose City & Area equals the text before the first space and
                ' strips that prefix. If no row matches, city and area stay empty and the address
                ' is kept whole.
                sZipAddr = LeftFS(txtShipAddr.Text, InStr(txtShipAddr.Text, " ") - 1)
                Do Until oRs.EOF
                    If sZipAddr = (oRs("City") & oRs("Area")) Then
                        txtShipAddr1.Text = oRs("City")
                        txtShipAddr2.Text = oRs("Area")
                        txtShipAddr.Text = Mid(txtShipAddr.Text, InStr(txtShipAddr.Text, " ") + 1)
                        Exit Do
                    End If
                    oRs.MoveNext()
                Loop
            End If
        Else
            txtShipAddr.Text = sAddr
            txtShipZIP.Text = ""
            txtShipAddr1.Text = ""
            txtShipAddr2.Text = ""
        End If

        ' Replaces miRNO_POH with the RNo that goFC holds for the same order number, which is the
        ' one cmdExec updates through goFC.
        If mbStore = False Then
            vSQL = "select rno from po_h "
            vSQL = vSQL & " where orderno =  " & QuotStr(sOrderNo, False)
            oRs = goFC.Execute(vSQL, 0)
            If oRs.EOF Then
                sMsg = _T("沒找到PO_H(2)", "")
                DisplblMsg(lblMsg, sMsg, 0)
                GoTo CloseServer
            End If
            miRNO_POH = CLng(ValFS(oRs("RNo") & ""))
        End If

        ' Zeroes the order columns first, so rows not found in this order's PO_I show 0 instead of
        ' values left from the previously loaded order.
        For i = 1 To fgItem.Rows - 1
            '清除前一次的值
            fgItem.Item(i, FGITEM_Amt) = "0"
            fgItem.Item(i, FGITEM_RNo) = "0"
            fgItem.Item(i, FGITEM_RNO2) = "0"
            fgItem.Item(i, FGITEM_Qty) = "0"
            fgItem.Item(i, FGITEM_OriginQty) = "0"
        Next i
        '---取得子單本身的數量---
        vSQL = "Select * from po_i "
        vSQL = vSQL & " where orderno = " & QuotStr(sOrderNo, False)
        oRs = mcntPO.Execute(vSQL, 0)
        Dim sTypeNo As String
        Dim sItemName As String
        Dim sItemNoRemark As String
        ' Each PO_I row is matched to the first grid row with the same ListNo, TypeNo and
        ' ItemName; unmatched rows are ignored. OriginQty gets the saved Qty, which is what lets
        ' cmdExec allow the quantity this order already holds.
        Do Until oRs.EOF
            iListNo = CInt(ValFS(oRs("ListNo") & ""))
            lRNo = CLng(ValFS(oRs("RNo") & ""))
            dAmt = ValFS(oRs("Amt") & "")
            iQty = CInt(ValFS(oRs("Qty") & ""))
            sTypeNo = oRs("TypeNo") & ""
            sItemName = oRs("ItemName") & ""
            sItemNoRemark = oRs("Remark") & ""
            For i = 1 To fgItem.Rows - 1
                If iListNo = Val(fgItem.Item(i, FGITEM_ListNo)) Then
                    If sTypeNo = fgItem.Item(i, FGITEM_TypeNo) And sItemName = fgItem.Item(i, FGITEM_ItemName) Then
                        fgItem.Item(i, FGITEM_RNo) = lRNo
                        fgItem.Item(i, FGITEM_RNO2) = lRNo
                        fgItem.Item(i, FGITEM_Qty) = iQty
                        fgItem.Item(i, FGITEM_OriginQty) = iQty
                        fgItem.Item(i, FGITEM_Amt) = dAmt
                        fgItem.Item(i, FGITEM_Remark) = sItemNoRemark
                        Exit For
                    End If
                End If
            Next
            oRs.MoveNext()
        Loop
        ' goFC's PO_I record numbers go only into the RNO2 column; quantities and amounts stay as
        ' read from mcntPO.
        If mbStore = False Then
            vSQL = "Select * from po_i "
            vSQL = vSQL & " where orderno = " & QuotStr(sOrderNo, False)
            oRs = goFC.Execute(vSQL, 0)
            Do Until oRs.EOF
                iListNo = CInt(ValFS(oRs("ListNo") & ""))
                lRNo = CLng(ValFS(oRs("RNo") & ""))
                sItemName = oRs("ItemName") & ""
                sTypeNo = oRs("TypeNo") & ""
                For i = 1 To fgItem.Rows - 1
                    If iListNo = Val(fgItem.Item(i, FGITEM_ListNo)) Then
                        If sTypeNo = fgItem.Item(i, FGITEM_TypeNo) And sItemName = fgItem.Item(i, FGITEM_ItemName) Then
                            fgItem.Item(i, FGITEM_RNO2) = lRNo
                            Exit For
                        End If
                    End If
                Next
                oRs.MoveNext()
            Loop
        End If

        ' Available quantities are fetched after the grid holds this order's values; then the edit
        ' tab is shown.
        GetAvailQty()

        TabPage.TabPages.Item(2).TabVisible = True
        TabPage.SelectedIndex = 2

        GoTo CloseServer
ErrorProc:
        ErrorProc("cmdUpdate_Click")
        GoTo CloseServer
        Resume Next
CloseServer:
        On Error Resume Next
        CloseServer()
    End Sub
    ''' <summary>
    ''' Starts a new order: miRNO_POH is reset to 0 and the order columns are emptied. OriginQty is
    ''' set to "0", so cmdExec limits each row to AvailQty alone.
    ''' </summary>
    Private Sub cmdAddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddnew.Click
        On Error GoTo ErrorHandler
        TabPage.TabPages.Item(2).TabVisible = True
        TabPage.SelectedIndex = 2

        If Not ConnectServer() Then
            GoTo CloseServer
        End If
        miRNO_POH = 0

        For i As Integer = 1 To fgItem.Rows - 1
            fgItem.Item(i, FGITEM_RNo) = ""
            fgItem.Item(i, FGITEM_RNO2) = ""
            fgItem.Item(i, FGITEM_Qty) = ""
            fgItem.Item(i, FGITEM_Amt) = ""
            fgItem.Item(i, FGITEM_Remark) = ""
            fgItem.Item(i, FGITEM_OriginQty) = "0"
        Next
        txtStatus2.Text = _T("已付訂", "")
        txtOrderNo2.Text = ""
        txtShipDate.Text = ""
        txtShipTime.Text = ""
        txtShipTerm.Text = ""
        ' Recipient name and phones are copied from the parent order's fields. The address is
        ' copied only when txtZIP is not empty; otherwise all four address fields are cleared.
        txtShipCustName.Text = txtShipCustNameMD.Text
        txtShipTEL1.Text = txtShipTEL1MD.Text
        txtShipTEL2.Text = txtShipTEL2MD.Text
        txtRemark2.Text = ""
        If txtZIP.Text <> "" Then
            txtShipZIP.Text = txtZIP.Text
            txtShipAddr1.Text = txtAddr1.Text
            txtShipAddr2.Text = txtAddr2.Text
            txtShipAddr.Text = txtAddr.Text
        Else
            txtShipZIP.Text = ""
            txtShipAddr1.Text = ""
            txtShipAddr2.Text = ""
            txtShipAddr.Text = ""
        End If

        '取得目前的數量
        GetAvailQty()
        GoTo CloseServer
ErrorHandler:
        ErrorProc("cmdAddnew_Click")
        GoTo CloseServer
        Resume Next
CloseServer:
        On Error Resume Next
        CloseServer()
    End Sub
    ''' <summary>
    ''' Returns to the list tab and hides the edit tab without writing anything; the edit fields
    ''' keep their values.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo ErrorProc
        TabPage.SelectedIndex = 1
        TabPage.TabPages.Item(2).TabVisible = False
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorProc:
        ErrorProc("cmdCancel_Click")
        GoTo ExitProc
        Resume Next
    End Sub
    ''' <summary>
    ''' Only the Qty and Remark columns are editable. Edits to any other column are cancelled with a
    ''' message in lblMsg.
    ''' </summary>
    Private Sub fgItem_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgItem.BeforeEdit
        On Error GoTo ErrorHandler
        Select Case e.Col
            Case FGITEM_Qty
            Case FGITEM_Remark
            Case Else
                Dim sMsg As String
                sMsg = _T("本欄位不能修改", "")
                lblMsg.Text = sMsg
                e.Cancel = True
        End Select
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fgItem_BeforeEdit")
        GoTo ExitProc
        Resume Next
    End Sub
    Private Sub fgItem_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgItem.Validated
        On Error GoTo ErrorProc
        '輸入數量
        Select Case fgItem.Col
            Case FGITEM_Qty
        End Select
ExitProc:
        On Error Resume Next
        Exit Sub
ErrorProc:
        ErrorProc("fgItem_Validated")
        GoTo ExitProc
        Resume Next
    End Sub
    ''' <summary>
    ''' Scales the Qty of the rows under an S1, SN or SP row, stopping at the first row whose type
    ''' is not S2, S3 or A1. Each row gets CInt(piQty × its TotalQty ÷ the S1 TotalQty). For
    ''' example, S1 total 2, S2 total 6 and piQty 3 give 9. S1 total 4, S2 total 2 and piQty 3 give
    ''' 1.5, which CInt rounds to the even 2. A piQty of 0 sets them to 0 without dividing.
    ''' </summary>
    Private Sub UpdateS2Qty(ByVal piQty As Integer)
        On Error GoTo ErrorProc
        Dim sMsg As String = ""
        Dim iQty As Integer
        Dim i As Integer
        Dim iRow As Integer
        Dim iS2Qty As Integer
        Dim iS1Qty As Integer
        Dim sTypeCode As String

        Select Case fgItem.Item(fgItem.Row, FGITEM_ItemType)
            Case "S1", "SN", "SP"
                iRow = fgItem.Row
                ' The current row is the S1 row itself. If it is the grid's last row, there are no
                ' rows under it to scale.
                If iRow < 1 Then
                    sMsg = _T("請先點選S1項", "")
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Sub
                ElseIf iRow = fgItem.Rows - 1 Then
                    sMsg = _T("沒有S2項", "")
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Sub
                End If
                iS1Qty = CInt(ValFS(fgItem.Item(iRow, FGITEM_TotalQty)))

                If piQty < 0 Then
                    sMsg = _T("S1項數量錯誤", "")
                    frmMsg.ShowMsg(sMsg, "", False)
                    Exit Sub
                End If
                '找對應的S2
                For i = iRow + 1 To fgItem.Rows - 1
                    sTypeCode = fgItem.Item(i, FGITEM_ItemType)
                    Select Case sTypeCode
                        Case "S2", "S3", "A1"
                        Case Else
                            Exit For
                    End Select
                    If piQty = 0 Then
                        fgItem.Item(i, FGITEM_Qty) = 0
                    Else
                        iS2Qty = CInt(ValFS(fgItem.Item(i, FGITEM_TotalQty)))
                        iQty = CInt((piQty) * (iS2Qty / iS1Qty))
                        fgItem.Item(i, FGITEM_Qty) = iQty
                    End If
                Next
        End Select

ExitProc:
        On Error Resume Next
        Exit Sub
ErrorProc:
        ErrorProc("fmMDOrder_UpdateS2Qty")
        GoTo ExitProc
        Resume Next
    End Sub
End Class
