' Prints a customer order form from this form's fields and its item grid onto the print surface of
' the given frmVSPBlank. PrintOrder first picks the store remark, company name and header lines
' from parameters read through bmADODB, using fallbacks where a parameter is empty. It then writes
' the title block, a set of label/value tables, the item table and the footer to poPrinter.vsp.
' Each printed row is also passed to poPrinter.AddFGLine in the same order. Every table row is a
' string whose cells are split by "#" and ended by ";", matching the TableSep set on the printer.
Partial Public Class fmAP601
   Inherits System.Windows.Forms.Form


   Private Function PrintOrder(ByVal poPrinter As frmVSPBlank, Optional ByVal psType As String = "")

      On Error GoTo ErrHandle
      Dim lsCustName As Object, lsFont As Object
      Dim lsListFmt As Object, lsTitles As Object, lsParagraph As Object
      Dim lsStoreRemark As Object = ""
      Dim lsHead2 As Object, lsHead3 As Object
      Dim lsRowData As Object
      Dim lvY1 As Object, lvY2 As Object
      Dim lnParamFontSize As Object
      Dim lsParts As Object
      Dim lsAreaCode As String
      Dim lsFirstChar As Object, lsItem As Object, lsItemKind As Object
      Dim lsParaPrice As Object, lsMDLot As Object
      Dim lsMDItem As Object, lsS2X As Object
      Dim lsRemarkLines() As String
      Dim liCnt As Integer
      Dim lvRow As Object, lvPart As Object


      ' A non-empty BHQ0601Remark parameter becomes the store remark. When it is empty or cannot
      ' be read, only gvCustApp "SP" gets a built-in default. Otherwise the remark stays "" and
      ' nothing is printed for it at the end.
      If bmADODB.GetParamValue("BHQ0601Remark", lsRowData, Nothing) = False Then
         lsRowData = ""
      End If

      If lsRowData <> "" Then
         lsStoreRemark = lsRowData
      Else
         If gvCustApp = "SP" Then
            lsStoreRemark = _T("五天內不得更改訂單(喜餅類7天)", "")
         End If
      End If


      lsCustName = gCustName
      ' The company title defaults to gCustName and is replaced only when the BHQ0601Corp
      ' parameter is non-empty.
      If bmADODB.GetParamValue("BHQ0601Corp", lsRowData, Nothing) = False Then
         lsRowData = ""
      End If
      If lsRowData <> "" Then
         lsCustName = lsRowData
      End If

      If bmADODB.GetParamValue("InvHead2", lsHead2, Nothing) = False Then lsHead2 = ""
      If bmADODB.GetParamValue("InvHead3", lsHead3, Nothing) = False Then lsHead3 = ""
      ' An empty InvHead2 parameter falls back to the source ID typed on the form.
      If lsHead2 = "" Then lsHead2 = txtSourceID.Text

      lsListFmt = ""
      lsTitles = ""
      ' The header has eight cells and the third is empty ("##"). This matches the eight-column
      ' item format below, where that column is filled with the letter-led remark parts.
      lsTitles = _T("序號#品名##價別#單價#數量#金額#備註;", "")

      lnParamFontSize = 12

      With poPrinter.vsp
         lsFont = .FontName
         ' When chkPrintSign is unchecked, the layout is tighter and the header lines use size 11.
         ' The same flag also decides the amount layout and whether a signature line is printed.
         If chkPrintSign.Checked = False Then
            .LineSpacing = 100
            .SpaceBefore = 10
            lnParamFontSize = 11
         End If
         ' All row strings in this function depend on this separator: "#" ends a cell and ";" ends
         ' a row.
         .TableSep = "#;"

         .Orientation = 0  ' 垂直
         .TextAlign = 7
         .FontSize = 16
         .FontBold = 1

         ' lvY1 marks the top of the title block and lvY2 its bottom. psType and the head lines
         ' are printed back from lvY1. The tables then resume from lvY2, so the side text never
         ' pushes them down.
         lvY1 = .CurrentY
         .Paragraph = lsCustName
         poPrinter.AddFGLine(lsCustName)

         .FontName = lsFont
         .TextAlign = 7
         .FontSize = 16
         lsParagraph = _T("客戶訂單", "")
         .Paragraph = lsParagraph
         poPrinter.AddFGLine(lsParagraph)
         lvY2 = .CurrentY
         .CurrentY = lvY1
         .FontBold = 0
         .TextAlign = 6
         .FontSize = 12
         .Paragraph = psType
         poPrinter.AddFGLine(psType)

         .FontBold = 1
         .FontSize = lnParamFontSize
         .FontBold = 0
         ' The head lines start 50 units below the top of the title, beside it, instead of below
         ' it.
         .CurrentY = lvY1 + 50

         .TextAlign = 8
         .Paragraph = lsHead2
         poPrinter.AddFGLine(lsHead2)
         lsParagraph = _T("電話:", "") & lsHead3
         .Paragraph = lsParagraph
         poPrinter.AddFGLine(lsParagraph)

         .CurrentY = lvY2 + 50

         .TableBorder = 0
         .TextAlign = 6
         ' Three label/value pairs, each with a right-aligned 1250-wide label and a left-aligned
         ' 2200-wide value.
         lsListFmt = ">1250#<2200#>1250#<2200#>1250#<2200;"
         lsParagraph = _T("訂單編號:", "") & "#" & txtOrderNo.Text & "#"
         lsParagraph = lsParagraph & _T("訂貨日期:", "") & "#" & txtOrderDate.Text & "#"
         lsParagraph = lsParagraph & _T("接單人:", "") & "#" & txtUserID.Text & ";"

         .AddTable(lsListFmt, "", lsParagraph, "", "", True)

         poPrinter.AddFGLine(lsParagraph)

         lsListFmt = ">1250#<2200#>1250#<2200#>1250#<2200;"
         lsParagraph = _T("交貨日期:", "") & "#" & txtShipDate.Text & "#"
         lsParagraph = lsParagraph & _T("交貨時間:", "") & "#" & txtShipTime.Text & "#"
            lsParagraph = lsParagraph & _T("取貨方式:", "") & "#" & txtShipTerm.Text & ";"


         .AddTable(lsListFmt, "", lsParagraph, "", "", True)
         poPrinter.AddFGLine(lsParagraph)



            lsListFmt = ">1250#<2200#>1250#<4400;"
            lsParagraph = _T("客戶姓名:", "") & "#" & txtCustName.Text & "#"
            If gvCustApp = "STL" Then
               lsParagraph = lsParagraph & _T("E-Mail:", "") & "#" & txtAddr.Text & ";"
            Else
               lsParagraph = lsParagraph & _T("地址:", "") & "#" & txtAddr.Text & ";"
            End If

            .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)


         lsListFmt = ">1250#<2200#>1250#<2200#>1250#<2200;"
            lsParagraph = _T("聯絡電話:", "") & "#" & txtTEL1.Text & "#"
            lsParagraph = lsParagraph & _T("手機:", "") & "#" & txtTEL2.Text & "#"
            ' With an invoice type set, its code description takes the label cell, and the tax-ID
            ' label is joined to its value in the next cell.
            If txtINVType.Text <> "" Then
               lsParagraph = lsParagraph & FitsDB.goFC.CodeDscp("InvType", txtINVType.Text) & "#" & _T("統編:", "") & txtUBNo.Text & ";"
            Else
               lsParagraph = lsParagraph & _T("統編:", "") & "#" & txtUBNo.Text & ";"
            End If

         .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

            ' Only three cells: the address label is placed inside the third, wider cell together
            ' with the address.
            lsListFmt = ">1250#<2200#<6600;"
            lsParagraph = _T("收貨人:  ", "") & "#" & txtShipCustName.Text
            lsParagraph = lsParagraph & "#" & _T("地址: ", "") & txtShipAddr.Text & ";"


         .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

         lsListFmt = ">1250#<2200#>1250#<2200;"
            lsParagraph = _T("聯絡電話:", "") & "#" & txtShipTEL1.Text & "#"
            lsParagraph = lsParagraph & _T("手機:", "") & "#" & txtShipTEL2.Text & ";"

         .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)


         If chkPrintSign.Checked = False Then
            lsListFmt = ">1250#<2200#>1250#<2200#>1250#<2200;"
            lsParagraph = _T("訂金:", "") & "#" & FormatFS(txtPayedAmt.Text, gAmtFmt) & "#"
            lsParagraph = lsParagraph & _T("金額:", "") & "#" & FormatFS(txtAmt.Text, gAmtFmt) & "#"
            ' The balance is total minus deposit and is printed without gAmtFmt. For example, an
            ' amount of 1000 with 300 paid gives 700.
            lsParagraph = lsParagraph & _T("餘額:", "") & "#" & (ValFS(txtAmt.Text) - ValFS(txtPayedAmt.Text)) & ";"

            .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
         Else

            ' Signature layout: deposit, amount and balance all go into the single 4000-wide value
            ' cell, separated by spaces.
            lsRowData = .CurrentY
            lsListFmt = ">1250#<4000;"
            lsParagraph = _T("訂金:", "") & "#" & FormatFS(txtPayedAmt.Text, gAmtFmt) & "   "
            lsParagraph = lsParagraph & _T("金額:", "") & FormatFS(txtAmt.Text, gAmtFmt) & "   "
            lsParagraph = lsParagraph & _T("餘額:", "") & (ValFS(txtAmt.Text) - ValFS(txtPayedAmt.Text)) & ";"
            .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
         End If

            .TextAlign = 6
            lsAreaCode = ""
            If txtAreaCode.Text <> "" Then
               lsAreaCode = "[" & txtAreaCode.Text & "]"
            End If
            lsListFmt = ">1250#<7000;"
            lsParagraph = ""
            ' For "STL", the remark is split on "*" and each piece is printed on its own line. For
            ' example, "a*b" prints "a", then "b", then the area code. Other apps print the remark
            ' on one line followed by the area code.
            If gvCustApp = "STL" Then
               lsRemarkLines = Split(txtRemark.Text, "*")
               lsParagraph = "備註:" & "#"
               For liCnt = 0 To UBound(lsRemarkLines)
                  lsParagraph = lsParagraph & lsRemarkLines(liCnt) & vbNewLine
               Next
               If Trim(txtInvTypeDscp.Text) = "" Then
                  lsParagraph = lsParagraph & lsAreaCode
               Else
                  lsParagraph = lsParagraph & lsAreaCode & " " & txtInvTypeDscp.Text
               End If
            Else
               If Trim(txtInvTypeDscp.Text) = "" Then
                  lsParagraph = lsParagraph & "備註:" & "#" & txtRemark.Text & " " & lsAreaCode
               Else
                  lsParagraph = lsParagraph & "備註:" & "#" & txtRemark.Text & " " & lsAreaCode & " " & txtInvTypeDscp.Text
               End If
            End If

            ' The payment type, when given, is appended in brackets to the same remark cell.
            If Trim(txtPayType.Text) <> "" Then
               lsParagraph = lsParagraph & "[" & txtPayType.Text & "]"
            End If

            lsParagraph = lsParagraph & ";"
            .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
         .TableBorder = 7
         ' The item table has eight columns. The title row is drawn with a yellow background,
         ' unlike the data rows.
         lsListFmt = "<700#<3000#<800#<700#>800#^800#>1000#<2000;"

         .CurrentY = .CurrentY + 200
         lsParagraph = ""
         .TextAlign = 7
         .TableSep = "#;"
         .AddTable(lsListFmt, "", lsTitles, "", System.Drawing.Color.Yellow, False)

         poPrinter.AddFGLine(lsTitles)

         ' The loop starts at 1, so grid row 0 is not printed.
         For lvRow = 1 To fgItem.Rows - 1
            lsMDItem = ""
            lsItem = fgItem.Item(lvRow, FGITEM_ItemName)
            lsMDLot = fgItem.Item(lvRow, FGITEM_Remark)
            lsItemKind = fgItem.Item(lvRow, FGITEM_ItemType)
            lsParaPrice = ValFS(fgItem.Item(lvRow, FGITEM_Price))

            ' With chkNoPrintS2Item checked, items of kind S2 or SX jump straight to NextI2 and
            ' get no table row or AddFGLine entry.
            If chkNoPrintS2Item.Checked = True Then
               Select Case lsItemKind
                  Case "S2", "SX"
                     GoTo NextI2
               End Select
            End If

            ' The full remark is kept for the last column. Only remarks containing "/" are split.
            ' For example, "A12/5/b3" gives lsMDItem "A12/b3", from parts whose first character is
            ' a letter A–Z after UCase, and lsMDLot "5". Empty parts are skipped.
            lsS2X = lsMDLot
            If lsMDLot <> "" And InStr(1, lsMDLot, "/") Then
               lsParts = Split(lsMDLot, "/")
               lsMDLot = ""
               For lvPart = LBound(lsParts) To UBound(lsParts)
                  lsRowData = lsParts(lvPart)
                  If lsRowData = "" Then GoTo NextL11
                  lsFirstChar = UCase(Mid(lsRowData, 1, 1))
                  If lsFirstChar >= "A" And lsFirstChar <= "Z" Then
                     lsMDItem = lsMDItem & "/" & lsRowData
                  Else
                     lsMDLot = lsMDLot & "/" & lsRowData
                  End If
NextL11:
               Next
               ' Each part was added with a leading "/", so the first character is dropped.
               If lsMDLot <> "" Then lsMDLot = Mid(lsMDLot, 2)
               If lsMDItem <> "" Then lsMDItem = Mid(lsMDItem, 2)
            End If

            lsParagraph = ""

            ' Cells in header order: list no, name, letter-led remark parts, price cap, price,
            ' qty, amount and the full remark.
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_ListNo) & "#"
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_ItemName) & "#"
            lsParagraph = lsParagraph & lsMDItem & "#"
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_PriceCap) & "#"
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_Price) & "#"
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_Qty) & "#"
            lsParagraph = lsParagraph & fgItem.Item(lvRow, FGITEM_Amt) & "#"
            lsParagraph = lsParagraph & lsS2X & ";"

            .AddTable(lsListFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
NextI2:
         Next

         .CurrentY = .CurrentY + 200

         .TextAlign = 0
         ' The store remark is written in brackets 200 units below the item table.
         If lsStoreRemark <> "" Then
            .Text = " [" & lsStoreRemark & "]"
         End If
         ' A receiver signature box is added only in the non-signature layout, after the store
         ' remark.
         If chkPrintSign.Checked = False Then
         .FontSize = 12
         .TextAlign = 8
         .AddTable("<3000;", "", _T("收貨人簽名:", ""), "", "", True)
         poPrinter.AddFGLine(_T("收貨人簽名:", ""))
         End If
      End With


NormalExit:
      On Error Resume Next
      Exit Function


ErrHandle:
      ' Any runtime error is reported under "fmAP601_PrintOrder" and then ends the function
      ' through NormalExit. Rows already added to the printer stay on the page.
      ErrorProc("fmAP601_PrintOrder")
      Resume NormalExit

   End Function


End Class
