' Loads the order list into fgList and colours each row by status and order type. It also turns
' the header text boxes and item grid rows into PO_H and PO_I records for saving, and handles the
' form's small helper events. ExecAUDitems writes each fgItem row to goFC and, unless mbStore is
' set, to mcntPO too, choosing update or insert from the row's stored number. MoveData fills a
' PO_H passed by reference from the boxes. The delivery address boxes are kept in step by
' double-click pickers that query the ZIP table through mCntZIP, each building its SQL in the
' shared vSQL field before Execute.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Command.C1Button
Imports C1.Win.C1Command.C1ToolBar
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmMDOrder
    Inherits System.Windows.Forms.Form

    '-- for grid index

    Private Sub QueryPO()
        On Error GoTo ErrHandler
        Dim i As Object
        Dim j As Object
        Dim sCustApp As String
        Dim sOrderType As String
        Dim sStatus As String

        ' The where clause is appended to msQuerySQL, so that text must end without a where or
        ' order by of its own. Rows are kept sorted by rno.
        vSQL = msQuerySQL & " where invcustname = " & QuotStr(msOrderNo, False)
        vSQL = vSQL & " order by rno "
        GridFunc.FGLoad(fgList, mcntPO.Execute(vSQL, 0))
        fgList.Row = 0
        ' Fits the width of every column, 0 to Cols - 1, to the loaded data.
        fgList.AutoSize(0, fgList.Cols - 1)

        fgSumItem.Visible = False
        ' Column FGLIST_Status holds the status text and FGLIST_OrderType the order type.
        For j = 1 To fgList.Rows - 1
            sStatus = fgList(j, FGLIST_Status)
            sOrderType = fgList(j, FGLIST_OrderType)
            ' The status checks come before the order type, so a picked-up, shipped or voided
            ' "MD" order takes the status colour. Every branch sets a colour.
            If sStatus = "已取貨" Or sStatus = "已出貨" Then

                ' Each branch paints the whole row, from column 0 to the last column.
                fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&HC0FFC0", Color.White)
            ElseIf sStatus = "已出貨*" Then
                fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&HC0C0FF", Color.White)
            ElseIf sStatus = "已作廢" Then
                fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&HFFFFC0", Color.White)

                ' For this customer setting the voided colour set just above is painted over at
                ' once, so only this second colour shows.
                If gvCustApp = "IXLATO" Then
                    fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&HC0C0C0", Color.White)
                End If

            ElseIf sOrderType = "MD" Then
                fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&H80FF", Color.White)

            Else
                fgList.Cell(CellPropertySettings.flexcpBackColor, j, 0, j, fgList.Cols - 1) = TranslateColor("&HFFFFFF", Color.White)

            End If
        Next j

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fmMDOrder_QueryPO")
        Resume Next
    End Sub
    Private Function ExecAUDitems() As Boolean
        On Error GoTo ErrHandler
        Dim i As Object
        Dim vPOI As New PO_I
        Dim rec As Object
        Dim bUpdate As Boolean

        ' Set first, so every Exit Function after a failed save returns False.
        ExecAUDitems = False

        rec = 0
        ' A single PO_I object is reused for every row. Each field is reassigned on each pass, and
        ' the header values from the text boxes are copied into every row.
        For i = 1 To fgItem.Rows - 1

            vPOI.RNo = ValFS(fgItem(i, FGITEM_RNO2))

            vPOI.SourceID = txtSourceID.Text
            vPOI.OrderType = txtOrderType.Text
            vPOI.OrderNo = txtOrderNo2.Text

            vPOI.OrderDate = txtOrderDate.Text
            vPOI.ShipDate = txtShipDate.Text
            vPOI.ShipTime = txtShipTime.Text
            vPOI.PayType = txtPayType.Text
            vPOI.ListNo = fgItem(i, FGITEM_ListNo)
            vPOI.TypeNo = fgItem(i, FGITEM_TypeNo)
            vPOI.TypeName = fgItem(i, FGITEM_TypeName)
            vPOI.ItemName = fgItem(i, FGITEM_ItemName)
            ' Line breaks are removed before saving, so "A" & vbCrLf & "B" is stored as "AB".
            ' Remark gets the same treatment below.
            vPOI.ItemName = Replace(vPOI.ItemName, vbCrLf, "")

            vPOI.Price = ValFS(fgItem(i, FGITEM_Price))
            vPOI.PriceType = fgItem(i, FGITEM_PriceType)
            vPOI.PriceCap = fgItem(i, FGITEM_PriceCap)
            vPOI.Qty = ValFS(fgItem(i, FGITEM_Qty))
            vPOI.Amt = ValFS(fgItem(i, FGITEM_Amt))
            vPOI.KPType = fgItem(i, FGITEM_KPType)
            vPOI.ItemType = fgItem(i, FGITEM_ItemType)
            vPOI.ItemCode = fgItem(i, FGITEM_ItemCode)
            vPOI.DelMark = fgItem(i, FGITEM_DelMark)
            vPOI.Remark = fgItem(i, FGITEM_Remark)
            vPOI.Remark = Replace(vPOI.Remark, vbCrLf, "")
            vPOI.POSID = fgItem(i, FGITEM_POSID)
            vPOI.UserID = fgItem(i, FGITEM_UserID)
            vPOI.UpdUserID = fgItem(i, FGITEM_UpdUserID)
            vPOI.StoreID = fgItem(i, FGITEM_StoreID)
            vPOI.FileDate = fgItem(i, FGITEM_FileDate)
            vPOI.UpdDate = fgItem(i, FGITEM_UpdDate)

            'belong to store table
            If vPOI.RNo = 0 Then
                bUpdate = False
            Else
                bUpdate = True
            End If

            If bUpdate Then
                vPOI.RNo = ValFS(fgItem(i, FGITEM_RNO2))
                If Not vPOI.Update(goFC) Then Exit Function
            Else
                If Not vPOI.AddNew(goFC) Then Exit Function
            End If

            '單店APCS
            If Not mbStore Then
                'belong to APCS table
                If bUpdate Then
                    vPOI.RNo = ValFS(fgItem(i, FGITEM_RNo))
                    If Not vPOI.Update(mcntPO) Then Exit Function
                Else
                    If Not vPOI.AddNew(mcntPO) Then Exit Function
                End If
            End If

        Next i

        ' Reached only when every row was written: a row that fails to save, or an error, leaves
        ' the result False.
        ExecAUDitems = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("ExecAUDitems")
        Resume ExitProc
    End Function
    ''' <summary>
    ''' Copies header fields from the form into the caller's record. It returns True only after
    ''' every field is set; an error goes to ErrorProc and the result stays False.
    ''' </summary>
    Private Function MoveData(ByRef puRec As PO_H) As Boolean
        On Error GoTo ErrHandler
        Dim sTemp As String = ""
        Dim sRemark As String = ""
        MoveData = False

        puRec.OrderNo = txtOrderNo2.Text
        puRec.OrderDate = txtOrderDate.Text
        puRec.ShipDate = txtShipDate.Text
        puRec.ShipTime = txtShipTime.Text
        puRec.ShipTerm = txtShipTerm.Text
        puRec.VIPNo = txtVIPNo.Text

        puRec.CustName = txtCustName.Text
        puRec.TEL1 = txtTEL1.Text
        puRec.TEL2 = txtTEL2.Text
        puRec.INVType = txtINVType.Text

        ' The address is stored as ZIP-CityArea street: city and area and a space go before the
        ' street box as typed. For example, ZIP "100", Addr1 "A", Addr2 "B" and Addr "Main St" give
        ' "100-AB Main St". The boxes themselves are left as they are.
        sTemp = txtAddr.Text

        ' Either box alone is enough. With only Addr1 "A" and Addr "Main St", the result is "A
        ' Main St".
        If txtAddr1.Text <> "" Or txtAddr2.Text <> "" Then
            sTemp = txtAddr1.Text & txtAddr2.Text & " " & sTemp
        End If

        ' With ZIP "100", empty city and area boxes and Addr "Main St", the result is "100-Main
        ' St". With all three extra boxes empty, the street box is stored alone.
        If txtZIP.Text <> "" Then
            sTemp = txtZIP.Text & "-" & sTemp
        End If

        puRec.Addr = TrimCRLF(sTemp)


        puRec.PayType = txtPayType.Text
        puRec.Status = txtStatus2.Text

        puRec.ShipCustName = txtShipCustName.Text
        puRec.ShipTEL1 = txtShipTEL1.Text
        puRec.ShipTEL2 = txtShipTEL2.Text

        puRec.SourceID = txtSourceID.Text

        ' Delivery address uses the same rule as the billing address above.
        sTemp = txtShipAddr.Text

        If txtShipAddr1.Text <> "" Or txtShipAddr2.Text <> "" Then
            sTemp = txtShipAddr1.Text & txtShipAddr2.Text & " " & sTemp
        End If

        If txtShipZIP.Text <> "" Then
            sTemp = txtShipZIP.Text & "-" & sTemp
        End If

        puRec.ShipAddr = TrimCRLF(sTemp)


        ' The user and store IDs come from globals, not from the form's boxes.
        puRec.UserID = gUserID

        puRec.Remark = txtRemark2.Text

        puRec.StoreID = bmBK3.gStoreID
        MoveData = True
ExitProc:
        On Error Resume Next
        Exit Function
ErrHandler:
        ErrorProc("MoveData")
        Resume ExitProc
    End Function
    ''' <summary>
    ''' initForm runs after InitializeComponent because it works on controls that only exist once
    ''' that call has created them.
    ''' </summary>
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Call initForm()

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        On Error GoTo ErrHandler
        ' A modal form is only hidden by Close, so the instance and its fields stay for the next time it is
        ' shown.
        Me.Close()
ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("cmdExit_Click")
        Resume Next
    End Sub


    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        On Error GoTo ErrHandler
        Dim szWeek As String = ""
        Dim sDate As String
        Dim sTime As String
        Dim sMonth As String = ""

        ' Shows the current time in 24-hour form, for example 14:05:09, on every tick. The same
        ' label opens the error file on double-click.
        sTime = Format(Now, "HH:mm:ss")
        lblMode.Text = sTime

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorSave("Timer1_Tick", "")
        Resume Next
    End Sub

    Private Sub lblMsg_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblMsg.DoubleClick
        On Error Resume Next
        lblMsg.Text = ""
    End Sub
    ''' <summary>
    ''' Shows the creation time of the running program file as the label's tooltip on click.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblProgID.Click
        On Error GoTo ErrHandler
        Dim xFileInfo As System.IO.FileInfo
        Dim xDirectory As String
        Dim xLocation As String
        Dim xFileName As String
        Dim xInfo As Object
        ' Static, so the ToolTip survives between clicks.
        Static objToolTip As ToolTip

        xDirectory = System.Windows.Forms.Application.StartupPath
        xLocation = System.Reflection.Assembly.GetExecutingAssembly.Location
        xFileName = System.IO.Path.GetFileName(xLocation)

        ' The path is the startup folder joined with the executing assembly's file name, so the
        ' file read is the one by that name in the startup folder.
        xFileInfo = My.Computer.FileSystem.GetFileInfo(xDirectory & "\" & xFileName)

        xInfo = xFileInfo.CreationTime
        ' One ToolTip is made on the first click and reused. It shows when the running program file
        ' was created.
        If objToolTip Is Nothing Then objToolTip = New ToolTip()
        objToolTip.SetToolTip(lblProgID, xInfo)

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("lblProgID_Click")
        Resume Next
    End Sub

    Private Sub lblDate_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrHandler
        Dim vMsg As String
        Dim vTime As String = ""

        ' Opens the log file when it exists. Otherwise the missing path is shown in lblMsg, which
        ' a double-click on that label clears.
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("lblDate_DoubleClick")
        Resume Next
    End Sub
    Private Sub lblMode_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrHandler
        Dim vMsg As String
        Dim vTime As String = ""

        ' Same as the log-file handler above, but for the error file.
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            vMsg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, vMsg, 0)
        End If

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("lblMode_DoubleClick")
        Resume Next
    End Sub
    Private Sub txtShipZIP_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipZIP.DoubleClick
        On Error GoTo ErrHandler
        Dim sZip As String
        Dim rsZip As FitsRS
        Dim sCity As String
        Dim sArea As String

        ' The pick list shows each zip beside its city and area joined into one column.
        vSQL = "Select  zip , city + area from ZIP order by ZIP "
        rsZip = mCntZIP.Execute(vSQL, 0)

        sZip = ""
        sCity = ""
        sArea = ""
        ' A cancelled or failed pick leaves all three address boxes unchanged.
        If Not frmCombo.PickRST(rsZip, sZip, "", "", "") Then
            Exit Sub
        End If

        ' The city and area are looked up again from the chosen zip, because the list above shows
        ' them only as one joined column.
        vSQL = "select city , area from zip "
        vSQL = vSQL & " where zip =  " & QuotStr(sZip, False)
        rsZip = mCntZIP.Execute(vSQL, 0)
        ' If no row matches, city and area are blanked, but the chosen zip is still written.
        If rsZip.EOF Then
            sCity = ""
            sArea = ""
        Else
            sCity = rsZip("City") & ""
            sArea = rsZip("Area") & ""
        End If
        txtShipAddr1.Text = sCity
        txtShipAddr2.Text = sArea
        txtShipZIP.Text = sZip

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fmAP601_txtShipZIP_DblClick")
        Resume Next
    End Sub

    Private Sub txtShipAddr1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr1.DoubleClick
        On Error GoTo ErrHandler
        Dim rsZip As FitsRS
        Dim sCity As String
        Dim sArea As String

        vSQL = "Select distinct city from ZIP order by city "
        rsZip = mCntZIP.Execute(vSQL, 0)

        sCity = ""
        ' Cancelling leaves both boxes as they were.
        If Not frmCombo.PickRST(rsZip, sCity, "縣市", "", "") Then
            Exit Sub
        End If
        txtShipAddr1.Text = sCity
        ' The area is cleared because the area picker lists only areas of the chosen city. The ZIP
        ' box is left unchanged.
        txtShipAddr2.Text = ""

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("fmAP601_txtShipAddr1_DblClick")
        Resume Next
    End Sub

    Private Sub txtShipAddr1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr1.TextChanged

    End Sub

    Private Sub txtShipAddr2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShipAddr2.DoubleClick
        On Error GoTo ErrHandler
        Dim rsZip As FitsRS
        Dim sArea As String
        Dim sZip As Object

        ' An area can only be picked once a city is set. With an empty city the handler does
        ' nothing.
        If txtShipAddr1.Text = "" Then Exit Sub
        vSQL = "Select distinct area from ZIP"
        vSQL = vSQL & " where city = " & QuotStr(txtShipAddr1.Text, False)
        vSQL = vSQL & " order by area "
        rsZip = mCntZIP.Execute(vSQL, 0)

        sArea = ""
        If Not frmCombo.PickRST(rsZip, sArea, _T("鄉鎮區域", ""), "", "") Then
            Exit Sub
        End If
        txtShipAddr2.Text = sArea

        ' The zip is found from the city and area pair; the first returned row is used.
        vSQL = "Select zip from zip "
        vSQL = vSQL & " where city = " & QuotStr(txtShipAddr1.Text, False)
        vSQL = vSQL & " and area =  " & QuotStr(sArea, False)
        rsZip = mCntZIP.Execute(vSQL, 0)
        ' With no matching row the ZIP box is cleared rather than left with the previous zip.
        If rsZip.EOF Then
            sZip = ""
        Else
            sZip = rsZip("Zip") & ""
        End If
        txtShipZIP.Text = sZip

ExitProc:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc("txtShipAddr2_DoubleClick")
        Resume Next
    End Sub
End Class
