' Prints and marks orders from the fgList grid on this order form. The order-list button reads
' every data row and builds cells separated by '#' with each row ending in ';'. It sends each row
' both to the preview table and to frmPrint through AddFGLine, then adds a totals row and four
' summary lines. The TM88 button works only on selected rows; for the SP customer build it writes
' a shipped status to po_h and then shows the same change in the grid. The order button prints the
' current order in one or two copies, either to the TM printer, through the STL routine, or as a
' half-page layout. Each handler reports errors through ErrorProc.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    Private Sub cmdPrintOrderList2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintOrderList2.Click
        On Error GoTo ErrorHandler
        Dim lvAction, lvMsg As String
        lvAction = "" : lvMsg = ""
        ' Row 0 is the grid header, so a grid holding only that row prints nothing.
        If fgList.Rows <> 1 Then
            Dim lvFAmount As Decimal
            Dim lvLine, lvSpec, lvTitle As Object
            lvSpec = "" : lvTitle = ""
            ' Holds ten '#'-separated column entries, one for each title in lvTitle, each with an
            ' alignment mark and a width; data rows must supply exactly ten cells to match.
            lvSpec = "<1000#^1200#^1200#^1200#^800#<1200#<1200#>800#>1000#<1000;"
            lvTitle = _T("店別#訂單編號#訂單日期#交貨日期#時間#客戶#電話#訂金#總額#狀態;", "")
            Dim frmX As New frmPrint
            frmX.fvHeader = _T("訂單統計表", "") : frmX.fvProgID = App.EXEName : frmX.ResetPage(10)
            With frmX.vsp
                ' '#' splits the columns and ';' ends a row, which is how every lvLine below is
                ' built.
                .TableSep = "#;"
                .Orientation = 0
                .StartDoc()
                .TextAlign = 7
                frmX.AddFGLine("訂單統計表")
                .FontSize = 10
                .FontBold = False
                Dim lvPaid As Decimal
                Dim lvUnpaid As Decimal
                Dim lvAmt As Decimal
                Dim lvDeposit As Decimal
                Dim lvRealAmount As Decimal
                lvRealAmount = 0

                lvPaid = 0
                lvUnpaid = 0
                lvAmt = 0
                lvDeposit = 0
                Dim lvoStatus As Object
                lvLine = ""
                .TextAlign = 7
                .AddTable(lvSpec, "", lvTitle, "", Color.Yellow, True)
                frmX.AddFGLine(lvTitle)
                For I As Integer = 1 To fgList.Rows - 1
                    ' The grid text is turned into a Decimal, so a blank or non-numeric cell adds
                    ' nothing useful to the totals.
                    lvFAmount = ValFS(Format(fgList(I, FGLIST_Amt), ""))
                    lvLine = ""
                    lvLine = lvLine & fgList(I, FGLIST_StoreID) & "#" '店別
                    lvLine = lvLine & fgList(I, FGLIST_OrderNo) & "#" '訂單編號
                    lvLine = lvLine & fgList(I, FGLIST_OrderDate) & "#" '訂單日期
                    lvLine = lvLine & fgList(I, FGLIST_ShipDate) & "#" '訂單交貨日期
                    lvLine = lvLine & fgList(I, FGLIST_ShipTime) & "#" '送貨時間
                    lvLine = lvLine & fgList(I, FGLIST_CustName) & "#"
                    ' TEL1 is used when not blank; otherwise TEL2 is used.
                    If Trim(fgList(I, FGLIST_TEL1)) <> "" Then
                        lvLine = lvLine & fgList(I, FGLIST_TEL1) & "#"
                    Else
                        lvLine = lvLine & fgList(I, FGLIST_TEL2) & "#" '電話
                    End If

                    lvLine = lvLine & fgList(I, FGLIST_PayedAmt) & "#" '訂金
                    lvLine = lvLine & fgList(I, FGLIST_Amt) & "#" '總額
                    lvLine = lvLine & fgList(I, FGLIST_Status) & ";" '狀態  unpaid ,paid ,paiddeposit
                    '因為出現換行字,所以先不限定行數,
                    .AddTable(lvSpec, lvTitle, lvLine, "", "", True)
                    frmX.AddFGLine(lvLine)

                    ' Every row adds to the grand total. The status prefix then sends the same
                    ' amount to either the picked-up total or the not-picked-up total. For
                    ' example, rows of 500 (status starting "已取") and 300 (any other status) give
                    ' 800 in all, 500 picked up and 300 not picked up.
                    lvRealAmount = lvRealAmount + lvFAmount
                    lvoStatus = fgList(I, FGLIST_Status)
                    ' Only the first two characters of the status are compared, so any status that
                    ' starts with this prefix counts.
                    If Mid(lvoStatus, 1, 2) = _T("已取", "") Then
                        lvPaid = lvPaid + lvFAmount
                    Else
                        lvUnpaid = lvUnpaid + lvFAmount
                    End If
                    ' lvFAmount is reused here for the deposit. This must come after the status
                    ' split above, which still needs the row total.
                    lvFAmount = ValFS(Format(fgList(I, FGLIST_PayedAmt), ""))
                    lvAmt = lvAmt + lvFAmount
                    If Mid(lvoStatus, 1, 2) = _T("已付", "") Then
                        lvDeposit = lvDeposit + lvFAmount
                    End If
                Next
                ' The totals row keeps the ten-column shape: a label, six empty cells, the deposit
                ' sum, the amount sum and an empty status cell.
                lvLine = ""
                lvLine = lvLine & _T("合計#", "")
                lvLine = lvLine & "#" '訂單編號
                lvLine = lvLine & "#"
                lvLine = lvLine & "#"
                lvLine = lvLine & "#"
                lvLine = lvLine & "#"
                lvLine = lvLine & "#"
                lvLine = lvLine & lvAmt & "#" '訂金
                lvLine = lvLine & lvRealAmount & "#" '總額
                lvLine = lvLine & ";" '狀態  unpaid ,paid ,paiddeposit
                '因為出現換行字,所以先不限定行數,
                .AddTable(lvSpec, lvTitle, lvLine, "", "", True)
                frmX.AddFGLine(lvLine)
                .TextAlign = 6
                ' Leaves a gap below the table before the summary lines, which are formatted with
                ' gAmtFmt and not printed as raw Decimals like the totals row.
                .CurrentY = .CurrentY + 200
                lvLine = _T("總金額:", "") & FormatFS(lvRealAmount, gAmtFmt)
                .Paragraph = lvLine
                frmX.AddFGLine(lvLine)

                lvLine = _T("已付訂金總額:", "") & FormatFS(lvAmt, gAmtFmt)
                .Paragraph = lvLine
                frmX.AddFGLine(lvLine)

                lvLine = _T("己取貨總額:", "") & FormatFS(lvPaid, gAmtFmt)
                .Paragraph = lvLine
                frmX.AddFGLine(lvLine)

                lvLine = _T("未取貨總額:", "") & FormatFS(lvUnpaid, gAmtFmt)
                .Paragraph = lvLine
                frmX.AddFGLine(lvLine)

                .EndDoc()
            End With
            frmX.ShowDialog()
            frmX.Dispose()
        End If
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrintOrderList2_Click")
        Resume Next
    End Sub

    Private Sub cmdTM88List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTM88List.Click
        On Error GoTo ErrorHandler
        Dim lvAction, lvMsg As String
        lvAction = "" : lvMsg = ""

        Dim i As Object
        Dim lvRNo As Object
        ' The loop below overwrites i, so this first value from the current row is not used.
        i = fgList.Row

        Dim frmX As New frmVSPBlank
        Dim lvPrinter
        ' Uses the saved printer only when it is installed; otherwise the preview keeps its
        ' default device.
        lvPrinter = GetSetting("AP7", "KP", "CPrinter", "")
        If frmX.IsPrinterInstalled(lvPrinter) Then
            frmX.vsp.Device = lvPrinter
        End If
        For i = 1 To Me.fgList.Rows - 1 Step 1
            ' Rows that are not selected get no status change and no print log.
            If Not fgList.IsSelected(i) Then Continue For
            lvRNo = ValFS(fgList(i, FGLIST_RNo))

            Dim lvStatus As Object
            lvStatus = fgList(i, FGLIST_Status)
            If gvCustApp = "SP" Then
                ' Orders already marked picked up or shipped are not updated again, but they are
                ' still logged as printed below.
                If (lvStatus <> _T("已取貨", "") And lvStatus <> _T("已出貨", "")) Then
                    vSQL = " update po_h set Status = " & QuotStr(_T("已出貨", ""), False)
                    If cmdTM88List.Tag <> "" Then
                        ' Puts the button's Tag, in brackets, in front of the stored remark inside
                        ' the SQL itself, so the existing remark is kept.
                        vSQL = vSQL & " , Remark = " & QuotStr("[" & cmdTM88List.Tag & "]", False) & " + Remark "
                    End If
                    ' The database gets the typed user ID joined to the login ID, while the grid
                    ' below shows only the login ID.
                    vSQL = vSQL & " , UpdUserID = " & QuotStr(Me.txtUpdUserID.Text & "-" & gUserID, False)
                    ' lvRNo is a number from ValFS, so it is inserted without quotes.
                    vSQL = vSQL & " where rno = " & lvRNo

                    goFC.Execute(vSQL, 0)
                    Call WriteAPLog("BHQ0601", _T("出貨設定", ""), fgList(i, FGLIST_OrderNo), Nothing)
                    ' Colours the whole row across every column so the user can see which orders
                    ' were just shipped.
                    fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, 0, i, fgList.Cols - 1) = &HC0FFC0
                    fgList(i, FGLIST_Status) = "已出貨"
                    fgList(i, FGLIST_Remark) = "[" & cmdTM88List.Tag & "]" & fgList(i, FGLIST_Remark)
                    fgList(i, FGLIST_UpdUserID) = gUserID

                    ' Lets the grid repaint between rows while a long selection is worked through.
                    DoEvents()
                End If
            End If
            Call WriteAPLog("BHQ0601", _T("印出貨單", ""), fgList(i, FGLIST_OrderNo), Nothing)
        Next
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdTM88List_Click")
        ' An error stops at the row it happened on, so a row whose update failed is not marked
        ' shipped; rows after it are left for the next click.
        Resume ExitSub
    End Sub

    Private Sub cmdPrintOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintOrder.Click
        On Error GoTo ErrorHandler
        Dim lvAction, lvMsg As String
        lvAction = "" : lvMsg = ""
        ' With no order number loaded there is nothing to print.
        If txtOrderNo.Text = "" Then
            Exit Sub
        End If
        ' Printing is blocked while the order is being added or edited. ExitSub is used here
        ' instead of Exit Sub.
        If mvFormMode = "ADDNEWMODE" Or mvFormMode = "UPDATEMODE" Then
            GoTo ExitSub
        End If
        Dim lvType As String
        If chkPrintByTM.Checked Then
            Dim lvPrinter
            lvPrinter = GetSetting("AP7", "KP", "CPrinter", "")
            If frmTM88.IsPrinterInstalled(lvPrinter) Then
                frmTM88.vsp.Device = lvPrinter
            End If
            ' When the checkbox is ticked, the TM path prints one copy with an empty copy label;
            ' otherwise it prints two labelled copies, one after the other.
            If chkT88OrderNoCopy.Checked Then
                lvType = ""
                Call PrintOrder_TM(lvType)
            Else
                lvType = _T("會計聯", "")
                Call PrintOrder_TM(lvType)
                DoEvents()
                lvType = _T("顧客聯", "")
                Call PrintOrder_TM(lvType)
            End If
            DoEvents()
            lvAction = _T("己列印訂單(TM)", "")
            DisplblMsg(lblMsg, lvAction, 0)
            Exit Sub
        End If
        ' The STL build uses its own print routine and skips the shared preview layout.
        If gvCustApp = "STL" Then
            Call DoPrintOrder_STL()
            lvAction = _T("己列印訂單", "")
            DisplblMsg(lblMsg, lvAction, 0)
            Exit Sub
        End If
        Dim sysObj As frmVSPBlank


        sysObj = New frmVSPBlank
        sysObj.ResetPage(10, "")
        With sysObj.vsp
            .MarginBottom = 0
            .StartDoc()
            If chkT88OrderNoCopy.Checked Then
                lvType = _T("顧客聯", "")
                Call PrintOrder(sysObj, lvType)
            Else
                lvType = _T("會計聯", "")
                Call PrintOrder(sysObj, lvType)
                ' lvMsg is reused to hold the half-page height used as the threshold.
                lvMsg = Int(.PageHeight / 2)
                ' If the first copy ran past the middle of the page, the second copy starts on a
                ' new page. Otherwise the second copy goes in the lower half, under a dividing
                ' line. For example, with a page height of 16840 the threshold is 8420: a first
                ' copy ending at 6000 shares the page, while one ending at 9000 does not.
                If .CurrentY > lvMsg Then
                    .NewPage()
                Else
                    .CurrentY = Int(.PageHeight / 2)
                    .DrawLine(.MarginLeft, .CurrentY, .PageWidth - .MarginRight, .CurrentY)
                    ' Moves down from the divider by the top margin less 500, so the second copy
                    ' starts a little higher than a fresh page would.
                    .CurrentY = .CurrentY + .MarginTop - 500
                End If

                lvType = _T("顧客聯", "")
                Call PrintOrder(sysObj, lvType)
            End If

            .EndDoc()
        End With
        sysObj.ShowDialog()
        sysObj.Dispose()
ExitSub:
        On Error Resume Next
        ' Also runs when the mode check jumps here before sysObj was created.
        sysObj = Nothing
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrintOrder_Click")
        ' Resume Next carries on with the statement after the one that failed, so the preview may
        ' still be shown.
        Resume Next
    End Sub
End Class
