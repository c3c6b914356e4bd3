' Runs the add and update cycle of the order-entry screen for orders kept in PO_H with their item
' rows. SetADDNEWMODE and SetUpdateMode put the form into edit state by setting mvFormMode and
' leaving only Exec and Cancel enabled. cmdExec_Click then checks the totals, recalculates
' promotions and reads mvFormMode to choose between inserting and updating. An insert draws a
' number in GenOrderNo, copies the boxes into a PO_H record in MoveData, and writes the header and
' items in one transaction in ExecAddNew. An update first saves the stored order to a CSV file
' through GenPO_BAK. The navigation buttons only move the current row of fgList.
Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    Dim osk As String = "C:\Windows\System32\osk.exe"
    Dim msVER_ID As String = "U.251030"
    ''' <summary>
    ''' When True after a successful update, cmdExec_Click also runs UpdateS2SubOrderNo; it starts
    ''' False.
    ''' </summary>
    Dim mbUpdateS2 As Boolean = False

    ''' <summary>
    ''' Starts a new order from an empty screen: pag1 is cleared and unlocked and mvFormMode is set,
    ''' and cmdExec_Click branches on that value. All buttons except Exec and Cancel are disabled,
    ''' so the user can only commit or cancel.
    ''' </summary>
    Sub SetADDNEWMODE()
        On Error GoTo ErrHandler
        '====初始設定========================================
        Call ClearForm(pag1)
        Call UnlockForm(pag1)
        ' Only the header row is kept; the item loops start at row 1, so an empty order has no
        ' data rows.
        fgItem.Rows = 1
        '--- 設定表單狀態為新增資料---
        mvFormMode = "ADDNEWMODE"
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        Call EnableEdit(True)
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("SetAddNewMode")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike add mode, it does not clear pag1 or the item grid, so the loaded order stays on
    ''' screen for editing under the "UPDATEMODE" value.
    ''' </summary>
    Private Sub SetUpdateMode()
        On Error GoTo ErrHandler
        Call UnlockForm(pag1)
        mvFormMode = "UPDATEMODE"
        lblMsg.Text = ""
        cmdAddnew.Enabled = False
        cmdQuery.Enabled = False
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = True
        cmdCancel.Enabled = True
        Call EnableEdit(True)
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("SetUpdateMode")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' End stops the whole program at once rather than only closing this form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles cmdExit.Click
        End
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so that Enter moves focus to the next control; SuppressKeyPress keeps
    ''' the Enter from reaching the focused control as well.
    ''' </summary>
    Private Sub fmAP601_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error GoTo ErrHandler
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
        End If
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorSave("fmAP601_KeyDown", "")
        Resume ExitProc
        Resume Next
    End Sub

    Private Sub fmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick shows the current time in lblMode.
        lblMode.Text = Format(Now, "HH:mm:ss")
    End Sub

    ' -- 顯示版本資訊
    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrHandler
        Dim fi As IO.FileInfo
        Dim tp As ToolTip
        Dim upfolder As String = System.Windows.Forms.Application.StartupPath
        ' The running assembly's file name is looked up in the startup folder, and the tooltip
        ' shows that file's creation time. A new ToolTip is made on each click.
        Dim path As String = Reflection.Assembly.GetExecutingAssembly.Location
        Dim file As String = IO.Path.GetFileName(path)
        fi = My.Computer.FileSystem.GetFileInfo(upfolder & "\" & file)
        tp = New ToolTip
        tp.SetToolTip(lblProgID, fi.CreationTime)
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("lblProgID_Click")
        Resume ExitProc
        Resume Next
    End Sub

    Public Sub New()
        InitializeComponent()
        ' initForm runs after InitializeComponent, so the controls already exist when it sets them
        ' up.
        initForm()
    End Sub

    Private Sub cmdLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        On Error GoTo ErrHandler
        Dim pvOrderDate, pvOrderNo As String
        pvOrderDate = ""
        pvOrderNo = ""
        lblMsg.Text = ""
        ' Row 0 is the header, so a grid with Rows <= 1 holds no orders. With Rows = 5, the last
        ' order is row 4.
        If fgList.Rows <= 1 Then Exit Sub
        If fgList.Row = (fgList.Rows - 1) Then
            lblMsg.Text = _T("已是最後一筆資料", "")
            Exit Sub
        End If
        fgList.Row = (fgList.Rows - 1)
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdLast_Click")
        Resume ExitProc
        Resume Next
    End Sub

    Private Sub cmdFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFirst.Click
        On Error GoTo ErrHandler
        Dim pvOrderDate, pvOrderNo As String
        pvOrderDate = ""
        pvOrderNo = ""
        lblMsg.Text = ""
        If fgList.Rows <= 1 Then Exit Sub
        ' Row 1 is the first data row; if it is already selected, nothing changes.
        If fgList.Row = 1 Then Exit Sub
        fgList.Row = 1
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdFirst_Click")
        Resume ExitProc
        Resume Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        On Error GoTo ErrHandler
        lblMsg.Text = ""
        If fgList.Rows <= 1 Then Exit Sub
        ' With Rows = 5 and Row = 4, 4 + 1 >= 5, so the last row stays selected.
        If fgList.Row + 1 >= fgList.Rows Then
            Exit Sub
        End If
        fgList.Row = fgList.Row + 1
        Exit Sub
' Unlike the other handlers, this error path exits straight away instead of going through an
' ExitProc label.
ErrHandler:
        Call ErrorProc("cmdNext_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        On Error GoTo ErrHandler
        lblMsg.Text = ""
        If fgList.Rows <= 1 Then Exit Sub
        ' From row 1 the check gives 0 <= 0 and stops, so the header row is never selected.
        If (fgList.Row - 1) <= 0 Then
            Exit Sub
        End If
        fgList.Row = (fgList.Row - 1)
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdPrevious_Click")
        Exit Sub
        Resume Next
    End Sub

    '=============================================================================
    ' 檔案維護處理
    '=============================================================================

    Private Sub cmdAddnew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddnew.Click
        ' Errors here are ignored; SetADDNEWMODE reports its own through ErrorProc.
        On Error Resume Next
        lblMsg.Text = ""
        Call SetADDNEWMODE()
    End Sub


    ''' <summary>
    ''' Checks the order, recalculates any promotion and rewrites txtAmt, then inserts or updates
    ''' depending on mvFormMode. Any failed check jumps to ExitProc, so nothing is saved.
    ''' </summary>
    Private Sub cmdExec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        Dim lbIXLATOAllPromo, lbAllPromo As Boolean
        On Error GoTo ErrHandler
        Dim lvMsg As String
        lblMsg.Text = ""
        Me.Cursor = Cursors.WaitCursor
        ' Exec stays disabled while it runs to block a second click. Every path, including errors,
        ' goes through ExitProc, which restores the button and the cursor.
        cmdExec.Enabled = False

        ' The IXLATO customer uses its own promotion engine. Other customers calculate
        ' promotions only when msCalcPromo is "Y". The two never both run.
        If gvCustApp = "IXLATO" Then
            ' For this customer a ship date is required when the ship term is the batch-delivery
            ' term. In update mode CheckShipQty must also pass for that term.
            If txtShipDate.Text = "" And txtShipTerm.Text = _T("分批交貨", "") Then
                vMsg = "交貨日期一定要輸入"
                Call frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitProc
            End If
            If mvFormMode = "UPDATEMODE" Then
                If txtShipTerm.Text = _T("分批交貨", "") Then
                    If Not fmMDOrder.CheckShipQty(txtOrderNo.Text, fgItem) Then
                        GoTo ExitProc
                    End If
                End If
            End If
            Dim lvPaidAmt, lvTotalAmt As Decimal
            lvPaidAmt = ValFS(txtPayedAmt.Text)
            lvTotalAmt = ValFS(txtAmt.Text)
            ' The order total may not be below the deposit already paid. With Amt 1000 and
            ' PayedAmt 1200 the save stops with a message.
            If lvTotalAmt < lvPaidAmt Then
                vMsg = "訂單總金額不可小於訂金金額,請檢查"
                Call frmMsg.ShowMsg(vMsg, "", False)
                GoTo ExitProc
            End If
            Dim lvMinDate, lvMaxDate, lvPromoKey, lvDate As String
            Dim i As Integer
            lvMinDate = ""
            lvMaxDate = ""
            ' Finds the earliest and latest item dates for InitPromo, and a blank FileDate counts
            ' as today. Because every date is formatted as fixed-width yyyy/MM/dd, plain string
            ' comparison orders them by date.
            For i = 1 To fgItem.Rows - 1
                lvDate = CStr(fgItem(i, FGITEM_FileDate))
                If lvDate = "" Then
                    lvDate = Format(Now, "yyyy/MM/dd")
                Else
                    lvDate = Format(CVDate(lvDate), "yyyy/MM/dd")
                End If
                ' The first row sets both bounds. With no item rows both stay "" when passed to
                ' InitPromo.
                If lvMinDate = "" Then
                    lvMinDate = lvDate
                    lvMaxDate = lvMinDate
                ElseIf lvMinDate > lvDate Then
                    lvMinDate = lvDate
                End If
                If lvMaxDate < lvDate Then
                    lvMaxDate = lvDate
                End If
            Next
            IXLATO_Promo.InitPromo(lvMinDate, lvMaxDate)
            ' An order number is only assigned later by ExecAddNew, so an order without one yet
            ' uses gPOSID as its promotion key.
            If txtOrderNo.Text <> "" Then
                lvPromoKey = txtOrderNo.Text
            Else
                lvPromoKey = gPOSID
            End If
            If IXLATO_Promo.CalcPromo(fgItem, lbIXLATOAllPromo, lvPromoKey, txtVIPNo.Text) Then
                Dim lvOldAmt, lvNewAmt As Decimal
                ' The old total is read before CalcTAmt rewrites txtAmt. With an old total of 1000
                ' and a new one of 900, the message shows a discount of -100 and a total of 900.
                ' It appears only when the all-promotion flag is set and the total changed.
                lvOldAmt = ValFS(txtAmt.Text)
                Call WriteLog("cmdExec_Click")
                lvMsg = _T("原消費額", "") & ": " & CStr(lvOldAmt)
                txtAmt.Text = CalcTAmt()
                lvNewAmt = ValFS(txtAmt.Text)
                If lbIXLATOAllPromo And Not (lvNewAmt - lvOldAmt = 0) Then
                    lvMsg = lvMsg & vbCrLf & _T("促銷折價", "") & ": " & CStr(lvNewAmt - lvOldAmt)
                    lvMsg = lvMsg & vbCrLf & _T("優惠金額", "") & ": " & CStr(lvNewAmt)
                    Call frmMsg.ShowMsg(lvMsg, "", False)
                End If
            End If
        ElseIf msCalcPromo = "Y" Then
            If fmPromo.CalcPromo(fgItem, lbAllPromo, txtVIPNo.Text, "") Then
                Dim lvOldAmt, lvNewAmt As Decimal
                lvOldAmt = ValFS(txtAmt.Text)
                Call WriteLog("cmdExec_Click")
                lvMsg = _T("原消費額", "") & ": " & CStr(lvOldAmt)
                txtAmt.Text = CalcTAmt()
                lvNewAmt = ValFS(txtAmt.Text)
                If lbAllPromo And Not (lvNewAmt - lvOldAmt = 0) Then
                    lvMsg = lvMsg & vbCrLf & _T("促銷折價", "") & ": " & CStr(lvNewAmt - lvOldAmt)
                    lvMsg = lvMsg & vbCrLf & _T("優惠金額", "") & ": " & CStr(lvNewAmt)
                    Call frmMsg.ShowMsg(lvMsg, "", False)
                End If
            End If
        End If

        ' The IXLATO checks and the promotion step above run the same way for both modes; only
        ' this part differs.
        Select Case mvFormMode
            Case "ADDNEWMODE"
                ' With auto-send on, the send folder must be reachable before anything is saved. A
                ' path containing "\\" counts as a network path and adds a hint to check the
                ' network.
                If chkAutoSendPO.Checked Then
                    If Not DirExists(textSendDir.Text) Then
                        lvMsg = _T("無法存取訂單傳送資料夾:", "") & textSendDir.Text
                        If InStr(1, textSendDir.Text, "\\") > 0 Then
                            lvMsg = lvMsg & vbCrLf & "請檢查網路狀態"
                        End If
                        Call frmMsg.ShowMsg(lvMsg, "", False)
                        GoTo ExitProc
                    End If
                End If
                ' After an insert, the order number, the date as YYYYMMDD and the paid amount go
                ' to the AP601/LASTPO settings. The list row and browse mode are refreshed before
                ' the PO file is made.
                If ExecAddNew() = True Then
                    lblMsg.Text = _T("資料已新增", "")
                    SaveSetting("AP601", "LASTPO", "ORDERNO", txtOrderNo.Text)
                    SaveSetting("AP601", "LASTPO", "ORDERDATE", FormatFS(txtOrderDate.Text, "YYYYMMDD"))
                    SaveSetting("AP601", "LASTPO", "PAID", Val(txtPayedAmt.Text))
                    Call RefreshFGListRow()
                    Call SetBrowseMode()
                    ' The PO file is written whether or not auto-send is checked; listing the
                    ' folder and sending happen only when it is checked.
                    GenPOFile(textSendDir.Text, txtOrderNo.Text)
                    If chkAutoSendPO.Checked Then
                        ListDirPOfiles(textSendDir.Text, fgFile)
                        SendOrderProc()
                    End If
                Else
                    lblMsg.Text = _T("資料新增失敗", "")
                End If
            Case "UPDATEMODE"
                ' The backup runs before ExecUpdate so that it holds the rows as they were before
                ' the edit. Its return value is not checked, so the update goes ahead even if the
                ' backup fails.
                GenPO_BAK(txtOrderNo.Text)
                If ExecUpdate() = True Then
                    lblMsg.Text = _T("資料已修改", "")
                    Call RefreshFGListRow()
                    Call SetBrowseMode()
                    GenPOFile(textSendDir.Text, txtOrderNo.Text)
                    If mbUpdateS2 Then
                        UpdateS2SubOrderNo()
                    End If
                    If chkAutoSendPO.Checked Then
                        ListDirPOfiles(textSendDir.Text, fgFile)
                        SendOrderProc()
                    End If
                Else
                    lblMsg.Text = _T("資料修改失敗", "")
                End If
        End Select

ExitProc:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        cmdExec.Enabled = True
        Exit Sub
ErrHandler:
        Call ErrorProc("cmdExec_Click")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the stored PO_H header and then its PO_I rows into one file in the LOG folder beside
    ''' App.Path, named PO, then the order number, an underscore, a YYMMDD_hhmmss stamp and .txt.
    ''' Returns True only after both queries have run. If no header is found, it writes a
    ''' TABLECSV_DELETE entry instead and returns False.
    ''' </summary>
    Private Function GenPO_BAK(ByVal pvOrderNo) As Boolean
        On Error GoTo ErrHandler
        Dim lvMsg As String
        Dim rs As FitsRS
        Dim PO_BAK, lvTableID, lvPOH As String
        Dim lvLogPath As String
        lvLogPath = App.Path & "\..\LOG"
        Dim lvTS = FormatFS(Now(), "YYMMDD_hhmmss")
        GenPO_BAK = False
        lvPOH = "PO" & pvOrderNo & "_" & lvTS & ".txt"
        PO_BAK = AddBackslash(lvLogPath, "\") & lvPOH
        ' A file of the same name exists only when the same order was backed up within the same
        ' second; it is replaced.
        If FileExists(PO_BAK) Then
            Kill(PO_BAK)
        End If
        lvTableID = "TABLECSV_PO_H"
        vSQL = "Select SourceID , OrderType , OrderNo , OrderDate , AreaCode , "
        vSQL = vSQL & "CustName , VIPNo , Addr , TEL1 , TEL2 , UBNo , INVCustName , INVType , "
        vSQL = vSQL & "PayType  , ShipDate , ShipTime  , ShipCustName , ShipAddr , ShipTerm ,  ShipTEL1 ,"
        vSQL = vSQL & "ShipTEL2 , Discount , MiscAmt , PayedAmt , Amt  ,INVMark , ClearMark , Status , Remark ,"
        vSQL = vSQL & "POSID , UserID , UpdUserID ,StoreID , FileDate , UpdDate  From PO_H"

        vSQL = vSQL & " WHERE OrderNo = " & QuotStr(pvOrderNo, False)
        rs = goFC.Execute(vSQL, 0)
        If Not rs.EOF() Then
            rs.WriteToCSV(PO_BAK, "PO_H", True)
        Else
            ' With no header, no item rows are written and the function returns False.
            lvTableID = "TABLECSV_DELETE"
            WriteText(lvTableID, PO_BAK, Nothing)
            Exit Function
        End If

        lvTableID = "TABLECSV_PO_I"
        vSQL = "Select RNo, SourceID , OrderType , OrderNo ,"
        vSQL = vSQL & "OrderDate , AreaCode , ShipDate , ShipTime , "
        vSQL = vSQL & "PayType , ListNo , TypeNo , TypeName , ItemName ,"
        vSQL = vSQL & "Price , PriceType , PriceCap , Qty , Amt , KPType ,"
        vSQL = vSQL & "ItemType , ItemCode , DelMark , Remark , POSID ,"
        vSQL = vSQL & "UserID , UpdUserID , StoreID , FileDate , UpdDate  From PO_I"
        vSQL = vSQL & " Where OrderNo = " & QuotStr(pvOrderNo, False)
        ' Items are written in RNo order.
        vSQL = vSQL & " Order by Rno  "
        rs = goFC.Execute(vSQL, 0)
        If Not rs.EOF() Then
            rs.WriteToCSV(PO_BAK, "PO_I", True)
        End If

        lvMsg = PO_BAK & "備份完成[" & GetComputerName() & "]"
        Call WriteLog(lvMsg)
        GenPO_BAK = True
ExitProc:
        On Error Resume Next
        Exit Function
ErrHandler:
        Call ErrorProc("GenPO_BAK")
        Resume ExitProc
        Resume Next
    End Function

    ''' <summary>
    ''' Builds YYYYMMDD from fixed positions 1-4, 6-7 and 9-10, so pvOrderDate must have a
    ''' four-digit year and two-digit month and day, each followed by a one-character separator.
    ''' Returns "" when no number can be drawn.
    ''' </summary>
    Private Function GenOrderNo(ByVal pvOrderDate As String) As String
        On Error GoTo ErrHandler
        Dim lvDate, lvNo As String
        Dim rs As FitsRS
        Dim lvMsg As String
        Dim longNo As Integer
        GenOrderNo = ""    ' 初值
        lvDate = Mid(pvOrderDate, 1, 4) & Mid(pvOrderDate, 6, 2) & Mid(pvOrderDate, 9, 2)    ' YYYYMMDD
        lvNo = ""
Retry:
        ' Takes the next number in the "BO" series for the day; if that fails, the user is told
        ' and "" is returned.
        If goFC.GetNextXXNo("BO", lvDate, longNo, lvNo) = False Then
            lvMsg = _T("取號錯誤", "")
            Call frmSure.ShowMsg(lvMsg, "", True)
            Exit Function
        End If
        ' A non-empty mvPOHead is put in front with a dash, and the full prefixed number is what
        ' gets checked against PO_H.
        If mvPOHead <> "" Then
            lvNo = mvPOHead & "-" & lvNo
        End If
        vSQL = "Select * from PO_H "
        vSQL = vSQL & " Where OrderNo = " & QuotStr(lvNo, False)
        rs = goFC.Execute(vSQL, 0)
        ' A number already present in PO_H makes it draw again, and it keeps drawing until a free
        ' number comes back.
        If Not rs.EOF() Then
            GoTo Retry
        End If
        GenOrderNo = lvNo
ExitProc:
        On Error Resume Next
        Exit Function
ErrHandler:
        Call ErrorProc("GenOrderNo")
        Resume ExitProc
        Resume Next
    End Function

    ''' <summary>
    ''' Checks, numbering and MoveData all happen before BeginTrans. Once the transaction is open, a
    ''' failed header insert, a failed item write or an error all reach ExitProc, which rolls back
    ''' while inTrans is True. Returns True only after the commit.
    ''' </summary>
    Private Function ExecAddNew()
        Dim loPOH As PO_H
        Dim inTrans As Boolean
        Dim pvOrderNo As String
        On Error GoTo ErrHandler
        ExecAddNew = False
        If Not DataCheck() Then Exit Function
        pvOrderNo = ""
        pvOrderNo = GenOrderNo(txtOrderDate.Text)
        If pvOrderNo = "" Then Exit Function
        ' Must come before MoveData, which reads the order number from txtOrderNo.
        txtOrderNo.Text = pvOrderNo
        loPOH = New PO_H
        If Not MoveData(loPOH) Then Exit Function

        goFC.BeginTrans()
        inTrans = True
        If Not loPOH.AddNew(goFC) Then
            GoTo ExitProc
        End If
        ' The RNo given to the new header goes into txtRNo before the items are written.
        txtRNo.Text = loPOH.RNo
        If Not ExecAddItems() Then
            Call goFC.WriteAPLog(App.EXEName, "ExecAddNew", _T("訂單明細無法寫入", ""))
            GoTo ExitProc
        End If
        ' inTrans is cleared after the commit, and the function returns before ExitProc, so a
        ' committed order is never rolled back.
        goFC.CommitTrans()
        inTrans = False
        ExecAddNew = True
        Exit Function
ExitProc:
        On Error Resume Next
        If inTrans = True Then
            goFC.RollbackTrans()
        End If
        Exit Function
ErrHandler:
        Call ErrorProc("ExecAddNew")
        Resume ExitProc
        Resume Next
    End Function


    ''' <summary>
    ''' Copies the header boxes into puRec; amounts go through ValFS, and StoreID comes from
    ''' gStoreID rather than from a box. Returns True unless an error is raised while copying.
    ''' </summary>
    Private Function MoveData(ByRef puRec As PO_H) As Boolean
        On Error GoTo ErrHandler
        Dim lsAddr As String
        Dim lvMsg, lvModelInfo As String
        MoveData = False
        lvMsg = "" : lvModelInfo = ""
        puRec.RNo = ValFS(txtRNo.Text)
        puRec.OrderNo = txtOrderNo.Text
        puRec.OrderDate = txtOrderDate.Text
        puRec.ShipDate = txtShipDate.Text
        puRec.ShipTime = txtShipTime.Text
        puRec.ShipTerm = txtShipTerm.Text
        puRec.VIPNo = txtVIPNo.Text
        puRec.CustName = txtCustName.Text
        puRec.TEL1 = txtTEL1.Text
        puRec.TEL2 = txtTEL2.Text
        puRec.OrderType = txtOrderType.Text
        puRec.INVType = txtINVType.Text
        puRec.UBNo = txtUBNo.Text
        puRec.INVCustName = txtINVCustName.Text
        ' The address is stored as ZIP-CityArea street: Addr1 & Addr2 and a space go before the
        ' street box as typed. For example, Addr1 "A", Addr2 "B" and Addr "X Y" give "AB X Y", and
        ' ZIP "100" then makes it "100-AB X Y". The boxes themselves are left as they are.
        lsAddr = txtAddr.Text
        If txtAddr1.Text <> "" Or txtAddr2.Text <> "" Then
            lsAddr = txtAddr1.Text & txtAddr2.Text & " " & lsAddr
        End If
        If txtZIP.Text <> "" Then
            lsAddr = txtZIP.Text & "-" & lsAddr
        End If
        ' TrimCRLF is applied to the combined address, not to the individual boxes.
        puRec.Addr = TrimCRLF(lsAddr)
        puRec.PayedAmt = ValFS(txtPayedAmt.Text)
        puRec.Amt = ValFS(txtAmt.Text)
        puRec.PayType = txtPayType.Text
        puRec.Status = txtStatus.Text
        puRec.ShipCustName = txtShipCustName.Text
        puRec.ShipTEL1 = txtShipTEL1.Text
        puRec.ShipTEL2 = txtShipTEL2.Text
        puRec.SourceID = txtSourceID.Text
        ' The shipping address is built the same way from the ShipAddr, ShipAddr1, ShipAddr2 and
        ' ShipZIP boxes.
        lsAddr = txtShipAddr.Text
        If txtShipAddr1.Text <> "" Or txtShipAddr2.Text <> "" Then
            lsAddr = txtShipAddr1.Text & txtShipAddr2.Text & " " & lsAddr
        End If
        If txtShipZIP.Text <> "" Then
            lsAddr = txtShipZIP.Text & "-" & lsAddr
        End If
        puRec.ShipAddr = TrimCRLF(lsAddr)
        puRec.UserID = txtUserID.Text
        puRec.Remark = txtRemark.Text
        puRec.UpdUserID = txtUpdUserID.Text

        puRec.StoreID = gStoreID
        MoveData = True
ExitProc:
        On Error Resume Next
        Exit Function
ErrHandler:
        Call ErrorProc("MoveData")
        Resume ExitProc
        Resume Next
    End Function


End Class
