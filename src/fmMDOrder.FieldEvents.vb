' Event handlers for the order form's grids and input boxes, built on a classic-mode FlexGrid and
' an ADODB connection. Editing a quantity in fgItem checks the change against stock still open and
' sets the row's amount; clicking an order in fgList copies that order's line quantities from the
' database into fgSumItem before available quantities are refreshed. A button spreads the selected
' main item's quantity over the sub-item rows that follow it. The double-click handlers fill ship
' date, term, time and remark boxes from pickers, and some choices depend on the gvCustApp setting
' "STL".
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB

Partial Public Class fmMDOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 18 holds the ordered quantity; this checks it against what is left (column 17) and derives
    ''' the amount in column 19.
    ''' </summary>
    Private Sub fgItem_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgItem.ValidateEdit
        On Error GoTo ErrHand
        lblMsg.Text = ""

        Dim Temp As String, lvNowQty As Integer, lvOriginQty As Integer, lvAvailQty As Integer, iMsg As String
        Dim vTemp As String, vQty As String
        ' Upper-casing and trimming let blank, "0" and padded numbers pass the numeric test the
        ' same way.
        Temp = UCase(Trim(fgItem.EditText))

        Select Case e.Col
            Case FGITEM_Qty
                ' Blank and "0" skip the numeric check, so clearing a quantity is always accepted.
                If (Temp <> "" AndAlso Temp <> "0") AndAlso Not IsNumeric(Temp) Then
                    iMsg = _T("必需為數字", "")
                    DisplblMsg(lblMsg, iMsg, 0)
                    e.Cancel = True
                    Exit Sub
                End If

                lvNowQty = ValFS(Temp)

                lvOriginQty = ValFS(fgItem.Item(e.Row, FGITEM_OriginQty))
                lvAvailQty = ValFS(fgItem.Item(e.Row, FGITEM_AvailQty))
                ' Only the increase over the originally ordered quantity must fit into what is
                ' available: original 3, available 2, typed 6 gives an increase of 3, which is
                ' rejected.
                lvNowQty = lvNowQty - lvOriginQty

                vTemp = fgItem.Item(e.Row, FGITEM_ItemName)

                If ValFS(Temp) <> 0 Then
                    ' If nothing is available, any non-zero entry is rejected, even one lower than
                    ' the original.
                    If lvAvailQty <= 0 Or lvNowQty > lvAvailQty Then
                        iMsg = vTemp & _T("已超過可訂數量!", "")
                        DisplblMsg(lblMsg, iMsg, 0)
                        ' The editor text is set back to the value already stored in the cell, so
                        ' the typed quantity does not replace it.
                        Temp = fgItem.Item(e.Row, e.Col) : fgItem.EditText = Temp
                        Exit Sub
                    End If
                End If

                If ValFS(Temp) = 0 Then
                    fgItem.Item(e.Row, FGITEM_Amt) = ""
                Else
                    ' The amount is quantity times the price in column 13, e.g. 5 × 0.4 = 2.
                    fgItem.Item(e.Row, FGITEM_Amt) = ValFS(Temp) * ValFS(fgItem.Item(e.Row, FGITEM_Price))
                End If
                ' For the STL setting the new quantity is also passed to UpdateS2Qty.
                If gvCustApp = "STL" Then
                    UpdateS2Qty(ValFS(Temp))
                End If

        End Select
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fgItem_ValidateEdit")
        ' The error is reported and execution continues with the statement after the one that
        ' failed.
        Resume Next
    End Sub

    Private Sub fgList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles fgList.Click
        On Error GoTo ErrHand
        Dim vQty As Integer
        Dim iR As Integer = fgList.Row
        Dim rsTemp As FitsRS
        Dim vOrderNo As String, vListNo As String, vTypeNo As String, vItemName As String
        Dim vPoint As String
        ' Clicks on the header row or outside the data rows are ignored.
        If iR < 1 Or iR > fgList.Rows - 1 Then Exit Sub

        If Not ConnectServer() Then Exit Sub
        vOrderNo = fgList.Item(iR, FGLIST_OrderNo)
        ' vPoint records how far the method got, and it is appended to the name given to ErrorProc
        ' on failure.
        vPoint = ".00."

        '檢查資料
        vSQL = "Select * from po_i "
        vSQL = vSQL & " where orderno = " & QuotStr(vOrderNo, False)
        ' Only lines with a non-negative price and a PriceType other than 'D' are copied.
        vSQL = vSQL & "  And Price >= 0 and PriceType <> 'D' "
        rsTemp = mcntPO.Execute(vSQL, 0)
        vPoint = ".01."
        Do While Not rsTemp.EOF
            vPoint = ".10"
            vTypeNo = "" & rsTemp.Item("TypeNo")
            vItemName = "" & rsTemp.Item("ItemName")
            vQty = ValFS("" & rsTemp.Item("Qty"))
            vPoint = ".11"
            vListNo = "" & rsTemp.Item("ListNo")
            ' iR is reused as the search index. Each record updates only the first fgSumItem row
            ' whose ListNo, TypeNo and ItemName all match, and records without a matching row are
            ' skipped.
            For iR = 1 To fgSumItem.Rows - 1
                vPoint = ".20"
                If vListNo = fgSumItem.Item(iR, FGSUMITEM_ListNo) Then
                    If vTypeNo = fgSumItem.Item(iR, FGSUMITEM_TypeNo) And _
                        vItemName = fgSumItem.Item(iR, FGSUMITEM_ItemName) Then
                        fgSumItem.Item(iR, FGSUMITEM_Qty) = vQty
                        Exit For
                    End If
                End If
            Next
            rsTemp.MoveNext()
        Loop
        vPoint = ".30"
        ' Available quantities are recalculated only after the ordered quantities are in place,
        ' and the summary grid is shown last.
        GetAvailQty()

        vPoint = ".31"
        fgSumItem.Visible = True
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fgList_Click" & vPoint)
        Resume ExitProc
    End Sub

    Private Sub txtShipDate_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipDate.DoubleClick
        Dim vField As String = ""
        Dim vTitle As String = ""
        If Not frmDate.PickDate("", "") Then Exit Sub
        txtShipDate.Text = frmDate.DatePicked
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("txtShipDate_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtShipDate_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipDate.TextChanged

    End Sub

    Private Sub txtShipTerm_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipTerm.DoubleClick
        On Error GoTo ErrHand
        Dim vTitle As String = ""
        Dim vKey As String = ""
        vSQL = "Select Code , Dscp From xxCode "
        vSQL = vSQL & " Where CodeType = 'ShipTerm'"
        If gvCustApp = "STL" Then
            vSQL = vSQL & " Order by Remark "
        Else
            vSQL = vSQL & " Order by Code "
        End If
        ' The code list is sorted by Remark for STL and by Code otherwise. The box receives the
        ' value PickSQL leaves in vTitle, and nothing changes if the pick is cancelled.
        If Not frmCombo.PickSQL(vSQL, "", vTitle, _T("代碼", ""), _T("交貨方式", "")) Then Exit Sub
        txtShipTerm.Text = vTitle
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("txtShipTerm_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtShipTerm_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipTerm.TextChanged

    End Sub

    Private Sub cmdCalcS2Qty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCalcS2Qty.Click
        On Error GoTo ErrHand

        Dim iR As Integer, vField As String
        Dim vTemp As Integer
        Dim iOri As Integer, iQty As Integer, iS2Qty As Integer, vMsg As String
        Dim vOrgCustNo As String, vOrderNo As String, vItemType As String
        iR = fgItem.Row
        ' A selected main row must have at least one row below it. Otherwise a message is shown
        ' and no quantities change.
        If iR < 1 Then      '沒有選取S1項
            vMsg = _T("請先點選S1項", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If
        If iR = fgItem.Rows - 1 Then      '選後一<Row>
            vMsg = _T("沒有S2項", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If
        vItemType = fgItem.Item(fgItem.Row, FGITEM_ItemType)

        Select Case vItemType
            Case "S1", "SN", "SP"
                '可以
            Case Else
                vMsg = _T("本功能只適用S1項", "")
                frmMsg.ShowMsg(vMsg, "", False)
                Exit Sub
        End Select
        '**2008/03/26 (1)S1Qty (2)S1QBal
        iOri = ValFS(fgItem.Item(iR, FGITEM_TotalQty))
        iQty = ValFS(fgItem.Item(iR, FGITEM_Qty))
        If iQty < 0 Then        '數量不能小於零
            vMsg = _T("S1項數量錯誤", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If
        ' The loop walks down from the row after the main item and stops at the first row whose
        ' type is not S2, S3 or A1.
        For iR = iR + 1 To fgItem.Rows - 1      '指到後一項(次項)
            vItemType = fgItem.Item(iR, FGITEM_ItemType)
            Select Case vItemType
                Case "S2", "S3", "A1"
                    '可以
                Case Else       '其他項
                    Exit For
            End Select

            If iQty = 0 Then
                fgItem.Item(iR, FGITEM_Qty) = 0
            Else
                iS2Qty = ValFS(fgItem.Item(iR, FGITEM_TotalQty))
                ' Each sub-row gets the main quantity scaled by its share of the main total. For
                ' example, main total 10, quantity 4 and sub total 20 gives 4 × 2 = 8. The Integer
                ' assignment rounds, so 3 × 2.5 = 7.5 becomes 8 and 1 × 2.5 becomes 2. If the main
                ' total is 0 with a non-zero quantity, the conversion raises an error, and rows
                ' already updated keep their new values.
                vTemp = iQty * (iS2Qty / iOri)          '**2008/03/27 改回原寫法
                fgItem.Item(iR, FGITEM_Qty) = vTemp
            End If
        Next
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdCalcS2Qty_Click")
        Resume ExitProc
    End Sub

    Private Sub txtShipTime_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtShipTime.DoubleClick
        On Error GoTo ErrHand

        Dim vTitle As String = ""
        Dim vKey As String = ""

        Dim iQueryBox As TextBox = TryCast(sender, TextBox)

        Dim vSQL As String
        ' STL picks a ShipTime code directly into txtShipTime. Other settings ask for keyed input
        ' and write it into whichever text box raised the event.
        Select Case gvCustApp
            Case "STL"
                vSQL = "Select Code, Dscp  From xxCode Where CodeType = 'ShipTime' "
                vSQL = vSQL & " Order by code "
                If Not frmCombo.PickSQL(vSQL, "", txtShipTime.Text, "", "") Then Exit Sub
            Case Else
                If frmANumKey.ShowInput2(vKey, "", "") = False Then Exit Sub
                iQueryBox.Text = vKey
        End Select

        On Error Resume Next
        Exit Sub
ErrHand:
        ' The error is reported under the name of the text box that raised the event.
        ErrorProc(iQueryBox.Name & "_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtRemark_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtRemark.DoubleClick
        On Error GoTo ErrHand
        ' Remark editing through fmRemarkE is available only for STL. The box receives the text as
        ' it stands after ShowForm returns.
        If gvCustApp <> "STL" Then Exit Sub
        Dim vTemp As String
        vTemp = txtRemark.Text : fmRemarkE.ShowForm(vTemp) : txtRemark.Text = vTemp
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmMDOrder_txtRemark_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtRemark2_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtRemark2.DoubleClick
        On Error GoTo ErrHand
        ' Same flow as txtRemark, applied to the second remark box.
        If gvCustApp <> "STL" Then Exit Sub
        Dim vTemp As String
        vTemp = txtRemark2.Text : fmRemarkE.ShowForm(vTemp) : txtRemark2.Text = vTemp
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("fmMDOrder_txtRemark2_DoubleClick")
        Resume Next
    End Sub

End Class
