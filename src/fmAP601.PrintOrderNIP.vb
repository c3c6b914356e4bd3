' Order-screen form code that validates code boxes, opens pickers and editors, prints the order,
' and swaps the S2 item on a grid row. The invoice-type and order-type boxes are checked against
' code tables when they lose focus. An unknown code keeps the focus in the box. The order type
' also decides whether the invoice type can be reached with Tab. PrintOrder_NIP reads header
' parameters and writes a heading, order, customer, delivery and money lines, then the fgItem rows
' as a table to frmTM88.vsp, and prints it. cmdUpdS2Item_Click, in update mode only, lets the user
' replace an S2 row with another item from the same menuitem group and keeps the change in the
' grid and in module fields.
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the invoice type code and shows its description. An empty box just clears the
    ''' description. A read-only box is not checked. An unknown code shows a message, selects the
    ''' text and sets e.Cancel, so focus stays until a valid code or an empty box is entered.
    ''' </summary>
    Private Sub txtINVType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINVType.Validating
        On Error GoTo ErrH
        Dim lsDscp As String = ""
        Dim lsMsg As String = ""
        ' The empty check runs before the ReadOnly check, so the description is cleared even for a
        ' read-only box.
        If Trim(txtINVType.Text) = "" Then
            txtInvTypeDscp.Text = ""
        Else
            If txtINVType.ReadOnly Then Exit Sub
            If goFC.GetCodeDscp("InvType", txtINVType.Text, lsDscp) Then
                txtInvTypeDscp.Text = lsDscp
            Else
                lsMsg = "無此發票類型代碼"
                bmBase.DisplblMsg(lblMsg, lsMsg, 0)
                txtINVType.SelectAll()
                ' Cancelling the Validating event stops the focus from leaving the box.
                e.Cancel = True
            End If
        End If
        Exit Sub
ErrH:
        ' On any runtime error the handler reports the method name and resumes at the statement
        ' after the one that failed.
        bmBase.ErrorProc("txtINVType_Validating")
        Resume Next
    End Sub

    ''' <summary>
    ''' Same lookup-and-cancel pattern as the invoice type box, against the OrderType codes. A valid
    ''' code also sets up the invoice type box.
    ''' </summary>
    Private Sub txtOrderType_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOrderType.Validating
        On Error GoTo ErrH
        Dim lsDscp As String = ""
        Dim lsMsg As String = ""
        If Trim(txtOrderType.Text) = "" Then
            txtOrderTypeDscp.Text = ""
        Else
            If txtOrderType.ReadOnly Then Exit Sub
            If goFC.GetCodeDscp("OrderType", txtOrderType.Text, lsDscp) Then
                ' Order type "1" clears the invoice type and takes that box out of the tab order.
                ' Any other valid type puts it back. Both branches unlock pag1, so the page is
                ' editable whichever type is chosen.
                If txtOrderType.Text = "1" Then
                    txtINVType.Text = ""
                    txtINVType.TabStop = False
                    bmBase.UnlockForm(Me.pag1)
                Else
                    txtINVType.TabStop = True
                    bmBase.UnlockForm(Me.pag1)
                End If
                txtOrderTypeDscp.Text = lsDscp
            Else
                lsMsg = "無此訂單類型代碼"
                bmBase.DisplblMsg(lblMsg, lsMsg, 0)
                txtOrderType.SelectAll()
                e.Cancel = True
            End If
        End If
        Exit Sub
ErrH:
        bmBase.ErrorProc("txtOrderType_Validating")
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints the order on frmTM88.vsp and returns True once printing has run. psType chooses the
    ''' heading. If it equals the shipping-note label, only that title is printed. Any other value,
    ''' including the empty default, prints the customer-order title followed by psType as its own
    ''' line.
    ''' </summary>
    Private Function PrintOrder_NIP(Optional ByVal psType As String = "") As Boolean
        On Error GoTo ErrH
        PrintOrder_NIP = False

        Dim lsPHead1 As String
        Dim lsPHead2 As String
        Dim lsTableFmt, lsTitles As String
        Dim lnR As Integer
        Dim lsItemName As String
        Dim lvItem As Object
        Dim lvS2Item As Object
        Dim lsRemark As String
        Dim lsItemKind As String
        Dim lsRemark2 As String
        Dim lsParagraph As String

        lsPHead1 = ""
        lsPHead2 = ""
        ' Missing header parameters fall back to empty strings, so the lines that depend on them
        ' are simply skipped further down.
        If Not bmADODB.GetParamValue("InvHead2", lsPHead1, Nothing) Then
            lsPHead1 = ""
        End If
        If Not bmADODB.GetParamValue("InvHead3", lsPHead2, Nothing) Then
            lsPHead2 = ""
        End If
        ' With no InvHead2 value, the store ID from txtStoreID becomes the first header line.
        If lsPHead1 = "" Then lsPHead1 = txtStoreID.Text
        Dim lsRemParam As String
        If Not bmADODB.GetParamValue("BHQ0601Remark", lsRemParam, Nothing) Then lsRemParam = ""
        Dim lsStoreRemark As String = ""
        If lsRemParam <> "" Then lsStoreRemark = lsRemParam
        lsTableFmt = ""
        lsTitles = ""

        With frmTM88.vsp

            ' The first separator character splits table columns and the second ends a row. The
            ' row strings built below use "#" between cells and ";" at the end.
            .TableSep = "#;"

            .Orientation = VSPrinter8Lib.OrientationSettings.orPortrait
            ' Everything set between StartDoc and EndDoc goes into one document, which PrintDoc
            ' then sends to the printer.
            .StartDoc()

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            .FontSize = 14
            .FontBold = True
            .Paragraph = "  " & gCustName

            If psType = _T("出貨單", "") Then
                lsParagraph = _T("出貨單", "")
                .Paragraph = lsParagraph
                .FontBold = False
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
                .FontSize = 12
            Else
                lsParagraph = _T("客戶訂單", "")
                .Paragraph = "   " & lsParagraph
                .FontBold = False
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
                .FontSize = 12
                .Paragraph = psType
            End If
            .FontBold = True

            .MarginLeft = 200
            .LineSpacing = 110
            .SpaceBefore = 60
            .FontSize = 10
            .FontBold = False
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
            If lsPHead1 <> "" Then
                .Paragraph = lsPHead1
            End If
            If lsPHead2 <> "" Then
                lsParagraph = _T("電話:", "") + lsPHead2
                .Paragraph = lsParagraph
            End If

            ' CurrentY is raised by a fixed amount to leave a gap between blocks of lines: 200
            ' here and before the table, 150 between the other blocks.
            .CurrentY = .CurrentY + 200

            lsParagraph = _T("訂單編號:", "") + txtOrderNo.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("訂貨日期:", "") + txtOrderDate.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("交貨日期:", "") + txtShipDate.Text
            .Paragraph = lsParagraph
            lsParagraph = "交貨時間:" + txtShipTime.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("取貨方式:", "") & txtShipTerm.Text
            .Paragraph = lsParagraph

            .CurrentY = .CurrentY + 150

            lsParagraph = _T("客戶姓名:", "") + txtCustName.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("聯絡電話:", "") + txtTEL1.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("手機:", "") + txtTEL2.Text
            .Paragraph = lsParagraph
            lsParagraph = _T("統編:", "") + txtUBNo.Text
            .Paragraph = lsParagraph

            .CurrentY = .CurrentY + 150

            ' Delivery name, address, phone, pay type and invoice type lines are printed only when
            ' their boxes hold text. A second delivery phone is joined to the first with "/" and
            ' is printed only if the first exists.
            If txtShipCustName.Text <> "" Then
                lsParagraph = _T("收貨人:", "") + txtShipCustName.Text
                .Paragraph = lsParagraph
            End If
            If Me.txtShipAddr.Text <> "" Then
                lsParagraph = _T("地址:", "") + txtShipAddr.Text
                .Paragraph = lsParagraph
            End If
            If Me.txtShipTEL1.Text <> "" Then
                lsParagraph = _T("電話:", "") + txtShipTEL1.Text
                If txtShipTEL2.Text <> "" Then
                    lsParagraph = lsParagraph & "/" & txtShipTEL2.Text
                End If
                .Paragraph = lsParagraph
            End If
            If txtPayType.Text <> "" Then
                lsParagraph = _T("付款別: ", "") + txtPayType.Text
                .Paragraph = lsParagraph
            End If
            If txtINVType.Text <> "" Then
                lsParagraph = _T("發票別:", "") + txtINVType.Text
                .Paragraph = lsParagraph
            End If

            .CurrentY = .CurrentY + 150

            lsParagraph = _T("訂金:", "") + FormatFS(txtPayedAmt.Text, gAmtFmt)
            .Paragraph = lsParagraph
            lsParagraph = _T("金額:", "") + FormatFS(txtAmt.Text, gAmtFmt)
            .Paragraph = lsParagraph
            ' The balance is amount minus deposit, computed numerically and appended without
            ' FormatFS. For example, an amount of 1000 and a deposit of 300 print as "700", with
            ' no amount format applied.
            lsParagraph = _T("餘額:", "") & (ValFS(txtAmt.Text) - ValFS(txtPayedAmt.Text))
            .Paragraph = lsParagraph
            lsParagraph = _T("備註:", "") + txtRemark.Text
            .Paragraph = lsParagraph

            .MarginLeft = 200
            .FontSize = 9
            .TableBorder = VSPrinter8Lib.TableBorderSettings.tbAll
            ' Three columns: item name 1600 wide and left aligned, unit price 600 wide and right
            ' aligned, quantity 500 wide and centred.
            lsTableFmt = "<1600#>600#^500;"
            lsTitles = _T("品名#單價#數量;", "")
            .CurrentY = .CurrentY + 200
            lsParagraph = ""
            .TableSep = "#;"
            ' The titles row starts a new table, passed as the body with yellow shading. Each
            ' later AddTable call with True as the last argument appends its rows to this same
            ' table.
            .AddTable(lsTableFmt, "", lsTitles, "", System.Drawing.Color.Yellow, False)
            ' Row 0 of the grid is the header, so the item loop starts at row 1.
            For lnR = 1 To fgItem.Rows - 1
                lvItem = fgItem(lnR, FGITEM_ItemName)
                lvS2Item = fgItem(lnR, FGITEM_Remark)
                lsRemark = fgItem(lnR, FGITEM_PriceCap)
                lsItemKind = fgItem(lnR, FGITEM_ItemType)

                ' When chkNoPrintS2Item is ticked, rows of kind S2 or SX are left out of the
                ' printout, along with their remark lines.
                If chkNoPrintS2Item.Checked Then
                    Select Case lsItemKind
                        Case "S2"
                            Continue For
                        Case "SX"
                            Continue For
                    End Select
                End If

                ' The PriceCap cell is appended to the item name. For example, "Cake" with "L"
                ' prints as "Cake-L".
                If lsRemark <> "" Then
                    lsItemName = lvItem & "-" & lsRemark
                Else
                    lsItemName = lvItem
                End If
                lsParagraph = ""
                lsParagraph = lsParagraph & lsItemName & "#"
                lsParagraph = lsParagraph & fgItem(lnR, FGITEM_Price) & "#"
                lsParagraph = lsParagraph & fgItem(lnR, FGITEM_Qty) & ";"
                .AddTable(lsTableFmt, "", lsParagraph, "", "", True)

                If lvS2Item <> "" Then
                    ' The remark prints as its own row, prefixed with "=>". The width of 2700
                    ' equals 1600+600+500, so it spans the full width of the three-column table.
                    .AddTable("2700;", "", "=>" & lvS2Item, "", "", True)
                End If

            Next

            If lsStoreRemark <> "" Then
                .FontSize = 11
                .Paragraph = "[" & lsStoreRemark & "]"
            End If

            ' The recipient signature line is printed only while chkPrintSign is unticked.
            If chkPrintSign.Checked = False Then
                .CurrentY = .CurrentY + 200
                .FontSize = 11
                lsRemark2 = _T("收貨人簽名:", "")
                .Paragraph = "" & lsRemark2
            End If

            .EndDoc()
            .PrintDoc()

        End With 'frmTM88.vsp
        PrintOrder_NIP = True
        Exit Function

ErrH:
        bmBase.ErrorProc("fmAP601_PrintOrder_NIP")
        Resume Next
    End Function

    Private Sub chkNoPrintS2Item_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPrintS2Item.CheckedChanged
        ' Passes the checkbox itself to bmBK3.SetChkSetting each time its state changes.
        bmBK3.SetChkSetting(sender, "")
    End Sub

    Private Sub txtOrderDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderDate.TextChanged

    End Sub

    Private Sub lblVIPNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVIPNo.Click

    End Sub

    Private Sub txtVIPNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVIPNo.TextChanged

    End Sub

    Private Sub lblSourceID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSourceID.Click

    End Sub

    ''' <summary>
    ''' Offers the SourceID codes from xxCode in a picker, sorted by code. The picked description is
    ''' written into the box, not the code. Cancelling the picker leaves the box unchanged. Nothing
    ''' happens while the box is read-only.
    ''' </summary>
    Private Sub txtSourceID_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceID.DoubleClick
        On Error GoTo ErrH
        If txtSourceID.ReadOnly Then Exit Sub
        Dim lsPK As String = ""
        Dim lsDscp As String = ""
        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'SourceID' "
        vSQL = vSQL & " Order by Code "
        If frmCombo.PickSQL(vSQL, lsPK, lsDscp, "代碼", "來源別") Then
            txtSourceID.Text = lsDscp
        Else
            Exit Sub
        End If

        Exit Sub
ErrH:
        bmBase.ErrorProc("txtSourceID_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtSourceID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSourceID.TextChanged

    End Sub

    Private Sub txtTEL2_GotFocus(sender As Object, e As System.EventArgs) Handles txtTEL2.GotFocus

    End Sub

    Private Sub txtTEL2_TextChanged(sender As Object, e As System.EventArgs) Handles txtTEL2.TextChanged

    End Sub

    Private Sub txtINVType_TextChanged(sender As Object, e As System.EventArgs) Handles txtINVType.TextChanged

    End Sub

    Private Sub lblTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.Click

    End Sub


    Private Sub txtRemark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemark.Click

    End Sub

    Private Sub txtRemark_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemark.DoubleClick
        On Error GoTo ErrH

        ' The remark editor opens only when gvCustApp is "STL". Otherwise a double-click does
        ' nothing.
        If gvCustApp <> "STL" Then Exit Sub

        Dim lsRemark As String = txtRemark.Text
        ' The box is set to whatever lsRemark holds after fmRemarkE.ShowForm returns.
        fmRemarkE.ShowForm(lsRemark)
        txtRemark.Text = lsRemark

        Exit Sub
ErrH:
        bmBase.ErrorProc("txtRemark_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtRemark_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtRemark.MouseClick

    End Sub

    Private Sub txtTEL1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTEL1.TextChanged

    End Sub

    Private Sub txtCustName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustName.Click
        ' Clicking the customer name box calls startOSK only when msStartOSK601 is "Y". The
        ' address box below follows the same rule.
        If msStartOSK601 = "Y" Then
            startOSK()
        End If
    End Sub

    Private Sub txtCustName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustName.TextChanged

    End Sub

    Private Sub txtAddr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddr.Click
        If msStartOSK601 = "Y" Then
            startOSK()
        End If
    End Sub

    Private Sub txtAddr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddr.TextChanged

    End Sub

    Private Sub cmdNewCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCust.Click

    End Sub

    ''' <summary>
    ''' Replaces the selected S2 row's item with another item from the same menuitem group. The
    ''' choice is written only to the grid and to the module fields below. mbUpdateS2 is True only
    ''' after a pick has completed.
    ''' </summary>
    Private Sub cmdUpdS2Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdS2Item.Click
        On Error GoTo ErrH

        ' All pending-change fields are reset first, so any early exit below leaves mbUpdateS2
        ' False with empty names.
        mbUpdateS2 = False
        msOItemName = ""
        msChgItemName = ""
        msChgItemCode = ""
        msUpdOrderNo = ""

        If mvFormMode <> "UPDATEMODE" Then
            Exit Sub
        End If

        If fgItem.Rows <= 1 Then
            Exit Sub
        Else
            Dim lnRow As Integer = fgItem.Row
            ' Guards against a current row outside the data rows, such as the header row 0 or no
            ' selection.
            If lnRow < 1 Or lnRow >= fgItem.Rows Then Exit Sub



            Dim lrs As FitsRS
            Dim lnI As Integer
            Dim lsOrderNo As String
            Dim lsSQL As String
            Dim lsOItemName As String = ""
            Dim lsMsg As String = ""
            Dim lsSProdCode As String = ""
            Dim lsItemKind As String = ""
            Dim lsS2ItemName As String = ""

            Dim lsStatus As String
            Dim lsSubOrderNo As String

            lsOrderNo = txtOrderNo.Text
            ' Reads every po_h row whose invCustName equals this order's number. If any of them
            ' has the picked-up status, the swap is refused and logged with that row's status and
            ' order number.
            lsSQL = "select OrderNo, Status from po_h "
            lsSQL = lsSQL + " where orderno in "
            lsSQL = lsSQL + " ( select distinct orderno from po_h where invCustName = " & bmBase.QuotStr(lsOrderNo, False)
            lsSQL = lsSQL + "  ) "

            lrs = goFC.Execute(lsSQL, 0)
            Do While lrs.EOF = False
                lsStatus = lrs("Status") & ""
                lsSubOrderNo = lrs("OrderNo") & ""
                If lsStatus = "已取貨" Then
                    lsMsg = "子單已取貨,無法修改S2品項"
                    bmBase.WriteLog(lsMsg & "-Status:" & lsStatus & "/SubOrderNo:" & lsSubOrderNo)
                    frmMsg.ShowMsg(lsMsg, "", False)
                    Exit Sub
                End If
                lrs.MoveNext()
            Loop

            lsItemKind = ""
            lsOItemName = ""
            lsSProdCode = ""
            lsS2ItemName = ""


            ' Column 19 holds the row's set code (S1, SN, SP, S2, SX), and column 12 holds the
            ' item name. The current S2 name is kept in lsS2ItemName as the item being replaced.
            lsItemKind = fgItem(lnRow, FGITEM_ItemType)
            lsOItemName = fgItem(lnRow, FGITEM_ItemName)
            lsS2ItemName = lsOItemName

            ' Only S2 rows can be swapped. Other kinds show a message and stop.
            If lsItemKind <> "S2" Then
                lsMsg = "非S2品項,無法修正"
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If


            ' Walks upward from the row just above the S2 row to the nearest S1, SN or SP row and
            ' takes its name as the parent. Rows of other kinds reset the name to empty and the
            ' walk continues. For example, with S1 "Set A" at row 3 and S2 rows at 4 and 5,
            ' picking row 5 checks row 4 (empty) and then row 3, which gives "Set A". If the rows
            ' above contain no parent, the name ends up empty and the swap stops.
            For lnI = lnRow - 1 To 1 Step -1
                Select Case fgItem(lnI, FGITEM_ItemType)
                    Case "S1", "SN", "SP"
                        lsOItemName = fgItem(lnI, FGITEM_ItemName)
                        Exit For
                    Case Else
                        lsOItemName = ""
                End Select
            Next

            If lsOItemName = "" Then
                lsMsg = "未找到S1品項,無法修改"
                frmMsg.ShowMsg(lsMsg, "", False)
                Exit Sub
            End If

            ' Finds the CtrlFlag of the current S2 item under this parent, among menuitem rows
            ' with TypeNo of at least 10000. That flag identifies the group whose members can
            ' replace the item.
            lsSQL = "select CtrlFlag from menuitem "
            lsSQL = lsSQL + " where itemname = " & bmBase.QuotStr(lsS2ItemName, False) & ""
            lsSQL = lsSQL + " and remark = " & bmBase.QuotStr(lsOItemName, False) & ""
            lsSQL = lsSQL + " and TypeNo >= 10000 "
            lrs = goFC.Execute(lsSQL, 0)
            If lrs.EOF = False Then
                lsSProdCode = lrs("CtrlFlag") & ""
            End If


            ' Lists every item in the same parent and CtrlFlag group, in item number order. An
            ' empty result is logged together with the SQL that produced it.
            lsSQL = "select itemname from menuitem"
            lsSQL = lsSQL + " where remark = " & bmBase.QuotStr(lsOItemName, False) & ""
            lsSQL = lsSQL + " and CtrlFlag = " & bmBase.QuotStr(lsSProdCode, False) & ""
            lsSQL = lsSQL + " and typeno >= 10000 "
            lsSQL = lsSQL + " order by itemno "

            lrs = goFC.Execute(lsSQL, 0)
            If lrs.EOF Then
                lsMsg = "未找到S2品項"
                frmMsg.ShowMsg(lsMsg, "", False)
                bmBase.WriteLog(lsMsg & ":" & lsSQL)
                Exit Sub
            End If
            Dim lsItemList As New List(Of String)

            Do While lrs.EOF = False
                lsItemList.Add(lrs("itemname"))
                lrs.MoveNext()
            Loop
            Dim lsPickItem As String
            ' Cancelling the picker leaves both the grid and the reset fields untouched.
            If fmPickBtn.ShowPick(lsPickItem, "請選擇品項", lsItemList) = False Then
                Exit Sub
            End If

            ' Looks up the picked item's code by name and group. If no row is found, the code
            ' stays empty but the name is still written to the grid.
            Dim lsItemcode As String = ""
            lsSQL = "select itemcode from menuitem"
            lsSQL = lsSQL + " where itemname = " & bmBase.QuotStr(lsPickItem, False) & ""
            lsSQL = lsSQL + " and CtrlFlag = " & bmBase.QuotStr(lsSProdCode, False) & ""
            lsSQL = lsSQL + " and typeno >= 10000 "
            lrs = goFC.Execute(lsSQL, 0)
            If lrs.EOF = False Then
                lsItemcode = lrs("ItemCode") & ""
            End If

            ' 顯示在畫面上
            fgItem(lnRow, FGITEM_ItemName) = lsPickItem
            fgItem(lnRow, FGITEM_ItemCode) = lsItemcode

            ' Records the pending change: the order number, the original S2 name, and the new name
            ' and code.
            mbUpdateS2 = True
            msUpdOrderNo = lsOrderNo
            msOItemName = lsS2ItemName
            msChgItemName = lsPickItem
            msChgItemCode = lsItemcode


        End If

        Exit Sub
ErrH:
        bmBase.ErrorProc(gPOSID & "_cmdUpdS2Item")
        Resume Next
    End Sub

End Class
