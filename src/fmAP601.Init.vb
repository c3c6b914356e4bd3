' The form's partial class exports one purchase order's header and item rows to a text file with a
' backup copy. It also saves the item grid as item records, switches buttons between idle and edit
' states, and applies startup settings read from parameters. initForm reads those parameters into
' module fields, builds the grid, calls SetInitMode (which ends in EnableEdit(False)) and fills
' the file list through ListDirPOfiles. mvFormMode is the shared state: SetInitMode sets it, while
' EnableEdit and ExecAddItems branch on it. Both Boolean functions report failure by returning
' False after ErrorProc logs the error.
Imports System.IO

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Imports ADODB

Imports AP601.bmBase
Imports AP601.bmBK3

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the name PO&lt;order&gt;_&lt;store&gt;.txt and deletes any existing file first, so
    ''' each call writes a fresh file. For example, psPath "D:\Out", psOrderNo "A12" and gStoreID
    ''' "S01" give "D:\Out\POA12_S01.txt". The function returns True only after the header rows,
    ''' item rows, backup copy and log entry are all done.
    ''' </summary>
    Private Function GenPOFile(ByVal psPath As String, ByVal psOrderNo As String) As Boolean
        On Error GoTo ErrHandler
        GenPOFile = False
        WriteLog(gPOSID & "_Start GenPOFile_OrderNo:" & psOrderNo)

        Dim vRS As FitsRS
        Dim vTmp As String, vDestFilespec As String, vBakFilespec As String
        Dim vTableID As Object, vFileName As String, vBakPath As String

        vFileName = "PO" & psOrderNo & "_" & gStoreID & ".txt"
        vDestFilespec = AddBackslash(psPath) & vFileName
        If FileExists(vDestFilespec) Then Kill(vDestFilespec)

        vBakPath = ""
        ' When the BakPath parameter cannot be read, the fixed folder C:\BK35_SD is used instead.
        If Not GetParamValue("BakPath", vBakPath) Then
            vBakPath = "C:\" & "BK35_SD"
        End If
        If DirExists(vBakPath) = False Then MkDir(vBakPath)

        ' Backups go into a PO subfolder of the backup path and keep the exported file's name.
        If vBakPath <> "" Then
            vBakPath = AddBackslash(vBakPath) & "PO"
            If DirExists(vBakPath) = False Then MkDir(vBakPath)
        End If
        vBakFilespec = AddBackslash(vBakPath) & vFileName

        'PO_H
        vTableID = "TABLECSV_PO_H"
        vSQL = "Select SourceID , OrderType , OrderNo , OrderDate , AreaCode , "
        vSQL = vSQL & "CustName , VIPNo , Addr , TEL1 , TEL2 , UBNo , INVCustName , INVType , "
        vSQL = vSQL & "PayType  , ShipDate , ShipTime  , ShipCustName , ShipAddr , ShipTerm ,  ShipTEL1 ,"
        vSQL = vSQL & "ShipTEL2 , Discount , MiscAmt , PayedAmt , Amt  ,INVMark , ClearMark , Status , Remark ,"
        vSQL = vSQL & "POSID , UserID , UpdUserID ,StoreID , FileDate , UpdDate  From PO_H"
        vSQL = vSQL & " WHERE OrderNo = " & QuotStr(psOrderNo)
        vRS = goFC.Execute(vSQL)
        ' Each table section is written as a tag line naming the table, followed by that table's
        ' rows, and both go into the same destination file.
        If vRS.EOF = False Then
            WriteText(vTableID, vDestFilespec)
            vRS.WriteToCSV(vDestFilespec, , True)
        Else
            ' With no header row, the file holds only the TABLECSV_DELETE tag, no backup is made,
            ' and the function returns False.
            WriteLog(gPOSID & "_exit GenPOFile_OrderNo:" & psOrderNo & "/SQL:" & vSQL)
            vTableID = "TABLECSV_DELETE"
            WriteText(vTableID, vDestFilespec)
            Exit Function
        End If

        'PO_I
        vTableID = "TABLECSV_PO_I"
        vSQL = "Select RNo, SourceID , OrderType , OrderNo ,"
        vSQL = vSQL & "OrderDate , AreaCode , ShipDate , ShipTime , "
        vSQL = vSQL & "PayType , ListNo , TypeNo , TypeName , ItemName ,"
        vSQL = vSQL & "Price , PriceType , PriceCap , Qty , Amt , KPType ,"
        vSQL = vSQL & "ItemType , ItemCode , DelMark , Remark , POSID ,"
        vSQL = vSQL & "UserID , UpdUserID , StoreID , FileDate , UpdDate  From PO_I"
        vSQL = vSQL & " Where OrderNo = " & QuotStr(psOrderNo)
        ' Item rows are sorted by RNo, so their order in the file follows that column.
        vSQL = vSQL & " Order by Rno  "
        vRS = goFC.Execute(vSQL)
        ' An order with no item rows still yields a file holding the header section, which is
        ' still backed up and reported as success.
        If vRS.EOF = False Then
            WriteText(vTableID, vDestFilespec)
            vRS.WriteToCSV(vDestFilespec, , True)
        End If
        If vBakPath <> "" Then
            ' The backup is replaced on each export, so it always matches the latest file for that
            ' order.
            If FileExists(vBakFilespec) Then Kill(vBakFilespec)
            FileCopy(vDestFilespec, vBakFilespec)
        End If

        WriteLog(gPOSID & "_End GenPOFile_OrderNo:" & psOrderNo)
        '寫入系統記錄檔
        vTmp = vDestFilespec & "轉檔完成[" & My.Computer.Name & "/" & gPOSID & "]"
        WriteAPLog(App.EXEName, "GenPOFile", vTmp)
        GenPOFile = True
ExitProc:
        Exit Function
' After an error is logged, the export stops there and the function returns False.
ErrHandler:
        ErrorProc("fmAP601_GenPOFile")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' Inserts every grid row from row 1 onward as a PO_I record and copies the order-level fields
    ''' from the header text boxes. One record object is reused, and every field is reassigned on
    ''' each pass. The loop stops at the first failed AddNew, and rows inserted before that point
    ''' stay inserted.
    ''' </summary>
    Private Function ExecAddItems() As Boolean
        'add PO_I
        On Error GoTo ErrHandler
        ExecAddItems = False

        Dim vRec As New PO_I
        Dim vRow As Integer

        For vRow = 1 To fgItem.Rows - 1
            vRec.ListNo = CLng(ValFS(fgItem.Item(vRow, FGITEM_ListNo)))

            vRec.SourceID = txtSourceID.Text
            vRec.OrderType = txtOrderType.Text
            vRec.OrderNo = txtOrderNo.Text
            vRec.OrderDate = txtOrderDate.Text
            vRec.AreaCode = txtAreaCode.Text
            vRec.ShipDate = txtShipDate.Text
            vRec.ShipTime = txtShipTime.Text
            vRec.PayType = txtPayType.Text

            vRec.ListNo = fgItem.Item(vRow, FGITEM_ListNo)
            vRec.TypeNo = fgItem.Item(vRow, FGITEM_TypeNo)
            vRec.TypeName = fgItem.Item(vRow, FGITEM_TypeName)
            vRec.ItemName = fgItem.Item(vRow, FGITEM_ItemName)
            ' Line breaks are removed from ItemName so the stored value stays on a single line;
            ' Remark gets the same treatment below.
            vRec.ItemName = Replace(vRec.ItemName, vbNewLine, "")
            vRec.Price = ValFS(fgItem.Item(vRow, FGITEM_Price))
            vRec.PriceType = fgItem.Item(vRow, FGITEM_PriceType)
            vRec.PriceCap = fgItem.Item(vRow, FGITEM_PriceCap)
            vRec.Qty = CLng(ValFS(fgItem.Item(vRow, FGITEM_Qty)))
            vRec.Amt = ValFS(fgItem.Item(vRow, FGITEM_Amt))
            vRec.KPType = fgItem.Item(vRow, FGITEM_KPType)
            vRec.ItemType = fgItem.Item(vRow, FGITEM_ItemType)
            vRec.ItemCode = fgItem.Item(vRow, FGITEM_ItemCode)
            vRec.DelMark = fgItem.Item(vRow, FGITEM_DelMark)
            vRec.Remark = fgItem.Item(vRow, FGITEM_Remark)
            vRec.Remark = Replace(vRec.Remark, vbNewLine, "")
            vRec.POSID = fgItem.Item(vRow, FGITEM_POSID)
            vRec.UserID = fgItem.Item(vRow, FGITEM_UserID)
            vRec.UpdUserID = fgItem.Item(vRow, FGITEM_UpdUserID)
            vRec.StoreID = fgItem.Item(vRow, FGITEM_StoreID)
            vRec.FileDate = fgItem.Item(vRow, FGITEM_FileDate)
            vRec.UpdDate = fgItem.Item(vRow, FGITEM_UpdDate)
            If vRec.AddNew(goFC) = False Then
                Exit Function
            End If

            ' The RNo assigned by AddNew is written back into the grid, so each grid row can be
            ' matched to its stored record.
            fgItem.Item(vRow, FGITEM_RNo) = vRec.RNo

            ' Only in update mode, for the STL customer app and only when the row carries a
            ' FileDate, that date is written again by a separate update keyed on the new RNo.
            If mvFormMode = "UPDATEMODE" Then
                If vRec.FileDate <> "" And gvCustApp = "STL" Then
                    vSQL = "Update PO_I set filedate = " & goFC.QuotDate(vRec.FileDate)
                    vSQL = vSQL & " Where rno = " & CStr(vRec.RNo)
                    goFC.Execute(vSQL)
                End If
            End If
        Next

        ExecAddItems = True
ExitProc:
        Exit Function
' An error is logged and the function returns False, so the caller rolls the order back.
ErrHandler:
        ErrorProc("ExecAddItems")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' Resets the page to its idle state: fields are cleared and locked, only Add and Query stay
    ''' enabled, and editing controls are turned off.
    ''' </summary>
    Public Sub SetInitMode()
        On Error GoTo ErrHandler
        ClearForm(pag1)
        LockForm(pag1)
        mvFormMode = "INITMODE"
        lblMsg.Text = ""

        cmdAddnew.Enabled = True
        cmdQuery.Enabled = True
        cmdUpdate.Enabled = False
        cmdDelete.Enabled = False
        cmdPrint.Enabled = False
        cmdBrowse.Enabled = False
        cmdFirst.Enabled = False
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
        cmdLast.Enabled = False
        cmdExec.Enabled = False
        cmdCancel.Enabled = False
        EnableEdit(False)
ExitProc:
        ' Focus is set under Resume Next, so it runs on both the normal path and the error path,
        ' and any failure to focus is ignored.
        On Error Resume Next
        cmdAddnew.Focus()
        Exit Sub
ErrHandler:
        ErrorProc("SetInitMode")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Edit mode disables the order list and enables the item buttons; leaving edit mode reverses
    ''' both. In add mode it also fills in the operation date and the store ID. SourceID becomes
    ''' editable, highlighted in yellow, only when its unlock checkbox is checked.
    ''' </summary>
    Private Sub EnableEdit(ByVal pbEditMode As Boolean)
        On Error GoTo ErrHandler
        lblMsg.Text = ""
        TabPage.SelectedIndex = 0

        If pbEditMode = True Then
            fgList.Enabled = False

            cmdAddItem.Enabled = True
            cmdDelItem.Enabled = True
            cmdEdit1.Enabled = True
            cmdEdit2.Enabled = True

            If mvFormMode = "ADDNEWMODE" Then
                txtOrderDate.Text = gOPDate
                txtSourceID.Text = gStoreID
                If chkUnlockSourceID.Checked = True Then
                    txtSourceID.ReadOnly = False
                    txtSourceID.BackColor = Color.LightYellow
                End If
                txtOrderDate.Focus()
            Else
                If chkUnlockSourceID.Checked = True Then
                    txtSourceID.ReadOnly = False
                    txtSourceID.BackColor = Color.LightYellow
                End If
            End If
        Else
            fgList.Enabled = True

            cmdAddItem.Enabled = False
            cmdDelItem.Enabled = False
            cmdEdit1.Enabled = False
            cmdEdit2.Enabled = False

        End If
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("EnableEdit")
        Resume ExitProc
    End Sub


    Private Sub startOSK()
        Dim oldSetting As Long

        On Error GoTo ErrHandler

        ' On a 64-bit OS, file system redirection is switched off around Process.Start, so the osk
        ' path resolves to the native system folder. The previous setting is restored right away.
        ' If the disable call fails, nothing is started.
        If Environment.Is64BitOperatingSystem Then
            If Wow64DisableWow64FsRedirection(oldSetting) Then
                oskProcess = Process.Start(osk)
                Wow64EnableWow64FsRedirection(oldSetting)
            End If
        Else
            oskProcess = Process.Start(osk)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub

ErrHandler:
        ErrorProc("startOSK")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' The cursor and sizer are disabled while loading and restored at the end. Parameters are read
    ''' before InitGrid and SetInitMode run.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo ErrHandler
        Dim vRs As FitsRS
        Dim vTooltip As New ToolTip

        C1SizerLight1.Enabled = False
        Cursor = Cursors.WaitCursor
        DoEvents()

        vTooltip.SetToolTip(lblProgID, App.UpdateDate)
        Me.Text = ""
        initCaption(Me, False)

        lblDate.Text = Format(Date.Now, gCalendar)
        lblUserID.Text = gUserID

        WriteLog(lblProgID.Text & ": " & msVER_ID)

        Timer1.Interval = 1000
        Timer1.Enabled = True

        '是否計算促銷
        If goFC.GetParamValue("CalcPromo", msCalcPromo) = False Then
            msCalcPromo = ""
        Else
            '大寫
            msCalcPromo = UCase(msCalcPromo) & ""
        End If
        ' Promotion data is loaded only when CalcPromo is Y.
        If msCalcPromo = "Y" Then fmPromo.GetPromo()


        'RU43,RD40 機種
        If goFC.GetParamValue("Mode5G", msMode5G) = False Then
            msMode5G = ""
        Else
            '大寫
            msMode5G = UCase(msMode5G)
        End If

        '總公司確認單號重複的原因
        '業者要求設定在PARAM2.訂單代號及金額上標的前置碼是2個字串 ex:EC  AP
        If goFC.GetParamValue("POHead", mvPOHead) = False Then
            mvPOHead = ""
        Else
            mvPOHead = UCase(mvPOHead)
        End If
        If goFC.GetParamValue("BKSendBHQ", msBKSendBHQ) = False Then
            msBKSendBHQ = ""
        Else
            msBKSendBHQ = UCase(msBKSendBHQ)
        End If
        ' When orders are sent to head office but no POHead prefix is set, the user is warned that
        ' order numbers may clash.
        If msBKSendBHQ = "Y" Then
            If mvPOHead = "" Then
                vMsg = _T("未設定訂單前置碼(參數POHead)") & vbNewLine
                vMsg = vMsg & _T("訂單傳送到總公司時,可能會重號") & vbNewLine
                vMsg = vMsg & _T("訂單前置碼為2-3碼英數字,且各店不可以相同")
                frmSure.ShowMsg(vMsg, "", True)
            End If
        End If

        'msStartOSK601
        If goFC.GetParamValue("StartOSK601", msStartOSK601) = False Then
            msStartOSK601 = ""
        Else
            msStartOSK601 = UCase(msStartOSK601)
        End If

        Call initRegistryPanel(pag4)

        Call InitGrid()

        Call SetInitMode()

        WindowState = FormWindowState.Maximized

        '使用郵遞區號
        If LLID = "GB" Then
            mbUseZIP = False
        Else
            Dim vTmp As String
            vTmp = App.Path & "\Zip3.mdb"
            If FileExists(vTmp) Then
                mCntZIP = New FitsConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                    & "Persist Security Info=False;Data Source=" & vTmp)
            Else
                mCntZIP = Nothing
            End If
            If IsNothing(mCntZIP) Then
                mbUseZIP = False
            Else
                mbUseZIP = True
            End If
        End If

        ' Without ZIP lookup, the two sub-address boxes are hidden and the main box is stretched
        ' across their space. For example, widths of 100, 80 and 80 give a single box 260 wide.
        If mbUseZIP = False Then
            txtAddr.Left = txtAddr1.Left
            txtAddr.Width = txtAddr.Width + txtAddr1.Width + txtAddr2.Width
            txtAddr1.Visible = False
            txtAddr2.Visible = False

            txtShipAddr.Left = txtShipAddr1.Left
            txtShipAddr.Width = txtShipAddr.Width + txtShipAddr1.Width + txtShipAddr2.Width
            txtShipAddr1.Visible = False
            txtShipAddr2.Visible = False
        End If


        ' Because msVOIDMODE is set just above, the delete button always gets the void caption.
        msVOIDMODE = "Y"
        If msVOIDMODE = "Y" Then
            cmdDelete.Text = "" & _T("作廢")
        End If

        If gAPID = "BHQ" Then
            textSendDir.Text = ""
        Else
            ' Outside BHQ, the send folder comes from the VB registry setting
            ' AP7/AP601/txtSendDir, defaulting to a DAT folder beside the application directory.
            ' Its order files are then listed in fgFile.
            textSendDir.Text = GetSetting("AP7", "AP601", "txtSendDir", _
                                        App.Path & "\..\" & "DAT")
            If textSendDir.Text <> "" Then Call ListDirPOfiles(textSendDir.Text, fgFile)
        End If

        CheckIDE()


        If gvCustApp = "STL" Then
            '傳給AP105A 是來自訂貨
            STL_Promo.CallByPO = True
            STL_Promo.TableService = False

            cmdDelItem.Text = "修改明細"
            txtPayedAmt.TabStop = False
            '已看FLOWCHART不會帶入郵遞區號
            txtZIP.Visible = False
            txtAddr1.Visible = False
            txtAddr2.Visible = False
            lblAddr.Text = "E-Mail"
            cmdUpdS2Item.Visible = True
        Else
            fmPromo.CallByPO = True
        End If

        '分批杻貨
        vSQL = "Select Code ,Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'ShipTerm' and Dscp = " & QuotStr("分批交貨")
        vRs = goFC.Execute(vSQL)
        If vRs.EOF Then
            cmdMDOrder.Visible = False
        Else
            cmdMDOrder.Visible = True
        End If

        ' Permission checks are applied only when CheckIDE returns False.
        If CheckIDE() = False Then
            setProgRight()
        End If
        lblMsg.Text = msVER_ID

        If gvCustApp = "STL" Then
            txtOrderDate.TabStop = False
        Else
            txtOrderDate.TabStop = True
        End If

        Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("initForm")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Buttons the user lacks rights for are hidden rather than disabled, so later Enabled changes
    ''' such as those in SetInitMode do not make them usable again.
    ''' </summary>
    Private Sub setProgRight()
        On Error GoTo ErrHandler
        If gAFlag <> "Y" Then
            cmdAddnew.Visible = False
        End If
        If gDFlag <> "Y" Then
            cmdDelete.Visible = False
        End If
        If gUFlag <> "Y" Then
            cmdUpdate.Visible = False
        End If
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("setProgRight")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Opens the log file for viewing, or shows its missing path in the message label.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrHandler
        Dim vMsg As String = ""
        Dim vTmp As String = ""

        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            vMsg = _T("沒找到檔案:") & gLOGFile
            Call DisplblMsg(lblMsg, vMsg)
        End If
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("lblDate_DoubleClick")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Opens the error file, or reports that it was not found.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrHandler
        Dim vMsg As String = ""
        Dim vTmp As String = ""

        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            vMsg = _T("沒找到檔案:") & gERRFile
            Call DisplblMsg(lblMsg, vMsg)
        End If
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("lblMode_DoubleClick")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Resets the grid to its header row, so a missing folder leaves it empty. PO*.txt files are
    ''' listed first, then PT*.txt files. Each row shows the file name and keeps the full path in
    ''' RowData for later use.
    ''' </summary>
    Private Sub ListDirPOfiles(ByVal pvDir As String, ByVal pFG As C1FlexGridClassic)
        On Error GoTo ErrHandler
        Dim vTmp As String
        Dim vFileInfo As FileInfo, vD As DirectoryInfo

        pFG.Rows = 1
        If DirExists(pvDir) = False Then
            Exit Sub
        End If

        vD = New DirectoryInfo(pvDir)

        For Each vFileInfo In vD.GetFiles("PO*.txt")
            vTmp = ""
            vTmp = vTmp & vFileInfo.Name & vbTab
            vTmp = vTmp & ""
            pFG.AddItem(vTmp)
            pFG.RowData(pFG.Rows - 1) = vFileInfo.FullName
        Next
        For Each vFileInfo In vD.GetFiles("PT*.txt")
            vTmp = ""
            vTmp = vTmp & vFileInfo.Name & vbTab
            vTmp = vTmp & ""
            pFG.AddItem(vTmp)
            pFG.RowData(pFG.Rows - 1) = vFileInfo.FullName
        Next

        ' Only column 0 is auto-sized to fit the listed file names.
        pFG.AutoSize(0, 0)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fmAP601_ListDirDDfiles")
        Resume ExitProc
    End Sub

End Class
