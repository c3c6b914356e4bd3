' Builds a printed order contract for one order number on the VSPrinter surface held by a
' frmVSPBlank form. PrintOrder_STL reads company text and remittance settings from parameter
' lookups, then the order header from po_h, then the detail lines from po_i in ListNo order. Each
' block is laid out as table text and drawn with AddTable, and each row's text is also passed to
' poPrinter.AddFGLine in the same order. The header must be found before anything is drawn, so a
' missing order is logged and nothing prints. The totals at the foot combine the header amounts
' with sums built up while the detail loop runs.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports VB = Microsoft.VisualBasic
Imports VSPrinter8Lib

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

#Region "列印"

    ''' <summary>
    ''' No value is returned explicitly, so the result is what gets drawn on poPrinter.vsp. Any
    ''' runtime error jumps to errHandle, which reports under the name fmAP601_PrintOrder_STL and
    ''' resumes at ExitProc, so the function ends without raising.
    ''' </summary>
    Private Function PrintOrder_STL(ByVal poPrinter As frmVSPBlank, ByVal psOrderNo As String)
        On Error GoTo errHandle
        Dim ldblAmt As Decimal, ldblPayed As Decimal, ldblDiscount As Decimal
        Dim li As Integer, lrsPrn As FitsRS, lrsH As FitsRS
        Dim lsOrderNo As String, lsOrderDate As String, lsInvType As String, lsSQL As String, lsOrderType As String
        Dim lsShipDate As String, lsShipTime As String, lsShipTEL1 As String, lsShipTEL2 As String, lsShipCustName As String, lsShipAddr As String
        Dim lsCustName As String, lsInvCustName As String, lsUBNo As String, lsAddr As String, lsRemark As String, lsItemCode As String
        Dim lsTel1 As String, lsTel2 As String, lsItemName As String, lsInvType1 As String = "", lsKptype As String, lsItemRemark As String
        Dim lvTableFmt As Object, lvDetailColWidth As Object, lvTitles As Object
        Dim lvFont As Object, lvFontSize As Object, lvY1 As Object, lvY2 As Object
        ' lsCorp starts as gCustName and is replaced only when the BHQ0601Corp parameter is
        ' non-empty. lsDefault is reused as the parameter name for each of the three lookups.
        Dim lsCorp As String = gCustName, lsHead3 As String = "", lvValue As Object, lsDefault As String = "BHQ0601Remark"
        Dim lsParagraph As String, llQty As Object, llPrice As Object, llAmt As Object
        Dim lsAcctNo As String, lsAcctName As String, lsAcctInfo As String
        Dim lsRemarkLines() As String, lvRemCount As Integer, llCount As Object
        Dim llAmtMinus As Object, llAmtAdd As Object

        '公司資訊
        If goFC.GetParamValue(lsDefault, lvValue) = False Then
            lvValue = ""
        End If
        If lvValue <> "" Then
            lsRemark = lvValue
        End If

        '公司別
        lsDefault = "BHQ0601Corp"
        If fitsADODB.GetParamValue(lsDefault, lvValue) = False Then
            lvValue = ""
        End If
        If lvValue <> "" Then
            lsCorp = lvValue
        End If

        'Invoice頭尾
        lsDefault = "InvHead3"
        If fitsADODB.GetParamValue(lsDefault, lvValue) = False Then
            lvValue = ""
        End If
        If lvValue <> "" Then
            lsHead3 = lvValue
        End If

        lsInvType1 = ""
        li = 0


        lsSQL = "select * from po_h"
        lsSQL &= " where orderno = " & QuotStr(psOrderNo)
        ' The order number goes through QuotStr before being put into the SQL. Only the first
        ' matching header row is read.
        lrsH = goFC.ExecuteSet(lsSQL)
        If lrsH.EOF = False Then
            lsOrderNo = lrsH("OrderNo") & ""                  '訂單編號
            lsOrderDate = lrsH("OrderDate") & ""              '訂單日期
            lsTel1 = lrsH("Tel1") & ""                        '電話1
            lsTel2 = lrsH("Tel2") & ""                        '電話2
            lsAddr = lrsH("Addr") & ""
            lsCustName = lrsH("CustName") & ""                '客戶
            lsInvCustName = lrsH("InvCustName") & ""          '發票抬頭
            lsOrderType = lrsH("OrderType") & ""              '總單
            lsInvType = lrsH("InvType") & ""                  '類型
            ldblAmt = ValFS(lrsH("Amt") & "")                 '應付總金額
            ldblPayed = ValFS(lrsH("PayedAmt") & "")          '訂金
            ldblDiscount = ValFS(lrsH("Discount") & "")       '折扣
            lsRemark = lrsH("Remark") & ""                    '備註
            lsShipDate = lrsH("ShipDate") & ""                '送貨日期
            lsShipCustName = lrsH("ShipCustName") & ""        '送貨姓名
            lsShipTime = lrsH("ShipTime") & ""                '送貨時間
            lsShipAddr = lrsH("ShipAddr") & ""                '送貨地址
            lsShipTEL1 = lrsH("ShipTEL1") & ""                '送貨電話1
            lsShipTEL2 = lrsH("ShipTEL2") & ""                '送貨電話2
            lsUBNo = lrsH("UBNo") & ""                        '統編
        Else
            WriteLog(gPOSID & "_列印訂單,未找到訂單號:" & psOrderNo)
            Exit Function
        End If

        '總單,發票抬頭不印
        If lsOrderType <> "MD" Then
            lsInvCustName = ""
        End If

        If lsInvType <> "" Then '1.CR-現金 2.CH-支票 3.CF-禮券 4.CT-轉帳
            ' The code description is cut at its first dash, so a description "AB-xyz" gives "AB".
            ' Without a dash the whole description is kept, and when the order has no InvType,
            ' lsInvType1 stays empty.
            If goFC.GetCodeDscp("InvType", lsInvType, lsInvType1) Then
                li = InStr(lsInvType1, "-")
                If li > 0 Then
                    lsInvType1 = Mid(lsInvType1, 1, li - 1)
                End If
            End If
        End If

        lvTableFmt = ""
        lvDetailColWidth = ""
        lvFontSize = 12
        With poPrinter.vsp
            lvFont = .FontName
            ' In every row string below, '#' separates cells and ';' ends a row. The format
            ' strings use the same separators, with '<' or '>' giving the alignment and the number
            ' giving the width.
            .TableSep = "#;"
            .Orientation = OrientationSettings.orPortrait

            ' The logo path is resolved from the executable's folder. When the file is absent, the
            ' page prints without a picture.
            Dim lsFile As String = System.IO.Path.Combine(Application.StartupPath, "..\DAT\" & "Logo.jpg")
            If FileExists(lsFile) Then
                ' This places the picture in a fixed box from (500,800) to (4000,1600) in printer
                ' units.
                .X1 = 500
                .Y1 = 800
                .X2 = .X1 + 3500
                .Y2 = .Y1 + 800
                .Picture = LoadImageFromFile(lsFile)
            End If

            .TextAlign = TextAlignSettings.taRightMiddle
            .FontSize = 13
            .FontBold = False

            ' lvY1 and lvY2 mark the vertical band taken by the right-aligned company name and
            ' title. The centred order number and store lines below are drawn back inside that
            ' same band.
            lvY1 = .CurrentY
            .Paragraph = lsCorp
            poPrinter.AddFGLine(lsCorp)
            .FontName = lvFont
            .TextAlign = TextAlignSettings.taRightMiddle
            .FontBold = True
            .FontSize = 14
            lsParagraph = _T("訂 購 合 約 單")
            .Paragraph = lsParagraph
            poPrinter.AddFGLine(lsParagraph)
            lvY2 = .CurrentY
            .FontSize = lvFontSize
            .FontBold = True
            .CurrentY = lvY1
            .TextAlign = TextAlignSettings.taCenterMiddle
            lsParagraph = _T("訂單編號:") & lsOrderNo
            .Paragraph = lsParagraph
            poPrinter.AddFGLine(lsParagraph)
            lsParagraph = _T("門市資訊:") & gStoreID & lsHead3
            .Paragraph = lsParagraph
            poPrinter.AddFGLine(lsParagraph)
            .FontBold = False
            ' The cursor moves to 50 units below the title band, so the customer tables start
            ' under whichever column was taller.
            .CurrentY = lvY2 + 50
            .TableBorder = TableBorderSettings.tbNone
            .TextAlign = TextAlignSettings.taLeftMiddle
            ' The six widths add up to 10700. Each row must supply six '#'-separated cells to fill
            ' them.
            lvTableFmt = "<700#<2800#<700#<2800#<700#<3000;"
            lsParagraph = _T("客戶:") & "#" & lsCustName & "#"
            lsParagraph = lsParagraph & _T("日期:") & "#" & lsOrderDate & "#"
            lsParagraph = lsParagraph & _T("總單:") & "#" & lsInvCustName & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

            lvTableFmt = "<700#<2800#<700#<2800#<700#<3000;"
            lsParagraph = _T("電話:") & "#" & lsTel1 & "#"
            lsParagraph = lsParagraph & _T("手機:") & "#" & lsTel2 & "#"
            lsParagraph = lsParagraph & _T("類型:") & "#" & lsInvType1 & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

            lvTableFmt = "<900#<6100#<700#<3000;"
            ' The cell labelled E-mail prints the header's Addr field.
            lsParagraph = _T("E-mail:") & "#" & lsAddr & "#"
            lsParagraph = lsParagraph & _T("統編:") & "#" & lsUBNo & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)


            'Detail
            lvTableFmt = "<700#<900#<3200#>900#>800#<2300#<2200;"
            ' There are seven detail columns totalling 11000. Each detail row built in the loop
            ' must supply exactly seven cells.
            lvTitles = _T("序號#代號#品名#訂價#數量#備註#訂單編號;")
            .TableBorder = TableBorderSettings.tbAll
            .CurrentY += 50
            .TextAlign = TextAlignSettings.taRightMiddle
            .TableSep = "#;"
            .AddTable(lvTableFmt, "", lvTitles, "", Color.Yellow, False)
            poPrinter.AddFGLine(lvTitles)

            lsParagraph = ""
            llAmtAdd = 0
            llAmtMinus = 0
            llCount = 0

            ' When a remittance parameter lookup fails, its value is blanked, so the label still
            ' prints with an empty cell.
            If goFC.GetParamValue("BHQ0601AcctInfo", lsAcctInfo) = False Then
                lsAcctInfo = ""
            End If
            If goFC.GetParamValue("BHQ0601AcctNo", lsAcctNo) = False Then
                lsAcctNo = ""
            End If
            If goFC.GetParamValue("BHQ0601AcctName", lsAcctName) = False Then
                lsAcctName = ""
            End If
            lsSQL = "select * from po_i"
            lsSQL &= " where orderno = " & QuotStr(psOrderNo)
            lsSQL &= " order by ListNo"

            lrsPrn = goFC.ExecuteSet(lsSQL)
            Do While lrsPrn.EOF = False
                lsItemCode = lrsPrn("ItemCode") & ""                      '产品代号
                lsItemName = lrsPrn("ItemName") & ""                      '品名
                lsItemRemark = lrsPrn("Remark") & ""                      '備註
                lsKptype = lrsPrn("Kptype") & ""
                llPrice = ValFS(lrsPrn("Price") & "")                      '訂價
                llQty = ValFS(lrsPrn("Qty") & "")                      '數量
                llAmt = ValFS(lrsPrn("Amt") & "")                      '小計
                ' A line with zero amount and no Kptype is neither printed nor summed.
                If llAmt = 0 And lsKptype = "" Then
                    GoTo NextRecord
                End If

                '赠品不印
                If llQty = 0 Then
                    ' Zero-quantity lines are skipped even when they carry an amount, so that
                    ' amount never reaches the totals.
                    GoTo NextRecord
                End If
                ' Positive and negative amounts are summed apart. For example, amounts 500, 300
                ' and -100 give llAmtAdd 800 and llAmtMinus 100.
                If llAmt >= 0 Then
                    llAmtAdd += llAmt
                Else
                    llAmtMinus += llAmt * -1
                End If

                ' llCount counts only printed lines, so serial numbers stay consecutive after
                ' skipped rows.
                llCount += 1
                lsParagraph = ""
                lsParagraph = lsParagraph & llCount & "#"
                lsParagraph = lsParagraph & lsItemCode & "#"
                lsParagraph = lsParagraph & lsItemName & "#"
                ' Price and quantity print as converted, without FormatFS. The line amount is only
                ' used for the totals.
                lsParagraph = lsParagraph & llPrice & "#"
                lsParagraph = lsParagraph & llQty & "#"
                lsParagraph = lsParagraph & lsItemRemark & "#"
                lsParagraph = lsParagraph & lsOrderNo & ";"
                .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
                poPrinter.AddFGLine(lsParagraph)
NextRecord:
                ' Both skip branches jump here, so MoveNext runs on every path. Without it the
                ' loop would keep reading the same row.
                lrsPrn.MoveNext()
            Loop
            lvTableFmt = ">2400#>1800#>2400#>2400#>2000;"
            lvTitles = _T("原價總金額#折扣金額#應付總金額#訂金#尾款;")
            .AddTable(lvTableFmt, "", lvTitles, "", Color.White, False)
            poPrinter.AddFGLine(lvTitles)
            ' For MD orders, all five total cells print as 0.
            If lsOrderType = "MD" Then
                lsParagraph = ""
                lsParagraph = lsParagraph & FormatFS(0, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(0, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(0, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(0, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(0, "#,##0") & ";"
            Else
                lsParagraph = ""
                lsParagraph = lsParagraph & FormatFS(llAmtAdd, "#,##0") & "#"
                ' The discount cell adds the header Discount to the negative line amounts. With
                ' llAmtMinus 100 and Discount 50, it shows 150.
                lsParagraph = lsParagraph & FormatFS(llAmtMinus + ldblDiscount, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(ldblAmt, "#,##0") & "#"
                lsParagraph = lsParagraph & FormatFS(ldblPayed, "#,##0") & "#"
                ' The payable amount and deposit come from the header, not from the detail sums.
                ' Amt 1000 with PayedAmt 300 shows a balance of 700.
                lsParagraph = lsParagraph & FormatFS(ldblAmt - ldblPayed, "#,##0") & ";"
            End If
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

            '匯款資訊
            .TableBorder = TableBorderSettings.tbNone
            .TextAlign = TextAlignSettings.taLeftMiddle
            lvTableFmt = "<1200#<9600;"
            lsParagraph = _T("匯款資訊:") & "#" & lsAcctInfo & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            lsParagraph = _T("匯款帳號:") & "#" & lsAcctNo & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            lsParagraph = _T("匯款戶名:") & "#" & lsAcctName & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)

            'Remark
            lsRemarkLines = Split(lsRemark, "*")
            ' The remark is split on '*' and each piece ends with a line break inside one cell.
            ' "A*B" prints as two lines in the same cell.
            lsParagraph = "出貨備註:" & "#"
            For lvRemCount = 0 To UBound(lsRemarkLines)
                lsParagraph = lsParagraph & lsRemarkLines(lvRemCount) & vbCrLf
            Next
            lsParagraph = lsParagraph & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            ' The 備註 cell is left blank. The 1000-unit gap after it separates the remarks from the
            ' delivery block.
            lsParagraph = _T("備註:") & "#;"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            .CurrentY += 1000

            '送貨資訊
            lvTableFmt = "<1200#<2800#<1200#<2500#<700#<2800;"
            ' The delivery tables use their own widths per row: six, four and then two cells.
            lsParagraph = _T("收件人 :") & "#" & lsShipCustName & "#"
            lsParagraph = lsParagraph & _T("聯絡電話:") & "#" & lsShipTEL1 & "#"
            lsParagraph = lsParagraph & _T("手機:") & "#" & lsShipTEL2 & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            lvTableFmt = "<1200#<2800#<1200#<2500;"
            lsParagraph = _T("到貨日期:") & "#" & lsShipDate & "#"
            lsParagraph = lsParagraph & _T("到貨時間:") & "#" & lsShipTime & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
            lvTableFmt = "<1200#<9600;"
            lsParagraph = _T("送貨地址:") & "#" & lsShipAddr & ";"
            .AddTable(lvTableFmt, "", lsParagraph, "", "", True)
            poPrinter.AddFGLine(lsParagraph)
        End With
ExitProc:
        ' Normal completion falls through to here as well. Resume Next stops any later error from
        ' re-entering the handler.
        On Error Resume Next

        Exit Function
errHandle:
        ' ErrorProc receives the routine's name, and Resume ExitProc clears the error state before
        ' leaving.
        ErrorProc("fmAP601_PrintOrder_STL")
        Resume ExitProc
    End Function

#End Region

End Class
