' Handles the save, cancel, query, edit-lock, delete and void actions of the order maintenance
' form, working on the order header (PO_H), its item lines (PO_I) and the fgList browse grid.
' Saving runs DataCheck, then MoveData, then one transaction that updates the header, deletes
' every item line and writes them again through ExecAddItems. Whether an order may be edited
' depends on a day window read from the POShipDateCheck parameter, with extra rules per
' bmBK3.gvCustApp value. Delete either removes the rows or voids the order, depending on
' msVOIDMODE. A void zeroes the order, regenerates its PO file and, for split-delivery orders,
' voids the linked sub-orders too.
Imports C1.Win.C1FlexGrid


Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    '0800913 add Bom Items

    Private Function DataCheck() As Boolean
        '傳回 True 為必要資料均已輸入
        '      False 為尚有必要資料未輸入
        On Error GoTo DataCheckErr
        ' Returns True only when every required field passes; each failed check shows a message,
        ' moves focus to the offending box and exits early.
        Dim lsCurDate As String
        '0810918
        Dim ldDeposit As Decimal, ldAmt As Decimal

        lblMsg.Text = ""
        ' Defaults to False, so any early Exit Function, or an error routed to DataCheckErr,
        ' reports the data as incomplete.
        DataCheck = False

        ' In 5G mode an empty ship date is filled in, not rejected: today plus 364 days, a day
        ' short of a year ahead.
        If msMode5G = "Y" Then
            lsCurDate = bmBase.FormatFS(DateAdd("d", 364, Date.Today()), "yyyy/MM/dd")
            If txtShipDate.Text = "" Then
                txtShipDate.Text = lsCurDate
            End If
        End If

        ' A ship date is required unless the ship term is "分批交貨" (split delivery), where the dates
        ' belong to the sub-orders.
        If txtShipDate.Text = "" And txtShipTerm.Text <> bmBase._T("分批交貨", "") Then
            vMsg = bmBase._T("需輸入交貨日期", "")
            frmMsg.ShowMsg(vMsg, "", False) '0810923
            txtShipDate.Focus()
            Exit Function
        End If

        ' Check_ShipDate shows its own message on failure, so nothing more is shown here.
        If txtShipTerm.Text <> bmBase._T("分批交貨", "") Then
            If Not Check_ShipDate(txtShipDate.Text) Then
                Exit Function
            End If
        End If
        ' Every check from here to End Select runs only for the "STL" application; other values
        ' skip straight to success.
        Select Case bmBK3.gvCustApp
            Case "STL"
                If txtAddr.Text <> "" Then
                    ' InStr returns 0 when "@" is absent, so any non-empty address without it is
                    ' rejected.
                    If InStr(txtAddr.Text, "@") < 1 Then
                        vMsg = bmBase._T("EMail欄沒有輸入@", "")
                        frmMsg.ShowMsg(vMsg, "", False) '0810923
                        txtAddr.Focus()
                        Exit Function
                    End If
                End If
                ' An empty tax ID is allowed; a non-empty one must be exactly 8 characters and
                ' also pass IsNumeric.
                If txtUBNo.Text <> "" Then
                    If Len(txtUBNo.Text) <> 8 Then
                        vMsg = bmBase._T("統編欄需輸入8碼數字", "")
                        frmMsg.ShowMsg(vMsg, "", False) '0810923
                        txtUBNo.Focus()
                        Exit Function
                    End If
                    If Not IsNumeric(txtUBNo.Text) Then
                        vMsg = bmBase._T("統編欄需輸入8碼數字", "")
                        frmMsg.ShowMsg(vMsg, "", False) '0810923
                        txtUBNo.Focus()
                        Exit Function
                    End If
                End If
                If txtOrderType.Text = "" Then
                    vMsg = bmBase._T("需輸入訂單類型", "")
                    frmMsg.ShowMsg(vMsg, "", False) '0810923
                    txtOrderType.Focus()
                    Exit Function
                ElseIf txtTEL1.Text & txtTEL2.Text = "" Then
                    vMsg = bmBase._T("需輸入手機或電話", "")
                    frmMsg.ShowMsg(vMsg, "", False) '0810923
                    txtTEL2.Focus()
                    Exit Function
                End If

                If txtINVType.Text = "" Then
                    vMsg = bmBase._T("需輸入發票類型", "")
                    frmMsg.ShowMsg(vMsg, "", False) '0810923
                    txtINVType.Focus()
                    Exit Function
                End If

                If txtCustName.Text = "" Then
                    vMsg = bmBase._T("需輸入訂貨人姓名", "")
                    frmMsg.ShowMsg(vMsg, "", False) '0810923
                    txtCustName.Focus()
                    Exit Function
                End If
                If txtShipTerm.Text = "" Then
                    vMsg = bmBase._T("需輸入交貨方式", "")
                    frmMsg.ShowMsg(vMsg, "", False) '0810923
                    txtShipTerm.Focus()
                    Exit Function
                Else
                    ' Home delivery ("宅配") also needs a delivery time.
                    If txtShipTerm.Text = "宅配" Then
                        If txtShipTime.Text = "" Then
                            vMsg = "宅配訂單需輸入交貨時間"
                            frmMsg.ShowMsg(vMsg, "", False) '0810923
                            txtShipTime.Focus()
                            Exit Function
                        End If
                    End If
                End If
                ' Receiver name and phone are needed only when the order ships as a single
                ' delivery.
                If txtShipTerm.Text <> bmBase._T("分批交貨", "") Then
                    If txtShipCustName.Text = "" Then
                        vMsg = bmBase._T("需輸入收貨人姓名", "")
                        frmMsg.ShowMsg(vMsg, "", False) '0810923
                        txtShipCustName.Focus()
                        Exit Function
                    End If
                    If txtShipTEL1.Text & txtShipTEL2.Text = "" Then
                        vMsg = bmBase._T("需輸入收貨人手機或電話", "")
                        frmMsg.ShowMsg(vMsg, "", False) '0810923
                        txtShipTEL2.Focus()
                        Exit Function
                    End If
                End If
                ' When an order marked deposit-paid ("已付訂") is edited, the status is cleared and
                ' the clear mark unchecked if the paid amount no longer covers the total. Example:
                ' paid 500 against an amount of 800 clears it, and paid 800 keeps it. This changes
                ' the form before the save.
                If mvFormMode = "UPDATEMODE" Then
                    If txtStatus.Text = "已付訂" Then           '0810918
                        ldDeposit = ValFS(txtPayedAmt.Text)
                        ldAmt = ValFS(txtAmt.Text)
                        If ldDeposit < ldAmt Then
                            txtStatus.Text = ""
                            chkClearMark.Checked = False
                        End If
                    End If
                End If
        End Select
        DataCheck = True
        Exit Function
DataCheckErr:
        ErrorProc("DataCheck")       '0810912
        Exit Function
        Resume Next
    End Function
    Private Sub RefreshFGListRow()
        On Error GoTo RefreshFGListRowErr
        Dim lsData As String

        ' A new record has no grid row yet, so a placeholder row (RNo 0, empty order number,
        ' tab-separated) is appended and selected for FGLoadRow to fill.
        If mvFormMode = "ADDNEWMODE" Then
            lsData = "0" & Chr(9)                         'Rno
            lsData = lsData & "" & Chr(9)                   'OrderNo
            fgList.AddItem(lsData)
            fgList.Row = fgList.Rows - 1
        End If
        Dim osData = fgList.Row
        ' The selected grid row is reloaded from the database by the RNo in txtRNo, so the grid
        ' shows what was stored, not what was typed.
        vSQL = mvQuerySQL & " Where RNo = " & System.Convert.ToInt32(ValFS(txtRNo.Text))
        ' The message shows the position as "row/total", where Rows - 1 leaves out the header row.
        GridFunc.FGLoadRow(fgList, vSQL, 0)

        '0810912+
        lblMsg.Text = _T("第", "") & fgList.Row & "/" & fgList.Rows - 1 & _T("筆資料", "")

RefreshFGListRowExit:
        On Error Resume Next
        Exit Sub
RefreshFGListRowErr:
        ErrorProc("RefreshFGListRow") '0810912-
        Resume RefreshFGListRowExit
        Resume Next
    End Sub
    Private Function ExecUpdate()
        Dim lbTransStarted As Boolean
        On Error GoTo ExecUpdateErr
        Dim lsSQL As String

        '0810918
        Dim loPOH As PO_H

        ' False until the transaction commits; every other path returns False.
        ExecUpdate = False

        ' Validation runs first and may change txtStatus and chkClearMark before MoveData copies
        ' the form into the header object.
        If Not DataCheck() Then
            Exit Function
        End If

        loPOH = New PO_H                           '0810918
        ' A MoveData failure exits before any transaction starts, so nothing is rolled back.
        If Not MoveData(loPOH) Then
            GoTo ExecUpdateExit
        End If

        ' The header update, the item deletion and the item re-insert all share this transaction.
        FitsDB.goFC.BeginTrans()
        lbTransStarted = True

        If Not loPOH.Update(FitsDB.goFC) Then
            GoTo ExecUpdateExit
        End If
        ' Item lines are replaced as a whole: all lines of the order are deleted and ExecAddItems
        ' writes the current grid again.
        lsSQL = "Delete From PO_I Where orderno = " & bmBase.QuotStr(txtOrderNo.Text, False)
        FitsDB.goFC.Execute(lsSQL, 0)
        bmBase.DoEvents()
        ' On item failure the failure is only logged and the transaction is left open, so the exit
        ' block rolls it back.
        If Not ExecAddItems() Then
            FitsDB.goFC.WriteAPLog(App.EXEName, "ExecAddNew", bmBase._T("訂單明細無法寫入", ""))
        Else
            FitsDB.goFC.CommitTrans()
            lbTransStarted = False

            ExecUpdate = True                   '0810912
        End If
' Rollback happens whenever lbTransStarted is still True. That covers a failed header update, a
' failed item insert, and any error sent here through ExecUpdateErr.
ExecUpdateExit:              '0810923
        On Error Resume Next
        If lbTransStarted Then
            FitsDB.goFC.RollbackTrans()
        End If
        Exit Function
ExecUpdateErr:
        ErrorProc("ExecUpdate")             '0810912
        Resume ExecUpdateExit
        Resume Next
    End Function
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo cmdCancelErr
        Dim msSQL As String = "", lsFrnID As String = ""

        lblMsg.Text = ""

        ' Cancelling an add returns to the first listed record if the grid has data, and to the
        ' initial state if it is empty. Cancelling an update redisplays the stored record and
        ' clears the edit state.
        Select Case mvFormMode
            Case "ADDNEWMODE"
                If fgList.Rows > 1 Then
                    Call DataDisp(0)
                    Call SetBrowseMode()
                Else
                    SetInitMode()
                End If
            Case "UPDATEMODE"
                DataDisp(0)
                Call ExecLockRelease()      '0810326
                SetBrowseMode()
        End Select

cmdCancelExit:
        On Error Resume Next
        Exit Sub
cmdCancelErr:               '0810923
        ErrorProc("cmdCancel_Click")
        Resume cmdCancelExit
        Resume Next
    End Sub
    Public Function Check_ShipDate(ByVal psShipDate As String) As Boolean
        On Error GoTo Check_ShipDateErr
        Dim ldShipDate As Date
        Dim lsSetting As String = "", liDays As String
        Dim lsVB As String

        Check_ShipDate = False
        ' POShipDateCheck gives the protected window in days. A missing parameter yields 0, which
        ' turns the date check off.
        If Not FitsDB.goFC.GetParamValue("POShipDateCheck", lsSetting) Then
            liDays = 0
        Else
            liDays = bmBase.ValFS(lsSetting)
        End If
        Select Case bmBK3.gvCustApp
            Case "STL"
                ' For "STL", the ACCGM group or user passes without any date check.
                If (gGrpID = "ACCGM" Or gUserID = "ACCGM") Then
                    Check_ShipDate = True
                    Exit Function
                End If

        End Select
        ' Rejects ship dates within liDays of today, and past dates too, since DateDiff is then
        ' negative. Example: with liDays 3, a date 2 days ahead gives 2 <= 3 and is refused, while
        ' 5 days ahead is allowed.
        If liDays > 0 And psShipDate <> "" Then
            ldShipDate = bmBase.CVDate(psShipDate)
            If DateDiff("d", Date.Today(), ldShipDate) <= liDays Then
                lsVB = "交貨日期在" & liDays & "天內, 不能修改"
                frmMsg.ShowMsg(lsVB, "", False)
                Exit Function
                '0810304
            End If
        End If
        Check_ShipDate = True
Check_ShipDateExit:
        On Error Resume Next
        Exit Function
Check_ShipDateErr:
        ErrorProc("Check_ShipDate")
        Resume Check_ShipDateExit
        Resume Next
    End Function
    Private Function ExecLockEdit()
        On Error GoTo ExecLockEditErr
        Dim ldShipDate As Date
        Dim lsSetting As String = "", liDays As String
        Dim lsVB As String, lsStr As String

        ExecLockEdit = False

        ' Same day window as Check_ShipDate, applied to the stored ship date before edit mode is
        ' entered.
        If Not FitsDB.goFC.GetParamValue("POShipDateCheck", lsSetting) Then
            liDays = 0
        Else
            liDays = bmBase.ValFS(lsSetting)
        End If

        Select Case bmBK3.gvCustApp
            Case "MILK"
                ' For "MILK", an order already picked up ("已取貨") can never be edited, whatever its
                ' date.
                If txtStatus.Text = "已取貨" Then
                    vMsg = "本訂單已取貨,無法修改"
                    frmMsg.ShowMsg(vMsg, "", False)
                    Exit Function
                End If
            Case "STL"
                ' The ACCGM bypass returns before the date window is checked.
                If (gGrpID = "ACCGM" Or gUserID = "ACCGM") Then
                    ExecLockEdit = True
                    Exit Function
                End If
        End Select

        ' The date is trimmed so that a box holding only spaces counts as empty and skips the
        ' check.
        lsStr = Trim(txtShipDate.Text)
        If liDays > 0 And lsStr <> "" Then
            ldShipDate = bmBase.CVDate(lsStr)
            If DateDiff("d", Date.Today(), ldShipDate) <= liDays Then
                lsVB = "交貨日期在" & liDays & "天內, 不能修改"
                '0810923+
                frmMsg.ShowMsg(lsVB, "", False)
                Exit Function
                '0810304
            End If
        End If
        ExecLockEdit = True
        Exit Function

' Errors report that editing is not allowed.
ExecLockEditErr:            '0810923
        ErrorProc("ExecLockEdit")   '0810304
        Exit Function
        Resume Next
    End Function
    Private Sub ExecLockRelease()
        On Error GoTo ExecLockReleaseErr

        ' Clears the per-edit fields held by the form, so a later edit starts without values left
        ' over from a cancelled one.
        mbUpdateS2 = False
        msUpdOrderNo = ""
        msOItemName = ""                    '0800913 add Bom Items
        msChgItemName = ""
        msChgItemCode = ""
        Exit Sub
ExecLockReleaseErr:
        ErrorProc("ExecLockRelease")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        On Error GoTo cmdQueryErr
        Dim msSQL As String = "", lsFrnID As String = ""

        lblMsg.Text = ""

        ' The button is disabled and the wait cursor shown while the query runs. The exit block
        ' restores both, on error too.
        Me.Cursor = Cursors.WaitCursor '0810311
        cmdQuery.Enabled = False

        ' A failed query puts focus back on the query button.
        If ExecQuery() = False Then
            cmdQuery.Focus()
        End If

cmdQueryExit:
        On Error Resume Next
        Me.Cursor = Cursors.Default '0810311
        cmdQuery.Enabled = True '0810313
        Exit Sub
cmdQueryErr:            '0810923
        ErrorProc("cmdQuery_Click")
        Resume cmdQueryExit
        Resume Next
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        On Error GoTo cmdUpdateErr
        Dim msSQL As String = ""

        Dim lsOrderNo As String = ""

        lblMsg.Text = ""

        ' Orders of type "MD" are edited in fmMDOrder. This form then stays in browse mode.
        If txtOrderType.Text = "MD" Then
            lsOrderNo = txtOrderNo.Text
            Call fmMDOrder.ShowForm(lsOrderNo)
        Else
            ' Edit mode is entered only after ExecLockEdit allows it; the first tab is then shown.
            If ExecLockEdit() = True Then
                SetUpdateMode()
                TabPage.SelectedIndex = 0
            End If
        End If

cmdUpdateExit:
        On Error Resume Next
        Exit Sub
cmdUpdateErr:   '0810923
        ErrorProc("cmdUpdate_Click")
        Resume cmdUpdateExit
        Resume Next
    End Sub
    Private Function ExecDelete()
        On Error GoTo ExecDeleteErr
        Dim lsSQL As String
        ExecDelete = False

        ' The deletion is logged before the rows are removed, so the log names the order even if a
        ' delete fails.
        WriteLog(_T("刪除訂單", "") & ":" & txtOrderNo.Text)
        bmADODB.WriteAPLog(App.EXEName, _T("刪除訂單", ""), txtOrderNo.Text, Nothing)

        ' The header and then all its item lines are deleted by order number. True is returned
        ' only if both statements run without raising an error.
        lsSQL = "Delete From PO_H Where orderno = " & bmBase.QuotStr(txtOrderNo.Text, False)
        FitsDB.goFC.Execute(lsSQL, 0)
        lsSQL = "Delete From PO_I Where orderno = " & bmBase.QuotStr(txtOrderNo.Text, False)
        FitsDB.goFC.Execute(lsSQL, 0)
        ExecDelete = True
ExecDeleteExit:
        On Error Resume Next
        Exit Function
ExecDeleteErr:              '0810923
        ErrorProc("ExecDelete")     '0810913
        Resume ExecDeleteExit
        Resume Next
    End Function
    Private Function ExecVOID_SubOrder(ByVal psOrderNo) As Object
        On Error GoTo ExecVOID_SubOrderErr
        Dim loRS As FitsRS, lsSQL As String
        Dim lsOrderNo As String
        '0801203
        ExecVOID_SubOrder = False
        ' Sub-orders are the headers whose invCustName holds the parent order number. Each one is
        ' zeroed line by line, marked voided ("已作廢") with a fixed remark, and has its PO file
        ' regenerated.
        lsSQL = "select distinct orderno from po_h where invCustName = " & _
               bmBase.QuotStr(psOrderNo, False)
        '0810920
        loRS = FitsDB.goFC.Execute(lsSQL, 0)
        Do Until loRS.EOF
            lsOrderNo = loRS("OrderNo") & ""

            lsSQL = "update po_i set qty = 0 "
            lsSQL = lsSQL & " , amt = 0 "
            lsSQL = lsSQL & " , remark = '母單作廢:子單自動作廢' "
            lsSQL = lsSQL & " , upddate = " & bmBase.gGetDate
            lsSQL = lsSQL & " where orderno = " & bmBase.QuotStr(lsOrderNo, False)
            FitsDB.goFC.Execute(lsSQL, 0)

            lsSQL = "update po_h set amt = 0 "
            lsSQL = lsSQL & " , miscamt = 0 "
            lsSQL = lsSQL & " , payedamt = 0 "
            lsSQL = lsSQL & " , status = '已作廢' "
            lsSQL = lsSQL & " , remark = '母單作廢:子單自動作廢' "
            lsSQL = lsSQL & " , upddate = " & bmBase.gGetDate
            lsSQL = lsSQL & " where orderno = " & bmBase.QuotStr(lsOrderNo, False)
            FitsDB.goFC.Execute(lsSQL, 0)

            Call GenPOFile(textSendDir.Text, lsOrderNo) '0810303
            loRS.MoveNext()
        Loop

        ' With auto-send on, the send folder is listed and sent once, after all sub-order files
        ' are written.
        If chkAutoSendPO.Checked Then
            ListDirPOfiles(textSendDir.Text, fgFile)
            SendOrderProc()
        End If
        '0801203+
        ExecVOID_SubOrder = True
ExecVOID_SubOrderExit:
        On Error Resume Next
        Exit Function
ExecVOID_SubOrderErr:               '0810923
        ErrorProc("ExecVOID_SubOrder")
        Resume ExecVOID_SubOrderExit
        Resume Next
        '0801203-
    End Function
    Private Function ExecVOID()
        On Error GoTo ExecVOIDErr
        Dim loRS As FitsRS
        Dim i As Integer, ldAmt As Decimal, liQty As Integer
        Dim lsRemark As String, lsSQL As String, liRNo As Integer
        Dim lsOrderNo As String
        Dim lsTermCode As String = "", lsOrderNo2 As String, lsStatus As String
        Dim lsMsg As String, lsVB As String

        ExecVOID = False

        ' An order that is already voided is refused before any prompt or database change.
        If txtStatus.Text = _T("已作廢", "") Then       '0810928
            lsMsg = _T("本單已作廢", "")                   '0810928
            frmMsg.ShowMsg(lsMsg, "", False)                  '0810928
            Exit Function                                 '0810928
        End If

        '0801203+
        '0810928+
        If txtShipTerm.Text = "分批交貨" And bmBK3.gvCustApp = "STL" Then
            ' For an "STL" split-delivery parent, the void is refused if any sub-order has been
            ' picked up. The check runs before anything is written.
            lsVB = "select OrderNo, Status from po_h " & _
                " where orderno in " & _
                " ( select distinct orderno from po_h where invCustName = " & _
               bmBase.QuotStr(txtOrderNo.Text, False) & "  ) "
            loRS = FitsDB.goFC.Execute(lsVB, 0)
            Do Until loRS.EOF
                lsStatus = loRS("Status") & ""
                lsOrderNo2 = loRS("OrderNo") & ""
                If lsStatus = "已取貨" Then
                    lsMsg = "子單已取貨,無法作廢"
                    frmMsg.ShowMsg(lsMsg, "", False)
                    Exit Function
                End If
                loRS.MoveNext()
            Loop
        End If

        ' If VOIDNOTE codes exist, the reason must be picked from them, and cancelling the pick
        ' aborts the void. Otherwise the reason is typed in, and cancelling that only leaves the
        ' reason empty; the void still goes ahead.
        lsVB = "Select code from xxcode where upper(codetype) = 'VOIDNOTE' "

        loRS = FitsDB.goFC.Execute(lsVB, 0)
        If Not loRS.EOF Then
            If frmCombo.PickRST(loRS, "", lsTermCode, _T("代碼", ""), _T("作廢原因", "")) = False Then  '0810315-0810928
                Exit Function
            End If
        Else
            If frmANumKey.ShowInput2(lsTermCode, _T("請輸入作廢原因", ""), "") = False Then
                lsTermCode = ""
            End If
        End If

        WriteLog(_T("作廢訂單", "") & ":" & txtOrderNo.Text)
        bmADODB.WriteAPLog(App.EXEName, _T("作廢訂單", ""), txtOrderNo.Text, Nothing)

        lsOrderNo = txtOrderNo.Text

        Me.Cursor = Cursors.WaitCursor
        '0809219
        For i = 1 To fgItem.Rows - 1
            ' Each item line is zeroed in both the database (by its RNo) and the grid. The old
            ' quantity and amount are kept in the remark as "qty/amt/remark", cut to 40
            ' characters. Example: quantity 3, amount 150 and remark "gift" become "3/150/gift".
            liRNo = System.Convert.ToInt32(ValFS(fgItem.Item(i, FGITEM_RNo)))
            liQty = System.Convert.ToInt32(ValFS(fgItem.Item(i, FGITEM_Qty)))
            ldAmt = ValFS(fgItem.Item(i, FGITEM_Amt))
            lsRemark = fgItem.Item(i, FGITEM_Remark)

            lsRemark = liQty & "/" & ldAmt & "/" & lsRemark

            If Len(lsRemark) > 40 Then
                lsRemark = LeftFS(lsRemark, 40)
            End If

            lsSQL = "update po_i set qty = 0 "
            lsSQL = lsSQL & " , amt = 0 "
            lsSQL = lsSQL & " , remark =  " & bmBase.QuotStr(lsRemark, False)
            lsSQL = lsSQL & " , upddate = " & bmBase.gGetDate
            lsSQL = lsSQL & " where rno = " & liRNo
            fgItem.Item(i, FGITEM_Qty) = 0
            fgItem.Item(i, FGITEM_Amt) = 0
            fgItem.Item(i, FGITEM_Remark) = lsRemark

            FitsDB.goFC.Execute(lsSQL, 0)

        Next
        ' The header is zeroed by RNo, and its remark becomes "reason>old remark".
        liRNo = System.Convert.ToInt32(ValFS(txtRNo.Text))
        lsRemark = lsTermCode & ">" & txtRemark.Text
        lsSQL = "update po_h set amt = 0 "
        lsSQL = lsSQL & " , miscamt = 0 "
        lsSQL = lsSQL & " , payedamt = 0 "
        lsSQL = lsSQL & " , status = '已作廢' "
        lsSQL = lsSQL & " , remark =  " & bmBase.QuotStr(lsRemark, False)
        lsSQL = lsSQL & " , upddate = " & bmBase.gGetDate
        lsSQL = lsSQL & " where rno = " & liRNo
        FitsDB.goFC.Execute(lsSQL, 0)
        ' The form fields are set to the voided values before RefreshFGListRow reloads the grid
        ' row from the database.
        txtAmt.Text = "0"                                       '0810928
        txtMiscAmt.Text = "0"
        txtPayedAmt.Text = "0"                                      '0810928
        txtStatus.Text = _T("已作廢", "")                             '0810928
        Call RefreshFGListRow()                                  '0810928
        bmBase.DoEvents()
        bmBase.Pause(0.2) '0810313

        ' The PO file is regenerated for the voided parent, after the short pause, and sent at
        ' once if auto-send is on.
        Call GenPOFile(textSendDir.Text, lsOrderNo) '0810303
        If chkAutoSendPO.Checked Then
            ListDirPOfiles(textSendDir.Text, fgFile)
            SendOrderProc()
        End If

        '0810928+
        If txtShipTerm.Text = "分批交貨" And bmBK3.gvCustApp = "STL" Then
            ' Sub-orders are voided only after the parent's changes are written, so a failure here
            ' returns False with the parent already voided.
            If ExecVOID_SubOrder(lsOrderNo) = False Then GoTo ExecVOIDExit
        End If
        '0810928-
        '0801203-
        ExecVOID = True
ExecVOIDExit:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Function
ExecVOIDErr:            '0810923
        ErrorProc("ExecVOID")       '0810302
        Resume ExecVOIDExit
        Resume Next
    End Function

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo cmdDeleteErr
        Dim lsMsg As String = "", lsSQL As String = ""

        lblMsg.Text = ""
        ' The button is disabled for the duration and re-enabled in the exit block.
        cmdDelete.Enabled = False

        ' Rows <= 1 means the grid holds only its header row.
        If fgList.Rows <= 1 Then
            lsMsg = _T("沒有資料 ", "")
            lblMsg.Text = lsMsg
            Exit Sub
        End If

        lsMsg = _T("確定要", "") & Me.cmdDelete.Text & _T("本筆資料嗎", "")

        If Not frmSure.ShowMsg(lsMsg, "", True) = True Then
            GoTo cmdDeleteExit
        End If

        ' In void mode ("Y") the record stays in the grid with its new status. Otherwise it is
        ' deleted and its grid row removed.
        Select Case msVOIDMODE
            Case "Y"                                                             '0810928
                If ExecVOID() = False Then                                 '0810923
                    lsMsg = _T("處理失敗", "")
                    frmMsg.ShowMsg(lsMsg, "", False) '0810923
                End If

            Case Else
                If ExecDelete() = False Then                                 '0810923
                    lsMsg = _T("處理失敗", "")
                    frmMsg.ShowMsg(lsMsg, "", False) '0810923
                Else
                    ' After removal the same index is selected, which is the next record, unless
                    ' the last row was removed. Example: with 5 records (Rows 6), deleting record
                    ' 5 leaves Rows 5, and 5 > 4 selects row 4. An emptied grid returns to the
                    ' initial state.
                    Dim liRow = fgList.Row
                    fgList.RemoveItem(fgList.Row)
                    If fgList.Rows <= 1 Then
                        SetInitMode()
                        Exit Sub
                    End If
                    If liRow > fgList.Rows - 1 Then
                        fgList.Row = fgList.Rows - 1
                    Else
                        fgList.Row = liRow
                    End If
                    Call DataDisp(0)
                    fgList.RowSel = fgList.Row
                    Me.fgList.Focus()
                End If
        End Select

cmdDeleteExit:
        On Error Resume Next
        '0810302+
        cmdDelete.Enabled = True
        Exit Sub
        '0810302-
cmdDeleteErr:   '0810913
        ErrorProc("cmdDelete_Click")
        Resume cmdDeleteExit
        Resume Next
    End Sub

    Private Sub txtUpdDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpdDate.TextChanged

    End Sub

    Private Sub lbl07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl07.Click

    End Sub

End Class
