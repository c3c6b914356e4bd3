' Handles order sending and printing on the order form. SendOrderProc uploads each file listed in
' fgFile to an FTP host configured in the registry, then moves each uploaded file into a LOG
' folder so it is not sent again. DoPrintOrder_STL prints one order, plus its related orders for
' split delivery. cmdDelItem_Click, EditPOItem and AdjustS2Qty_601 remove or shrink fgItem lines,
' scaling the add-on rows that follow a main item and recalculating txtAmt through CalcTAmt. The
' remaining handlers copy contact details into the shipping fields and print the fgList grid as a
' table with a grand total.
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports ADODB

Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form

    '==============
    Private Sub SendOrderProc()
        ' Any runtime error jumps to Err_, which logs through ErrorProc and then falls to Exit_,
        ' where the connection is closed with further errors ignored.
        On Error GoTo Err_

        Dim FtpConn As FitsFTP

        '..為考量傳送後不會再次傳送檔案 會被移至Local端的 "LOG"目錄
        Dim s As String

        Dim MSG As String = ""
        Dim ToFileName As String
        Dim LOG_FN As String
        Dim m As String = ""

        '..from       c:\desktop 
        '..to         c:\desktop\log

        Dim smsg As String

        Dim FromPath As String, LogPath As String

        Dim FtpFN As String
        Dim LocalDir As String, i As Integer
        Dim RemoteDir As String
        Dim FromFn As String, Filter As String

        Dim ret As Boolean

        Dim FtpHostIP As String
        Dim FtpPassword As String
        Dim FtpUserName As String
        Dim ToDir As String

        ' The local folder must be filled in and exist before any setting is read or connection
        ' opened.
        LocalDir = textSendDir.Text
        If LocalDir = "" Then
            MSG = _T("請先選擇目錄", "")
            frmMsg.ShowMsg(MSG, "", False)
            Exit Sub
        End If

        If DirExists(LocalDir) = False Then
            MSG = _T("請先選擇目錄", "")
            frmMsg.ShowMsg(MSG, "", False)
            Exit Sub
        End If

        Dim APGroup As String = "BKSENDBHQ"
        ' GetSetting reads the VB registry settings under the BKSENDBHQ section, defaulting to
        ' empty. Only the host and user name are required; the password and remote folder may stay
        ' empty.
        FtpHostIP = GetSetting(APGroup, "FTP", "FtpHostIP", "")
        FtpUserName = GetSetting(APGroup, "FTP", "FtpUserName", "")
        FtpPassword = GetSetting(APGroup, "FTP", "FtpPassword", "")
        ToDir = GetSetting(APGroup, "FTP", "SendDir", "")

        Dim chkPassiveMode As String = GetSetting("BK3", "BKSendBHQ", "chkPassiveMode", "")

        If FtpHostIP = "" Then
            MSG = _T("沒有設定訂單上傳主機", "")
            frmMsg.ShowMsg(MSG, "", False)
            Exit Sub
        End If

        If FtpUserName = "" Then
            MSG = _T("沒有設定訂單上傳帳號", "")
            frmMsg.ShowMsg(MSG, "", False)
            Exit Sub
        End If

        '..連線
        FtpConn = New FitsFTP(FtpHostIP, FtpUserName, FtpPassword, "", "")
        ' If Open raises an error, control goes to Err_ and no file is sent.
        FtpConn.Open()

        MSG = _T("FTP連線OK", "")
        DisplblMsg(lblMsg, MSG, 0)

        '..同步處理
        If ToDir <> "" Then
            ' Without a configured folder, files go to whatever directory the server starts the
            ' session in.
            FtpConn.ChDir(ToDir)
        End If

        ' When the LOG folder is missing, the user is warned and App.Path becomes the move target,
        ' so the send still goes ahead.
        Dim LogDir As String = GetPath(LocalDir) & "\LOG"

        If DirExists(LogDir) = False Then
            MSG = _T("LOG資料夾錯務:", "") & LogDir
            frmMsg.ShowMsg(MSG, "", False)
            LogDir = App.Path
        End If

        ' ret tracks overall success. The first failed upload clears it and ends the loop, so
        ' later rows are neither sent nor marked.
        ret = True

        '..grid中的檔案可能不是真的在desktop
        For i = 1 To fgFile.Rows - 1

            ' Row 0 is the header, so file names are read from column 0 starting at row 1.
            FromFn = fgFile(i, 0)

            FromPath = AddBackslash(textSendDir.Text, "\") & FromFn
            LogPath = AddBackslash(LogDir, "\") & FromFn

            ' The file keeps its local name on the server. On failure MSG is combined with the
            ' file name for the log and status label.
            If FtpConn.PutFile(textSendDir.Text & "\" & FromFn, FromFn, MSG) = False Then
                MSG = FromFn & "上傳失敗:" & MSG
                WriteLog(MSG)
                DisplblMsg(lblMsg, MSG, 0)
                ret = False
                Exit For
            Else
                MSG = _T("上傳OK", "")
                ' Column 1 of the file grid shows the per-row upload status.
                fgFile(i, 1) = MSG

                MSG = FromFn & ":" & MSG
                DisplblMsg(lblMsg, MSG, 0)

                MSG = FromPath & MSG & "[" & GetComputerName() & "]"
                WriteLog(MSG)

                '..要改名 
                If FileExists(LogPath) Then
                    File.Delete(LogPath)
                End If
                If FileExists(FromPath) Then File.Move(FromPath, LogPath)

            End If

        Next

        FtpConn.Close()

        If ret = True Then
            MSG = _T("PO檔傳送完成", "")
        Else
            MSG = _T("PO檔傳送失敗", "")
        End If
        frmMsg.ShowMsg(MSG, "", False)

Exit_:
        ' Errors are ignored here so the second Close, or a Close before the connection was
        ' created, cannot re-enter Err_.
        On Error Resume Next
        FtpConn.Close()

        Exit Sub
Err_:
        ErrorProc("SendOrderProc")
        GoTo Exit_
        Resume Next
    End Sub

    '===================
    Private Sub DoPrintOrder_STL() '印日常銷售單

        ' Builds one print document in frmVSPBlank: first the order typed in txtOrderNo, then, for
        ' split delivery, one page per matching order.
        On Error GoTo Err_

        Dim fRsOrder As FitsRS
        Dim SQL As String = ""

        Dim s As String, ShipTerm As String
        Dim MSG As String = ""
        s = txtOrderNo.Text
        ShipTerm = txtShipTerm.Text

        Dim MF As New frmVSPBlank
        Dim i As Integer
        Dim sMergeOrder As String = ""
        Dim sOrderNo As String

        MF.ResetPage(10, "")
        With MF.vsp
            .MarginBottom = 0

            .StartDoc()
            PrintOrder_STL(MF, s)

            ' DoEvents lets the form repaint while pages are being built.
            DoEvents()

            If ShipTerm = "分批交貨" Then
                SQL = "select Orderno from po_h"
                ' Related orders are the po_h rows whose InvCustName equals the typed order
                ' number, excluding voided ones; QuotStr quotes the value into the SQL text.
                SQL = SQL & " where InvCustName = " & QuotStr(s, False)
                SQL = SQL & " and Status <> '已作廢' "

                fRsOrder = goFC.ExecuteSet(SQL)

                'print 中間單
                Do While Not fRsOrder.EOF

                    sOrderNo = fRsOrder("Orderno") & ""

                    .NewPage()
                    PrintOrder_STL(MF, sOrderNo)
                    DoEvents()
                    fRsOrder.MoveNext()
                Loop

            End If

            .EndDoc()
        End With
        ' The preview opens modally only after EndDoc has closed the document.
        MF.ShowDialog()

Exit_:
        On Error Resume Next
        MF = Nothing
        Exit Sub
Err_:
        ErrorProc(gPOSID & "_DoPrintOrder_STL")
        GoTo Exit_
        Resume Next
    End Sub

    '=========================================
    '..Delete order item
    Private Sub cmdDelItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelItem.Click
        On Error GoTo Err_

        Dim MSG As String = ""
        Dim s As String = ""

        lblMsg.Text = ""

        ' With only the header row there is nothing to delete, and the current row must be a data
        ' row.
        If fgItem.Rows <= 1 Then
            Exit Sub
        End If

        Dim vRow As Integer

        vRow = fgItem.Row

        If vRow < 1 Or vRow >= fgItem.Rows Then
            Exit Sub
        End If

        ' For the STL app, delete becomes a quantity reduction through EditPOItem. The
        ' split-delivery check and row removal are skipped.
        Select Case gvCustApp

            Case "STL"
                EditPOItem(vRow)
                fgItem.Focus()
                txtAmt.Text = CalcTAmt()
                Exit Sub

        End Select

        '..不能刪除母單
        If txtShipTerm.Text = _T("分批交貨", "") Then
            MSG = "分批交貨母單不能刪除明細"
            frmMsg.ShowMsg(MSG, "", False)

            Exit Sub
        End If

        ' Only the selected row is removed; any add-on rows after it stay, and the total is
        ' recomputed from the remaining lines.
        fgItem.RemoveItem(vRow)
        fgItem.Focus()

        txtAmt.Text = CalcTAmt()

Exit_:
        On Error Resume Next
        Exit Sub
Err_:
        ErrorProc("cmdDelItem_Click")
        GoTo Exit_
        Resume Next
    End Sub

    '/*=======================================
    Private Sub EditPOItem(ByVal piRow As Integer)
        On Error GoTo Err_

        Dim ItemQty As Decimal
        Dim ItemQty_O As Decimal

        Dim EditQty As String = ""
        Dim s As String
        Dim MSG As String
        Dim SQL As String

        ' The original quantity is kept both for validation and for scaling add-ons.
        ItemQty_O = ValFS(fgItem(piRow, FGITEM_Qty))

        Dim HasAddOns As Boolean = False
        Dim GType As String

        GType = fgItem(piRow, FGITEM_ItemType)
        ' S1, SN, SP and SD are main items whose add-on rows follow them. S2, SX and A1 rows must
        ' be changed through their main item. Any other type is edited alone.
        Select Case GType
            Case "S1", "SN", "SP", "SD"
                HasAddOns = True
            Case "S2", "SX", "A1"
                MSG = "本項目為附餐項目, 請調整S1項"
                frmMsg.ShowMsg(MSG, "", False)
                Exit Sub
            Case Else
                HasAddOns = False
        End Select

        If frmNumKey.ShowInput(EditQty, "請輸入要修改的數量", "") = False Then
            Exit Sub
        End If

        ItemQty = ValFS(EditQty)

        If ItemQty < 0 Then
            MSG = "輸入數量錯誤"
            frmMsg.ShowMsg(MSG, "", False)

            Exit Sub
        End If

        ' Only reductions are accepted. For example, with an original quantity of 3, entries from
        ' 0 to 2 pass and 3 or more is rejected.
        If ItemQty >= ItemQty_O Then
            MSG = "輸入數量大於原數量"
            frmMsg.ShowMsg(MSG, "", False)

            Exit Sub
        End If

        fgItem(piRow, FGITEM_Qty) = ItemQty
        ' The line amount is price times new quantity; for example, price 50 and quantity 2 give
        ' 100.
        fgItem(piRow, FGITEM_Amt) = ValFS(fgItem(piRow, FGITEM_Price)) * ItemQty

        If HasAddOns = True Then
            AdjustS2Qty_601(piRow, ItemQty, ItemQty_O)
        End If

Exit_:
        On Error Resume Next
        Exit Sub
Err_:
        ErrorProc("EditPOItem")
        GoTo Exit_
        Resume Next
    End Sub

    '..調整附餐項目之數量
    Private Sub AdjustS2Qty_601(ByVal piRow As Integer, ByVal piS1Qty As Decimal, ByVal piS1Qty_O As Decimal)
        '還要調整附餐項
        On Error GoTo Err_

        Dim ItemCode As String
        Dim MSG As String = ""

        ' The last row has no following rows to adjust.
        If piRow = fgItem.Rows - 1 Then
            Exit Sub
        End If

        ' A zero original quantity would make the scaling ratio below divide by zero.
        If piS1Qty_O = 0 Then
            MSG = "無法修改為0"
            frmMsg.ShowMsg(MSG, "", False)

            Exit Sub
        End If

        Dim r As Integer

        ' Walks the consecutive add-on rows directly after the main row; the first row of another
        ' type ends the block.
        For r = piRow + 1 To fgItem.Rows - 1
            Select Case fgItem(r, FGITEM_ItemType)
                Case "S2", "SX", "S3", "A1"
                    ' Scales each add-on by new/original main quantity and truncates with Int. For
                    ' example, an add-on of 3 with the main item going from 4 to 2 gives Int(1.5)
                    ' = 1. The amount is then recalculated from the new quantity.
                    fgItem(r, FGITEM_Qty) = Int(ValFS(fgItem(r, FGITEM_Qty)) * piS1Qty / piS1Qty_O)
                    fgItem(r, FGITEM_Amt) = ValFS(fgItem(r, FGITEM_Qty)) * ValFS(fgItem(r, FGITEM_Price))
                Case Else
                    Exit For
            End Select
        Next

Exit_:
        On Error Resume Next
        Exit Sub
Err_:
        ErrorProc(gPOSID & "_AdjustS2Qty")
        GoTo Exit_
        Resume Next
    End Sub

    Private Sub cmdEdit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit2.Click
        ' Copies the customer name and both phone numbers into the shipping contact fields.
        txtShipCustName.Text = txtCustName.Text
        txtShipTEL1.Text = txtTEL1.Text
        txtShipTEL2.Text = txtTEL2.Text
    End Sub

    Private Sub cmdEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit1.Click
        ' Copies the ZIP code and the three address lines into the shipping address fields.
        txtShipZIP.Text = txtZIP.Text
        txtShipAddr.Text = txtAddr.Text
        txtShipAddr1.Text = txtAddr1.Text
        txtShipAddr2.Text = txtAddr2.Text
    End Sub

    Private Sub cmdPrintOrderList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintOrderList.Click
        Dim i As Object
        Dim RowText As Object
        Dim TAmt As Decimal

        On Error GoTo Err_

        Dim SQL As String = ""

        Dim fP As frmPrint
        Dim MSG As String = ""

        ' An fgList with only its header row produces no report.
        If fgList.Rows = 1 Then
            Exit Sub
        End If

        Dim RowInfo As String = ""
        Dim HeaderText As String = ""

        ' RowInfo holds one column format entry for each of the nine fields in HeaderText. Fields
        ' are split by # and rows end with ;, matching TableSep.
        RowInfo = "1700#^1200#^1200#^800#<1200#<1200#<1200#>800#>1000;"
        HeaderText = _T("訂單編號#訂單日期#交貨日期#時間#客戶#電話#手機#訂金#金額;", "")

        fP = New frmPrint
        fP.fvHeader = ""
        fP.fvProgID = App.EXEName

        With fP.vsp
            .TableSep = "#;"

            fP.ResetPage(9)

            .Orientation = 0

            .StartDoc()

            .TextAlign = 7
            .FontSize = 14
            .FontBold = True
            .Paragraph = _T("訂單統計表", "")
            fP.AddFGLine(_T("訂單統計表", ""))

            .FontSize = 10
            .FontBold = False
            .TextAlign = 7

            .TableSep = "#;"
            RowText = ""

            ' The header row is drawn once with a yellow background before the data rows.
            .AddTable(RowInfo, "", HeaderText, "", Color.Yellow, True)

            fP.AddFGLine(HeaderText)

            Dim RowAmt As Decimal

            For i = 1 To fgList.Rows - 1
                ' The amount column is parsed with ValFS so that the running total can be printed
                ' after the table in gAmtFmt.
                RowAmt = ValFS(Format(fgList(i, FGLIST_Amt), ""))

                RowText = ""
                RowText = RowText & fgList(i, FGLIST_OrderNo) & "#"
                RowText = RowText & fgList(i, FGLIST_OrderDate) & "#"
                RowText = RowText & fgList(i, FGLIST_ShipDate) & "#"
                RowText = RowText & fgList(i, FGLIST_ShipTime) & "#"
                RowText = RowText & fgList(i, FGLIST_CustName) & "#"
                RowText = RowText & fgList(i, FGLIST_TEL1) & "#"
                RowText = RowText & fgList(i, FGLIST_TEL2) & "#"
                RowText = RowText & fgList(i, FGLIST_PayedAmt) & "#"
                ' Each row joins the nine grid columns in header order and ends with the row
                ' separator.
                RowText = RowText & fgList(i, FGLIST_Amt) & ";"


                .AddTable(RowInfo, HeaderText, RowText, "", "", True)

                fP.AddFGLine(RowText)

                TAmt = TAmt + RowAmt

            Next
            ' Adds vertical space between the table and the total line.
            .CurrentY = .CurrentY + 200


            .Paragraph = _T("總金額:", "") & FormatFS(TAmt, gAmtFmt)

            .EndDoc()

        End With

        fP.ShowDialog()
        ' The print form is disposed only after its modal dialog closes.
        fP.Dispose()

Exit_:
        On Error Resume Next

        Exit Sub
Err_:
        ErrorProc("cmdPrintOrderList_Click")
        GoTo Exit_
        Resume Next
    End Sub

End Class
