Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' The ZIP, city and area pickers on the customer and receiver address (Zip3.mdb beside the program,
''' served by the Jet stand-in), and the split of a stored "ZIP-CityArea rest" address back into its
''' boxes, in fmAP601 and fmMDOrder; and fmMDOrder without Zip3.mdb.
''' </summary>
Public Class ZipTests
    Inherits UITest
    Private ReadOnly msZip3 As String = System.IO.Path.Combine(App.Path, "Zip3.mdb")

    ''' <summary>Double-clicks pBox, as the user does, and picks the row whose code is psCode in the frmCombo it opens.</summary>
    Private Shared Sub PickIn(pBox As Control, psCode As String)
        PickCode(psCode)
        Raise(pBox, "DoubleClick")
    End Sub

    ''' <summary>A split-delivery order (分批交貨) whose customer lives at 407-台中市西屯區 台灣大道3號.</summary>
    Private Function AddParentOrder() As String
        Return AddOrder(Tag("MD"), {"草莓蛋糕"}, Sub(f)
                                                   f.txtShipTerm.Text = "分批交貨"
                                                   f.txtZIP.Text = "407" : f.txtAddr1.Text = "台中市" : f.txtAddr2.Text = "西屯區"
                                                   f.txtAddr.Text = "台灣大道3號"
                                               End Sub)
    End Function

    <Fact>
    Public Sub PickedZipFillsCityAndAreaOfBothAddresses()
        Dim lForm As fmAP601 = MainForm()
        lForm.cmdAddnew.PerformClick()
        PickIn(lForm.txtZIP, "106")
        PickIn(lForm.txtShipZIP, "234")
        Dim lsListed As String = Listed
        Dim lsGot As String = String.Join("|", lForm.txtZIP.Text, lForm.txtAddr1.Text, lForm.txtAddr2.Text, lForm.txtShipZIP.Text, lForm.txtShipAddr1.Text, lForm.txtShipAddr2.Text)
        lForm.cmdCancel.PerformClick()
        Assert.Equal("新北市永和區", lsListed)
        Assert.Equal("106|台北市|大安區|234|新北市|永和區", lsGot)
    End Sub

    <Fact>
    Public Sub PickedCityThenAreaFillTheReceiverZip()
        Dim lForm As fmAP601 = MainForm()
        lForm.cmdAddnew.PerformClick()
        lForm.txtShipAddr2.Text = "中正區"
        PickIn(lForm.txtShipAddr1, "高雄市")
        Dim lsAreaAfterCity As String = lForm.txtShipAddr2.Text
        PickIn(lForm.txtShipAddr2, "苓雅區")
        Dim lsGot As String = String.Join("|", lForm.txtShipZIP.Text, lForm.txtShipAddr1.Text, lForm.txtShipAddr2.Text)
        lForm.cmdCancel.PerformClick()
        Assert.Equal("", lsAreaAfterCity)
        Assert.Equal("802|高雄市|苓雅區", lsGot)
    End Sub

    ''' <summary>
    ''' ZIP 100 is given a second area (城中區, after 中正區); the customer address picked with it
    ''' is saved as "ZIP-CityArea rest" and, found again with 查詢, comes back split on the second area,
    ''' the receiver address on 中正區 on the first.
    ''' </summary>
    <Fact>
    Public Sub AddressOnAZipWithTwoAreasIsSavedAndSplitsBack()
        Dim lCn As New FitsConnection("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & msZip3)
        lCn.ExecuteParam("Insert Into ZIP (zip, city, area) Values (?, ?, ?)", "100", "台北市", "城中區")
        Try
            Dim lsName As String = Tag("Zip")
            AddOrder(lsName, {"草莓蛋糕"}, Sub(f)
                                               PickIn(f.txtAddr1, "台北市")
                                               PickIn(f.txtAddr2, "城中區")
                                               f.txtAddr.Text = "中華路一段1號"
                                               f.txtShipZIP.Text = "100" : f.txtShipAddr1.Text = "台北市" : f.txtShipAddr2.Text = "中正區"
                                               f.txtShipAddr.Text = "重慶南路一段2號"
                                           End Sub)
            Dim lForm As fmAP601 = Query(lsName)
            Dim lrs As FitsRS = goFC.ExecuteParam("Select Addr, ShipAddr From PO_H Where CustName = ?", lsName)
            Assert.Equal("100-台北市城中區 中華路一段1號|100-台北市中正區 重慶南路一段2號", lrs("Addr") & "|" & lrs("ShipAddr"))
            Assert.Equal("100|台北市|城中區|中華路一段1號", String.Join("|", lForm.txtZIP.Text, lForm.txtAddr1.Text, lForm.txtAddr2.Text, lForm.txtAddr.Text))
            Assert.Equal("100|台北市|中正區|重慶南路一段2號", String.Join("|", lForm.txtShipZIP.Text, lForm.txtShipAddr1.Text, lForm.txtShipAddr2.Text, lForm.txtShipAddr.Text))
        Finally
            lCn.ExecuteParam("Delete From ZIP Where zip = ? And area = ?", "100", "城中區")
            lCn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A customer address of several words on a picked ZIP and a receiver address on a typed ZIP alone are
    ''' stored as typed and stay so through 修正 + 確認 at once and after the order is shown again; the next
    ''' order, on a ZIP with no row, shows no city or area of the order before it and keeps its street whole.
    ''' </summary>
    <Fact>
    Public Sub AddressesStayAsTypedThroughUnchangedSaves()
        Dim lsTag As String = Tag("Zip")
        AddOrder(lsTag & "A", {"草莓蛋糕"}, Sub(f)
                                                 PickIn(f.txtZIP, "106")
                                                 f.txtAddr.Text = "No 1 Zhongshan Rd"
                                                 f.txtShipZIP.Text = "234" : f.txtShipAddr.Text = "YonghePark7"
                                             End Sub)
        Dim lForm As fmAP601 = MainForm()
        lForm.cmdUpdate.PerformClick() : lForm.cmdExec.PerformClick()
        AddOrder(lsTag & "B", {"草莓蛋糕"}, Sub(f)
                                                 f.txtZIP.Text = "999"       ' no row in the ZIP table
                                                 f.txtAddr.Text = "Lane 3 No 8"
                                             End Sub, 20)
        lForm = Query(lsTag)                        ' A, then B
        lForm.cmdUpdate.PerformClick() : lForm.cmdExec.PerformClick()
        Dim lsShownA As String = String.Join("|", lForm.txtZIP.Text, lForm.txtAddr1.Text, lForm.txtAddr2.Text, lForm.txtAddr.Text)
        lForm.cmdNext.PerformClick()
        Dim lsShownB As String = String.Join("|", lForm.txtZIP.Text, lForm.txtAddr1.Text, lForm.txtAddr2.Text, lForm.txtAddr.Text)
        lForm.cmdUpdate.PerformClick() : lForm.cmdExec.PerformClick()
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Addr, ShipAddr From PO_H Where CustName Like ? Order By CustName", lsTag & "%")
        Assert.Equal("106-台北市大安區 No 1 Zhongshan Rd|234-YonghePark7", lrs("Addr") & "|" & lrs("ShipAddr"))
        lrs.MoveNext()
        Assert.Equal("999-Lane 3 No 8", lrs("Addr"))
        Assert.Equal("106|台北市|大安區|No 1 Zhongshan Rd", lsShownA)
        Assert.Equal("999|||Lane 3 No 8", lsShownB)
    End Sub

    ''' <summary>A child's address and delivery address, taken from a parent's of several words, stay whole when the child is saved and saved again unchanged.</summary>
    <Fact>
    Public Sub ChildAddressesStayAsTypedThroughUnchangedSaves()
        Dim lsParent As String = AddOrder(Tag("MD"), {"草莓蛋糕"}, Sub(f)
                                                                   f.txtShipTerm.Text = "分批交貨"
                                                                   PickIn(f.txtZIP, "106")
                                                                   f.txtAddr.Text = "Lane 3 No 8"
                                                               End Sub)
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             f.fgItem(1, 18) = 1
                             f.txtShipDate.Text = Format(Today.AddDays(7), "yyyy/MM/dd")
                             f.txtShipTerm.Text = "外送"
                             f.cmdExec.PerformClick()
                             f.fgList.Row = 1
                             f.cmdUpdate.PerformClick()
                             f.cmdExec.PerformClick()
                         End Sub)
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Addr, ShipAddr From PO_H Where INVCustName = ?", lsParent)
        Assert.Equal("106-台北市大安區 Lane 3 No 8|106-台北市大安區 Lane 3 No 8", lrs("Addr") & "|" & lrs("ShipAddr"))
    End Sub

    <Fact>
    Public Sub SplitDeliveryScreenSplitsTheParentAddress()
        Dim lsGot As String = Nothing
        OpenMD(AddParentOrder(), Sub(f) lsGot = String.Join("|", f.txtZIP.Text, f.txtAddr1.Text, f.txtAddr2.Text, f.txtAddr.Text))
        Assert.Equal("407|台中市|西屯區|台灣大道3號", lsGot)
    End Sub

    <Fact>
    Public Sub DeliveryPagePickersFillZipCityAndArea()
        Dim lsByZip As String = Nothing, lsByArea As String = Nothing
        OpenMD(AddParentOrder(), Sub(f)
                                     f.cmdAddnew.PerformClick()
                                     PickIn(f.txtShipZIP, "231")
                                     lsByZip = String.Join("|", f.txtShipZIP.Text, f.txtShipAddr1.Text, f.txtShipAddr2.Text)
                                     PickIn(f.txtShipAddr1, "高雄市")
                                     PickIn(f.txtShipAddr2, "新興區")
                                     lsByArea = String.Join("|", f.txtShipZIP.Text, f.txtShipAddr1.Text, f.txtShipAddr2.Text)
                                     f.cmdCancel.PerformClick()
                                 End Sub)
        Assert.Equal("231|新北市|新店區", lsByZip)
        Assert.Equal("800|高雄市|新興區", lsByArea)
    End Sub

    ''' <summary>Without Zip3.mdb the city and area boxes are hidden and the address after the ZIP stays whole.</summary>
    <Fact>
    Public Sub WithoutZip3TheAddressStaysWhole()
        Dim lsOrderNo As String = AddParentOrder()
        Dim lsGot As String = Nothing
        System.IO.File.Move(msZip3, msZip3 & ".away")
        Try
            Using lForm As New fmMDOrder
                Answer(Of fmMDOrder)(Sub(f)
                                         lsGot = String.Join("|", f.txtAddr1.Visible, f.txtZIP.Text, f.txtAddr.Text)
                                         f.cmdExit.PerformClick()
                                     End Sub)
                lForm.ShowForm(lsOrderNo)
            End Using
        Finally
            System.IO.File.Move(msZip3 & ".away", msZip3)
        End Try
        Assert.Equal("False|407|台中市西屯區 台灣大道3號", lsGot)
    End Sub
End Class
