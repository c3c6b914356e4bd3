' Handles the field events of the order form: it copies picked items into the item grid, fills
' text boxes from date, code and keypad pickers, checks date formats when focus leaves a field,
' switches between the detail and list tabs, and sends order files from a chosen folder. Many
' handlers follow one pattern. An On Error GoTo handler reports through bmBase.ErrorProc and
' resumes at the next statement, a picker returning False counts as a cancel and leaves the field
' alone, and the result is then written to the control that raised the event. Several handlers
' branch on gvCustApp, so the IXLATO setup gets fixed lists, locked fields or extra checks.
' cmdAddItem_Click feeds fgItem and then totals it into txtAmt through CalcTAmt. The folder chosen
' in cmdSelectPODir_Click is kept in textSendDir, where cmdSendOrder_Click reads it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends one fgItem row for each row the user picks in fmSelectItem, numbers the new rows,
    ''' looks up each row's type name, and then refreshes the order total.
    ''' </summary>
    Private Sub cmdAddItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddItem.Click
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lrs As FitsRS
        Dim liRow As Object
        Dim iCnt As Object

        fmSelectItem.ShowForm()
        ' Row 0 of fgTmp is its header, so a count of 1 means nothing was picked and the handler
        ' does nothing.
        If fmSelectItem.fgTmp.Rows = 1 Then
        Else
            With fmSelectItem
                ' The fgTmp columns map to fgItem by position. For example, column 1 is the item
                ' name, 5 the price, 3 the quantity, 4 the amount and 14 the item code.
                For iCnt = 1 To .fgTmp.Rows - 1
                    fgItem.AddItem("")
                    liRow = fgItem.Rows - 1
                    fgItem.RowData(liRow) = 1
                    ' List numbers continue from the row above. The first data row gets 1, and a
                    ' row added under one numbered 3 gets 4. A blank number above counts as
                    ' whatever bmBase.ValFS returns for it.
                    If liRow = 1 Then
                        fgItem.Item(liRow, FGITEM_ListNo) = 1
                    Else
                        fgItem.Item(liRow, FGITEM_ListNo) = bmBase.ValFS(fgItem.Item(liRow - 1, FGITEM_ListNo)) + 1
                    End If
                    ' The source ID and store are taken from the form and from gStoreID, not from
                    ' the picked row.
                    fgItem.Item(liRow, FGITEM_SourceID) = txtSourceID.Text
                    fgItem.Item(liRow, FGITEM_TypeName) = ""
                    fgItem.Item(liRow, FGITEM_ItemName) = .fgTmp.Item(iCnt, 1)
                    fgItem.Item(liRow, FGITEM_Price) = .fgTmp.Item(iCnt, 5)
                    fgItem.Item(liRow, FGITEM_Qty) = .fgTmp.Item(iCnt, 3)
                    fgItem.Item(liRow, FGITEM_Amt) = .fgTmp.Item(iCnt, 4)
                    fgItem.Item(liRow, FGITEM_TypeNo) = .fgTmp.Item(iCnt, 8)
                    fgItem.Item(liRow, FGITEM_KPType) = .fgTmp.Item(iCnt, 9)
                    fgItem.Item(liRow, FGITEM_ItemType) = .fgTmp.Item(iCnt, 7)
                    fgItem.Item(liRow, FGITEM_PriceCap) = .fgTmp.Item(iCnt, 2)
                    fgItem.Item(liRow, FGITEM_PriceType) = .fgTmp.Item(iCnt, 6)
                    fgItem.Item(liRow, FGITEM_Remark) = .fgTmp.Item(iCnt, 10)
                    fgItem.Item(liRow, FGITEM_StoreID) = gStoreID
                    fgItem.Item(liRow, FGITEM_ItemCode) = .fgTmp.Item(iCnt, 14)
                    fgItem.Item(liRow, FGITEM_DelMark) = .fgTmp.Item(iCnt, 11)
                    ' vSQL is not a local, so this query text replaces whatever it held before.
                    ' TypeNo is placed unquoted, as a number. When no MenuType row matches,
                    ' TypeName keeps the blank set earlier.
                    vSQL = "Select TypeName From MenuType "
                    vSQL = vSQL & " Where Typeno = " & fgItem.Item(liRow, FGITEM_TypeNo)
                    lrs = goFC.Execute(vSQL, 0)
                    If lrs.EOF = False Then
                        fgItem.Item(liRow, FGITEM_TypeName) = lrs("TypeName") & ""
                    End If
                Next
                bmBase.DoEvents()
                ' Cuts fgTmp back to its header row, so the rows just copied do not stay in the
                ' picker grid.
                .fgTmp.Rows = 1
            End With
            ' The total is rebuilt from every fgItem row, not only the rows just added.
            txtAmt.Text = CalcTAmt()
            fgItem.Focus()
            ' Resizes columns 0 through the last one to fit the new contents.
            fgItem.AutoSize(0, fgItem.Cols - 1)
        End If

        On Error Resume Next
        Exit Sub
' Resume Next continues at the statement after the one that failed, so one bad row is reported and
' the remaining rows are still processed.
ErrHandler:
        bmBase.ErrorProc("ProcessName")
        Resume Next
    End Sub


    ''' <summary>
    ''' Adds up the Amt column of every fgItem data row. For example, amounts 120 and 35.5 give
    ''' "155.5". A grid holding only its header returns "" rather than "0".
    ''' </summary>
    Private Function CalcTAmt() As String
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim liRow As Object
        Dim lcTAmt As Decimal

        CalcTAmt = ""
        lcTAmt = 0
        If fgItem.Rows > 1 Then
            For liRow = 1 To fgItem.Rows - 1
                lcTAmt = lcTAmt + bmBase.ValFS(fgItem.Item(liRow, FGITEM_Amt))
            Next
            ' With Option Strict Off, the Decimal total converts implicitly to the String return
            ' value.
            CalcTAmt = lcTAmt
        End If

        On Error Resume Next
        Exit Function
ErrHandler:
        bmBase.ErrorProc("CalcTAmt")
        Resume Next
        Exit Function
    End Function


    ''' <summary>
    ''' Each checkbox handler passes only its sender to bmBK3.SetChkSetting, so the handlers differ
    ''' only in which control they pass.
    ''' </summary>
    Private Sub chkUnlockSourceID_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUnlockSourceID.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub
    Private Sub chkPrintByTM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPrintByTM.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub
    Private Sub chkT88OrderNoCopy_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkT88OrderNoCopy.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub
    Private Sub chkPrintOrderM1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPrintOrderM1.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub
    Private Sub chkAutoSendPO_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoSendPO.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub
    Private Sub chkAutoCustNo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoCustNo.CheckedChanged
        Call bmBK3.SetChkSetting(eventSender, "")
    End Sub

    ''' <summary>
    ''' Lets the user choose the folder for order files, saves it, and lists that folder's files in
    ''' fgFile.
    ''' </summary>
    Private Sub cmdSelectPODir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectPODir.Click
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lDialog As FolderBrowserDialog

        lDialog = New FolderBrowserDialog
        If lDialog.ShowDialog() = DialogResult.OK Then
            Me.textSendDir.Text = lDialog.SelectedPath
        Else
            ' On cancel the previous folder, saved setting and file list stay as they were.
            Exit Sub
        End If
        ' SaveSetting stores the path under application "AP7", section "AP601", key "txtSendDir"
        ' in the per-user VB settings.
        Call SaveSetting("AP7", "AP601", "txtSendDir", Me.textSendDir.Text)
        Call ListDirPOfiles(Me.textSendDir.Text, Me.fgFile)
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc("cmdSelectPODir_Click")
        Resume Next
        Exit Sub
    End Sub


    ''' <summary>
    ''' Fills the ship date from the date picker. A cancelled pick leaves the text unchanged.
    ''' </summary>
    Private Sub txtShipDate_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipDate.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""

        If Not frmDate.PickDate("", "") Then Exit Sub

        Me.txtShipDate.Text = frmDate.DatePicked

        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc("txtShipDate_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Trims the ship date and accepts it when empty. Any other text must pass bmBase.IsDate, or
    ''' focus stays in the box.
    ''' </summary>
    Private Sub txtShipDate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtShipDate.Validating
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        ctlThis.Text = bmBase.TrimFS(ctlThis.Text)
        If ctlThis.Text = "" Then
            Exit Sub
        End If

        If bmBase.IsDate(ctlThis.Text) = False Then
            ' Setting Cancel keeps focus in the text box until the value is fixed or cleared.
            eventArgs.Cancel = True
            ctlThis.SelectAll()
            lsSQL = bmBase._T("資料格式錯誤", "")
            bmBase.DisplblMsg(Me.lblMsg, lsSQL, 0)
            Exit Sub
        End If

        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills whichever text box raised the event from the date picker, except under IXLATO.
    ''' </summary>
    Private Sub txtOrderDate_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOrderDate.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ' For IXLATO the order date cannot be picked here.
        If gvCustApp = "IXLATO" Then
            Exit Sub
        End If

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If Not frmDate.PickDate("", "") Then Exit Sub

        ctlThis.Text = frmDate.DatePicked

        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Like the ship date check, but the order date must also be exactly 10 characters before
    ''' IsDate is tried.
    ''' </summary>
    Private Sub txtOrderDate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtOrderDate.Validating
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        ctlThis.Text = bmBase.TrimFS(ctlThis.Text)
        If ctlThis.Text = "" Then
            Exit Sub
        End If

        lsValue = Me.txtOrderDate.Text
        ' A value of 8 characters is rejected here even if IsDate would accept it. Only the
        ' 10-character form shown in the message gets through.
        If Len(lsValue) <> 10 Then
            eventArgs.Cancel = True
            ctlThis.SelectAll()
            lsSQL = bmBase._T("資料格式錯誤, 需為YYYY/MM/DD", "")
            bmBase.DisplblMsg(Me.lblMsg, lsSQL, 0)
            Exit Sub
        End If

        If bmBase.IsDate(ctlThis.Text) = False Then
            eventArgs.Cancel = True
            ctlThis.SelectAll()
            lsSQL = bmBase._T("資料格式錯誤", "")
            bmBase.DisplblMsg(Me.lblMsg, lsSQL, 0)
            Exit Sub
        End If

        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_Validating")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Under IXLATO it first blocks the change while live child orders exist, then offers the
    ''' ShipTerm codes from xxCode and writes the chosen code back.
    ''' </summary>
    Private Sub txtShipTerm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipTerm.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim lrs As FitsRS
        Dim bs1, bs2 As String

        ' For IXLATO, a split-delivery order may not change its ship term while any of its child
        ' orders is still live.
        If gvCustApp = "IXLATO" Then
            bs2 = Me.txtShipTerm.Text
            bs1 = Me.txtOrderNo.Text
            ' Child orders are the po_h rows whose INVCustName holds this form's order number.
            vSQL = "select * from po_h where INVCustName = " & bmBase.QuotStr(bs1, False)
            lrs = goFC.ExecuteSet(vSQL)
            ' The block applies only while the current ship term is that literal value. One child
            ' row whose Status differs from the literal compared below is enough to stop the
            ' change.
            If bs2 = "分批交貨" Then
                Do While Not lrs.EOF
                    bs1 = lrs("Status") & ""
                    If bs1 <> "已作廢" Then
                        lsProcName = "該訂單已有分批交貨子單,無法修改取貨方式!"
                        frmMsg.ShowMsg(lsProcName, "", False)
                        Exit Sub
                    End If
                    lrs.MoveNext()
                Loop
            End If
        End If

        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'ShipTerm'"
        If gvCustApp = "IXLATO" Then
            ' The IXLATO list is sorted by Remark, and other setups by Code.
            vSQL = vSQL & " Order by Remark "
        Else
            vSQL = vSQL & " Order by Code "
        End If
        ' The two captions label the code and description columns. A False result means the pick
        ' was cancelled.
        If frmCombo.PickSQL(vSQL, "", lsValue, bmBase._T("代碼", ""), bmBase._T("交貨方式", "")) = False Then
            Exit Sub
        End If

        Me.txtShipTerm.Text = lsValue
        If gvCustApp = "IXLATO" Then
            ' For IXLATO the chosen ship term also becomes the ship address.
            txtShipAddr.Text = lsValue
        End If
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc("txtShipTerm_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Under IXLATO the ship time comes from the ShipTime code list, and elsewhere it comes from
    ''' the alphanumeric keypad.
    ''' </summary>
    Private Sub txtShipTime_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipTime.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        ' IXLATO picks the ship time from the ShipTime code list, while other setups type it on
        ' the numeric keypad.
        Select Case gvCustApp
            Case "IXLATO"
                lsSQL = "Select Code, Dscp  From xxCode Where CodeType = 'ShipTime' "
                lsSQL = lsSQL & " Order by code "
                ' The text box itself is passed as the value argument, whereas the other branch
                ' receives the input in lsValue and copies it across.
                If frmCombo.PickSQL(lsSQL, "", Me.txtShipTime.Text, "", "") = False Then
                    Exit Sub
                End If

            Case Else
                If frmANumKey.ShowInput2(lsValue, "", "") = False Then
                    Exit Sub
                End If

                ctlThis.Text = lsValue
        End Select

        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens the on-screen keyboard on a single click only when msStartOSK601 is "Y". Double-click
    ''' uses the keypad instead.
    ''' </summary>
    Private Sub txtTEL1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTEL1.Click
        If Me.msStartOSK601 = "Y" Then
            Call startOSK()
        End If
    End Sub
    ''' <summary>
    ''' Replaces the whole phone number with the keypad entry, and a cancel keeps the old text.
    ''' txtTEL2 and both ship phone boxes work the same way.
    ''' </summary>
    Private Sub txtTEL1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTEL1.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If frmANumKey.ShowInput2(lsValue, "", "") = False Then
            Exit Sub
        End If

        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    Private Sub txtTEL2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTEL2.Click
        If Me.msStartOSK601 = "Y" Then
            Call startOSK()
        End If
    End Sub
    Private Sub txtTEL2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTEL2.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If frmANumKey.ShowInput2(lsValue, "", "") = False Then
            Exit Sub
        End If
        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' Under IXLATO the code is chosen from a fixed list in a new frmCombo, and elsewhere it is
    ''' typed on the alphanumeric keypad.
    ''' </summary>
    Private Sub txtVIPNo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtVIPNo.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox
        Dim lform As frmCombo

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        ' IXLATO offers a fixed list of member and discount codes instead of free keypad entry.
        If gvCustApp = "IXLATO" Then
            lsValue = ""
            ' Each fgCode row is a code, a tab, then its label, and SelectItem returns the chosen
            ' code in lsValue.
            lform = New frmCombo
            Call lform.fgCode.AddItem("DP" & vbTab & "異業合作")
            Call lform.fgCode.AddItem("CM" & vbTab & "老顧客")
            Call lform.fgCode.AddItem("OG" & vbTab & "金級會員")
            Call lform.fgCode.AddItem("OP" & vbTab & "鉑金會員")
            Call lform.fgCode.AddItem("OS" & vbTab & "員工9折")
            Call lform.fgCode.AddItem("CA" & vbTab & "信用卡9折")
            Call lform.fgCode.AddItem("CB" & vbTab & "95折活動")
            Call lform.fgCode.AddItem("CC" & vbTab & "9折活動")
            Call lform.fgCode.AddItem("OSA" & vbTab & "員工85折")
            Call lform.fgCode.AddItem("OSB" & vbTab & "員工8折")
            Call lform.fgCode.AddItem("OSC" & vbTab & "員工75折")
            Call lform.fgCode.AddItem("CD" & vbTab & "85折活動")
            Call lform.fgCode.AddItem("CE" & vbTab & "8折活動")
            Call lform.fgCode.AddItem("CF" & vbTab & "75折活動")
            ' Cancelling the IXLATO list clears the field, while cancelling the keypad below keeps
            ' the old value.
            If lform.SelectItem(lsValue, "", "", "") = False Then
                ctlThis.Text = ""
                Exit Sub
            End If
            ctlThis.Text = lsValue
        Else
            If frmANumKey.ShowInput2(lsValue, "", "") = False Then
                Exit Sub
            End If
            ctlThis.Text = lsValue
        End If
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same keypad entry as the customer phone boxes, applied to the ship phone.
    ''' </summary>
    Private Sub txtShipTEL1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipTEL1.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If frmANumKey.ShowInput2(lsValue, "", "") = False Then
            Exit Sub
        End If
        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub
    Private Sub txtShipTEL2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipTEL2.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If frmANumKey.ShowInput2(lsValue, "", "") = False Then
            Exit Sub
        End If
        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' The paid amount uses the numeric keypad frmNumKey.ShowInput rather than the alphanumeric
    ''' one, and it is disabled under IXLATO.
    ''' </summary>
    Private Sub txtPayedAmt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPayedAmt.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)

        ' For IXLATO the paid amount cannot be entered here.
        If gvCustApp = "IXLATO" Then
            Exit Sub
        End If

        If frmNumKey.ShowInput(lsValue, "", "") = False Then
            Exit Sub
        End If

        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' A typed amount replaces the computed total until the next item add recalculates it through
    ''' CalcTAmt.
    ''' </summary>
    Private Sub txtAmt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAmt.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Dim lsValue As String = ""
        Dim ctlThis As System.Windows.Forms.TextBox

        ctlThis = TryCast(eventSender, System.Windows.Forms.TextBox)
        If frmNumKey.ShowInput(lsValue, "", "") = False Then
            Exit Sub
        End If

        ctlThis.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc(ctlThis.Name & "_DoubleClick")
        Resume Next
        Exit Sub
    End Sub

    Private Sub txtAmt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAmt.TextChanged

    End Sub

    ''' <summary>
    ''' Offers the PayType codes from xxCode sorted by code and writes the chosen code into
    ''' txtPayType.
    ''' </summary>
    Private Sub txtPayType_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPayType.DoubleClick
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsValue As String = ""

        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'PayType'"
        vSQL = vSQL & " Order by Code "
        If frmCombo.PickSQL(vSQL, "", lsValue, bmBase._T("代碼", ""), bmBase._T("付款方式", "")) = False Then
            Exit Sub
        End If

        Me.txtPayType.Text = lsValue
        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc("txtPayType_DoubleClick")
        Resume Next
        Exit Sub
    End Sub


    ''' <summary>
    ''' Switches between tab 0 and tab 1, moves focus to the list or back to this button, and clears
    ''' any earlier message.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""
        Me.lblMsg.Text = ""

        If Me.TabPage.SelectedIndex = 0 Then
            Me.TabPage.SelectedIndex = 1
            Me.fgList.Focus()
        Else
            Me.TabPage.SelectedIndex = 0
            Me.cmdBrowse.Focus()
        End If

        On Error Resume Next


        Exit Sub
ErrHandler:
        bmBase.ErrorProc("cmdBrowse_Click")
        Resume Next
        Exit Sub

    End Sub
    Private Sub fgList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgList.Click

    End Sub

    ''' <summary>
    ''' Double-clicking a list row acts like pressing Browse, and only while that button is enabled.
    ''' Errors are ignored here.
    ''' </summary>
    Private Sub fgList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgList.DoubleClick
        On Error Resume Next
        If Me.cmdBrowse.Enabled Then
            Call Me.cmdBrowse.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' In browse mode, moving to another list row redisplays the details through DataDisp(0) and
    ''' scrolls that row into view.
    ''' </summary>
    Private Sub fgList_RowColChange1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgList.RowColChange
        On Error GoTo ErrHandler
        ' Static keeps the last row shown across calls, so moving to another column of the same
        ' row does not reload the details.
        Static vLastRow As Integer
        If mvFormMode <> "BROWSEMODE" Then
            ' A row selected outside browse mode (a saved or copied order) is the one the details show.
            vLastRow = Me.fgList.Row
            Exit Sub
        End If

        ' Outside browse mode only the row is recorded, so returning to browse mode on that row
        ' does not display it again.
        If vLastRow <> Me.fgList.Row Then
            Call DataDisp(0)
            vLastRow = Me.fgList.Row
        End If

        ' ShowCell scrolls the grid so that the current row is visible.
        If Me.fgList.RowIsVisible(Me.fgList.Row) = False Then
            Call Me.fgList.ShowCell(Me.fgList.Row, 0)
        End If


        On Error Resume Next
        Exit Sub
ErrHandler:
        bmBase.ErrorProc("fgList_RowColChange")
        Resume Next
        Exit Sub
    End Sub

    Private Sub cmdSendOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSendOrder.Click

        On Error GoTo ErrHandler
        Dim lsProcName As String = ""
        Dim lsSQL As String = ""

        ' The folder is listed first, as the auto-send paths do, then SendOrderProc does all the
        ' sending. Any fault it raises is reported by the handler below.
        ListDirPOfiles(textSendDir.Text, fgFile)
        Call SendOrderProc()

        On Error Resume Next
        Exit Sub
' Any fault raised by ListDirPOfiles or SendOrderProc is reported under this handler's name, and
' execution then resumes at the next statement.
ErrHandler:
        bmBase.ErrorProc("cmdSendOrder_Click")
        Resume Next
        Exit Sub
    End Sub
End Class
