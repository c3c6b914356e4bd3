''' <summary>
''' The receipt printer (see frmVSPBlank): used through its default instance, frmTM88.vsp with its
''' Device, IsPrinterInstalled and Print_PO.
''' </summary>
Public Class frmTM88
    Inherits frmVSPBlank

    ''' <summary>
    ''' Prints order psOrderNo from the database on the receipt printer (psDevice when given):
    ''' heading, psType (the copy) when given, the order's header, its lines and amounts.
    ''' </summary>
    Public Sub Print_PO(psOrderNo As String, psType As String, psDevice As String)
        On Error GoTo ErrHandler
        Const COL_FMT As String = "<1500#>700#^650#>800;"
        Dim lrsH As FitsRS, lrsI As FitsRS, lsBody As String = ""
        lrsH = goFC.ExecuteParam("Select OrderNo, OrderDate, ShipDate, ShipTime, ShipTerm, CustName, TEL1, PayedAmt, Amt, Remark From PO_H Where OrderNo = ?", psOrderNo)
        If lrsH.EOF Then
            frmMsg.ShowMsg(_T("找不到訂單", "") & ":" & psOrderNo, "", False)
            Exit Sub
        End If
        lrsI = goFC.ExecuteParam("Select ItemName, Price, Qty, Amt From PO_I Where OrderNo = ? Order by RNo", psOrderNo)
        Do While Not lrsI.EOF
            lsBody = lsBody & lrsI("ItemName") & "#" & lrsI("Price") & "#" & lrsI("Qty") & "#" & lrsI("Amt") & ";"
            lrsI.MoveNext()
        Loop
        ResetPage(11, psDevice)
        With vsp
            .TableSep = "#;"
            .StartDoc()
            .FontSize = 14
            .FontBold = True
            .Paragraph = gCustName
            .FontSize = 11
            .FontBold = False
            If psType <> "" Then .Paragraph = psType
            .Paragraph = _T("訂單編號:", "") & lrsH("OrderNo")
            .Paragraph = _T("訂貨日期:", "") & lrsH("OrderDate")
            .Paragraph = _T("交貨日期:", "") & lrsH("ShipDate") & " " & lrsH("ShipTime")
            .Paragraph = _T("取貨方式:", "") & lrsH("ShipTerm")
            .Paragraph = _T("客戶姓名:", "") & lrsH("CustName")
            .Paragraph = _T("聯絡電話:", "") & lrsH("TEL1")
            .AddTable(COL_FMT, _T("品名#單價#數量#金額;", ""), lsBody, "", "", True)
            .Paragraph = _T("訂金:", "") & FormatFS(lrsH("PayedAmt"), gAmtFmt)
            .Paragraph = _T("金額:", "") & FormatFS(lrsH("Amt"), gAmtFmt)
            .Paragraph = _T("備註:", "") & lrsH("Remark")
            .EndDoc()
            .PrintDoc()
        End With
ExitProc:
        Exit Sub
ErrHandler:
        ErrorProc("frmTM88_Print_PO")
        Resume ExitProc
    End Sub
End Class
