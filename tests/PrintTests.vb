Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The print jobs of the main window, through the form as the start joins it: orders saved with the
''' record classes as the screens save them and queried into the list, then printed. What the printer
''' stand-in received is read from the preview (vsp.DocumentText) or from the files PrintDoc wrote.
''' </summary>
Public Class PrintTests
    Inherits UITest

    ''' <summary>Saves an order of two lines, 草莓蛋糕 450 x1 and 巧克力蛋糕 480 x piQty, deposit 300; returns its number.</summary>
    Private Function SaveOrder(psCustName As String, Optional piQty As Integer = 2, Optional psStatus As String = "",
                               Optional psShipTerm As String = "", Optional psParent As String = "") As String
        Dim lsNo As String = Tag("P", 10)
        MainForm()
        ' The order type is MD only when a parent number is given, and that number goes into
        ' INVCustName, which is how a child is tied to its parent. Amt is 450 + 480 × piQty, so
        ' the default of 2 gives 1,410 and a quantity of 1 gives 930.
        Assert.True(New PO_H With {.OrderNo = lsNo, .OrderType = If(psParent = "", "1", "MD"), .OrderDate = "2026/01/02", .ShipDate = "2026/02/03",
                    .ShipTime = "10:00", .ShipTerm = psShipTerm, .CustName = psCustName, .TEL1 = "0223456789", .TEL2 = "0912345678",
                    .INVCustName = psParent, .Status = psStatus, .StoreID = gStoreID, .PayedAmt = 300, .Amt = 450 + 480 * piQty}.AddNew(goFC))
        ' Each entry holds the list number, name, code, price and quantity, split on |. The line
        ' amount is price times quantity, for example 480 × 2 = 960.
        For Each lsItem In {"1|草莓蛋糕|C001|450|1", "2|巧克力蛋糕|C002|480|" & piQty}
            Dim ls() As String = Split(lsItem, "|")
            Assert.True(New PO_I With {.OrderNo = lsNo, .ListNo = CInt(ls(0)), .TypeName = "蛋糕", .ItemName = ls(1), .ItemCode = ls(2), .Price = CDec(ls(3)),
                        .PriceCap = "6吋", .Qty = CDec(ls(4)), .Amt = CDec(ls(3)) * CDec(ls(4)), .ItemType = "NT", .StoreID = gStoreID}.AddNew(goFC))
        Next
        Return lsNo
    End Function

    ''' <summary>Clicks pButton and returns the text of the preview it shows.</summary>
    Private Function Preview(pButton As Button) As String
        Dim lsDoc As String = Nothing
        ' The handler is registered before the click because the click is what opens the preview.
        ' It copies the document text and closes the form.
        Answer(Of frmVSPBlank)(Sub(f)
                                   lsDoc = f.vsp.DocumentText
                                   f.Close()
                               End Sub)
        pButton.PerformClick()
        ' Stays Nothing when the click opened no preview.
        Return lsDoc
    End Function

    ''' <summary>Prints on the receipt printer psPrinter (AP7\KP\CPrinter); the slips PrintDoc wrote, in order.</summary>
    Private Function PrintByTM(pForm As fmAP601, psPrinter As String, pbOneCopy As Boolean) As String()
        ' Each call uses a new folder, passed on through AP601_PRINT_DIR, so the files listed
        ' afterwards are only those this print wrote.
        Dim lsDir As String = Path.Combine(Path.GetTempPath(), "ap601print_" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("AP601_PRINT_DIR", lsDir)
        pForm.chkT88OrderNoCopy.Checked = pbOneCopy
        pForm.chkPrintByTM.Checked = True
        ' The printer name reaches the print code through the AP7\KP\CPrinter setting while the
        ' click runs.
        WithSetting("AP7", "KP", "CPrinter", psPrinter, AddressOf pForm.cmdPrintOrder.PerformClick)
        pForm.chkPrintByTM.Checked = False
        pForm.chkT88OrderNoCopy.Checked = False
        ' Names are sorted ordinally. The callers expect index 0 to be the accounting copy and
        ' index 1 the customer copy.
        Return Directory.GetFiles(lsDir).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub PrintOrderPreviewHoldsAccountingAndCustomerCopiesOrOneCopy()
        Dim lsName As String = Tag("Prn")
        Dim lsNo As String = SaveOrder(lsName)
        Dim lForm As fmAP601 = Query(lsName)
        lForm.chkPrintSign.Checked = False
        Dim lsDoc As String = Preview(lForm.cmdPrintOrder)
        lForm.chkT88OrderNoCopy.Checked = True
        Dim lsOne As String = Preview(lForm.cmdPrintOrder)
        lForm.chkT88OrderNoCopy.Checked = False
        ' In one document the accounting copy must come before the customer copy. With
        ' chkT88OrderNoCopy ticked, only the customer copy is printed.
        Assert.True(lsDoc.IndexOf("會計聯") >= 0 AndAlso lsDoc.IndexOf("會計聯") < lsDoc.IndexOf("顧客聯"))
        Assert.Contains(gCustName & vbCrLf & "客戶訂單", lsDoc)
        Assert.Contains("訂單編號: | " & lsNo & " | 訂貨日期: | 2026/01/02", lsDoc)
        Assert.Contains("客戶姓名: | " & lsName, lsDoc)
        Assert.Contains("2 | 巧克力蛋糕 |  | 6吋 | 480 | 2 | 960 | ", lsDoc)
        ' The balance is the amount minus the deposit: 1,410 − 300 = 1110. The amount carries a
        ' thousands separator and the balance does not.
        Assert.Contains("訂金: | 300 | 金額: | 1,410 | 餘額: | 1110", lsDoc)
        ' Splitting on a marker and subtracting one counts its occurrences: two signature lines
        ' and two item headers, one for each copy.
        Assert.Equal(2, Split(lsDoc, "收貨人簽名:").Length - 1)
        Assert.Equal(2, Split(lsDoc, "序號 | 品名").Length - 1)     ' the items' header once a copy
        Assert.DoesNotContain("會計聯", lsOne)
        Assert.Contains("顧客聯", lsOne)
        Assert.Contains("1 | 草莓蛋糕 |  | 6吋 | 450 | 1 | 450 | ", lsOne)
    End Sub

    <Fact>
    Public Sub PrintOrderSTLContractFromTheDatabaseHasAPagePerChildOrder()
        Dim lsName As String = Tag("Stl")
        Dim lsNo As String = SaveOrder(lsName, psShipTerm:="分批交貨")
        Dim lsChild As String = SaveOrder(Mid(lsName, 4), 1, psParent:=lsNo)
        ' A voided second child is added. The result has two pages, the parent and the one live
        ' child, so the voided child gets no page.
        SaveOrder(Mid(lsName, 4), 1, "已作廢", psParent:=lsNo)
        Dim lForm As fmAP601 = Query(lsName)
        Dim lsPages() As String = {}
        ' This runs as the STL build. Pages are split on form feeds.
        AsBuild("STL", Sub() lsPages = Split(Preview(lForm.cmdPrintOrder), vbFormFeed))
        Assert.Equal(2, lsPages.Length)
        Assert.Contains("訂 購 合 約 單" & vbCrLf & "訂單編號:" & lsNo, lsPages(0))
        Assert.Contains("2 | C002 | 巧克力蛋糕 | 480 | 2 |  | " & lsNo, lsPages(0))
        ' Parent totals are 1,410 original, 0 discount, 1,410 total, 300 deposit and 1,110
        ' balance.
        Assert.Contains("1,410 | 0 | 1,410 | 300 | 1,110", lsPages(0))
        Assert.Contains("訂單編號:" & lsChild, lsPages(1))
        Assert.Contains("總單: | " & lsNo, lsPages(1))
        Assert.Contains("0 | 0 | 0 | 0 | 0", lsPages(1))
        ' The item header and the original-total label each appear once on the parent page, so its
        ' content is not repeated.
        Assert.Equal(1, Split(lsPages(0), "序號 | 代號").Length - 1)
        Assert.Equal(1, Split(lsPages(0), "原價總金額").Length - 1)
    End Sub

    <Fact>
    Public Sub PrintOrderByTM88SendsBothSlipsToTheRegistryPrinter()
        Dim lsName As String = Tag("Tm")
        Dim lsNo As String = SaveOrder(lsName)
        Dim lForm As fmAP601 = Query(lsName)
        ' TM88 with both copies gives two slip files, each named with the printer.
        Dim lsFiles() As String = PrintByTM(lForm, "TM88", False)
        Assert.Equal(2, lsFiles.Length)
        Assert.All(lsFiles, Sub(f) Assert.Contains("_TM88", f))
        Assert.Contains("會計聯", File.ReadAllText(lsFiles(0)))
        Dim lsSlip As String = File.ReadAllText(lsFiles(1))
        Assert.Contains("顧客聯", lsSlip)
        Assert.Contains("訂單編號:" & lsNo & vbCrLf, lsSlip)
        Assert.Contains("巧克力蛋糕-6吋 | 480 | 2 | " & vbCrLf, lsSlip)
        Assert.Contains("金額:1,410" & vbCrLf & "餘額:1110", lsSlip)
        Assert.Equal("己列印訂單(TM)", lForm.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub PrintOrderOnNIPPrintsOneThreeColumnSlip()
        Dim lsName As String = Tag("Nip")
        Dim lsNo As String = SaveOrder(lsName)
        ' NIP with one copy gives a single three-column slip whose header appears once and with no
        ' accounting copy.
        Dim lsFiles() As String = PrintByTM(Query(lsName), "NIP", True)
        Assert.Single(lsFiles)
        Dim lsSlip As String = File.ReadAllText(lsFiles(0))
        Assert.Contains("訂單編號:" & lsNo, lsSlip)
        Assert.Contains("品名 | 單價 | 數量" & vbCrLf & "草莓蛋糕-6吋 | 450 | 1" & vbCrLf, lsSlip)
        Assert.Equal(1, Split(lsSlip, "品名 | 單價 | 數量").Length - 1)
        Assert.DoesNotContain("會計聯", lsSlip)
    End Sub

    <Fact>
    Public Sub PrintOrderDoesNothingInAddOrModifyMode()
        Dim lsName As String = Tag("Mode")
        SaveOrder(lsName)
        Dim lForm As fmAP601 = Query(lsName)
        Messages.Clear()
        ' Print is pressed once in modify mode and once in add mode, and each is left by Cancel.
        ' No entry naming frmVSPBlank may appear for either.
        lForm.cmdUpdate.PerformClick()
        lForm.cmdPrintOrder.PerformClick()
        lForm.cmdCancel.PerformClick()
        lForm.cmdAddnew.PerformClick()
        lForm.cmdPrintOrder.PerformClick()
        lForm.cmdCancel.PerformClick()
        ' Pending window messages are processed before Messages is checked.
        Application.DoEvents()
        Assert.DoesNotContain(Messages, Function(s) s.StartsWith("frmVSPBlank"))
    End Sub

    <Fact>
    Public Sub OrderListPrintsEveryListedOrderAndTheTotal()
        Dim lsName As String = Tag("Lst")
        Dim lsNo1 As String = SaveOrder(lsName & "A")
        ' The amounts 1,410 and 930 add up to the 2,340 total the list must print.
        Dim lsNo2 As String = SaveOrder(lsName & "B", 1)
        Dim lsDoc As String = Preview(Query(lsName).cmdPrintOrderList)
        Assert.Contains("訂單編號 | 訂單日期 | 交貨日期 | 時間 | 客戶 | 電話 | 手機 | 訂金 | 金額", lsDoc)
        Assert.Contains(lsNo1 & " | 2026/01/02 | 2026/02/03 | 10:00 | " & lsName & "A | 0223456789 | 0912345678 | 300 | 1410", lsDoc)
        Assert.Contains(lsNo2 & " | 2026/01/02 | 2026/02/03 | 10:00 | " & lsName & "B | 0223456789 | 0912345678 | 300 | 930", lsDoc)
        Assert.Contains("總金額:2,340", lsDoc)
    End Sub

    <Fact>
    Public Sub OrderStatisticsPrintsStoreStatusTotalsAndSummaryLines()
        Dim lsName As String = Tag("Sta")
        Dim lsNo1 As String = SaveOrder(lsName & "A")
        Dim lsNo2 As String = SaveOrder(lsName & "B", 1, "已取貨")
        Dim lsDoc As String = Preview(Query(lsName).cmdPrintOrderList2)
        Assert.Contains(gStoreID & " | " & lsNo1 & " | 2026/01/02 | 2026/02/03 | 10:00 | " & lsName & "A | 0223456789 | 300 | 1410 | " & vbCrLf, lsDoc)
        Assert.Contains(gStoreID & " | " & lsNo2 & " | 2026/01/02 | 2026/02/03 | 10:00 | " & lsName & "B | 0223456789 | 300 | 930 | 已取貨", lsDoc)
        ' The total row sums the deposits (300 + 300 = 600) and the amounts (1410 + 930 = 2340).
        ' The summary splits 2,340 into 930 picked up and 1,410 not picked up.
        Assert.Contains("合計 |  |  |  |  |  |  | 600 | 2340 | ", lsDoc)
        Assert.Contains("總金額:2,340" & vbCrLf & "已付訂金總額:600" & vbCrLf & "己取貨總額:930" & vbCrLf & "未取貨總額:1,410", lsDoc)
    End Sub

    <Fact>
    Public Sub HiddenTM88ListMarksSelectedOrdersShippedUnlessPickedUp()
        Dim lsName As String = Tag("Shp")
        Dim lsNo1 As String = SaveOrder(lsName & "A")
        Dim lsNo2 As String = SaveOrder(lsName & "B", 1, "已取貨")
        Dim lForm As fmAP601 = Query(lsName)
        lForm.fgList.Row = 1
        ' Rows 1 to 2 select both orders. Read back by customer name, A is the unshipped one and B
        ' the picked-up one.
        lForm.fgList.RowSel = 2
        ' The button is hidden, so its Click event is raised directly rather than through
        ' PerformClick.
        AsBuild("SP", Sub() Raise(lForm.cmdTM88List, "Click"))
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Status, (Select Count(*) From APLog Where Action = '印出貨單' And Detail = OrderNo) As Logs From PO_H Where OrderNo In (?, ?) Order By CustName", lsNo1, lsNo2)
        ' The unshipped order becomes 已出貨 while the picked-up one keeps its status. Each gets
        ' exactly one APLog entry carrying its order number.
        Assert.Equal("已出貨", lrs("Status"))
        Assert.Equal("1", lrs("Logs"))
        lrs.MoveNext()
        Assert.Equal("已取貨", lrs("Status"))
        Assert.Equal("1", lrs("Logs"))
    End Sub

    <Fact>
    Public Sub HiddenTM88ListLeavesARowWhoseUpdateFailsUnmarked()
        Dim lsName As String = Tag("Shp")
        SaveOrder(lsName)
        Dim lForm As fmAP601 = Query(lsName)
        lForm.fgList.Row = 1
        lForm.fgList.RowSel = 1
        ' With NOT VALID, PostgreSQL adds the check without testing existing rows, so only the
        ' update to 已出貨 is refused. It is dropped in Finally so later tests can ship orders.
        goFC.ExecuteParam("Alter Table PO_H Add Constraint NoShip Check (Status <> '已出貨') Not Valid")
        Try
            AsBuild("SP", Sub() Raise(lForm.cmdTM88List, "Click"))
        Finally
            goFC.ExecuteParam("Alter Table PO_H Drop Constraint NoShip")
        End Try
        ' Column 28 of the list row stays empty when that row's update was refused.
        Assert.Equal("", lForm.fgList(1, 28))
    End Sub

    <Fact>
    Public Sub HiddenTestButtonPrintsThroughPrintPO()
        Messages.Clear()
        Raise(MainForm().cmdTest, "Click")
        Application.DoEvents()
        Assert.Contains(Messages, Function(s) s.Contains("xxxxxx"))
    End Sub
End Class
