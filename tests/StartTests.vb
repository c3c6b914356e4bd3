Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The start and the main window's two first jobs, through the forms as the start joins them:
''' an order added with two menu lines, and found again with 查詢.
''' </summary>
Public Class StartTests
    Inherits UITest

    <Fact>
    Public Sub AddedOrderIsSavedWithItsLinesAndListed()
        ' The tag makes the customer name unique to this run, so the header query below finds only
        ' this order.
        Dim lsName As String = Tag("Add")
        Dim lsOrderNo As String = AddOrder(lsName)
        ' Amt is compared with the sum and count of the order's PO_I lines, so header total 930
        ' must equal the two lines' total.
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Amt, (Select Sum(Amt) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as ItemAmt, (Select Count(*) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as Items From PO_H Where CustName = ?", lsName)
        Assert.False(lrs.EOF)
        Assert.Equal("930", lrs("Amt"))
        Assert.Equal("930", lrs("ItemAmt"))
        Assert.Equal("2", lrs("Items"))
        Assert.NotEqual("", lsOrderNo)
        ' Starts at row 1 to skip fgList's header row and reads column 3 of each data row.
        Assert.Contains(lsOrderNo, Enumerable.Range(1, MainForm().fgList.Rows - 1).Select(Function(i) CStr(MainForm().fgList(i, 3))))
    End Sub

    <Fact>
    Public Sub QueryBringsTheMatchingOrderIntoListAndDetails()
        Dim lsName As String = Tag("Qry")
        Dim lsOrderNo As String = AddOrder(lsName)
        Dim lForm As fmAP601 = MainForm()
        Dim lsCleared As String = Nothing
        ' The fmQuery handler is set up before cmdQuery opens the form; lsCleared is filled inside
        ' it and checked only after the click returns.
        Answer(Of fmQuery)(Sub(f)
                               f.txtCustName.Text = "X"
                               f.cmdClear.PerformClick()
                               lsCleared = f.txtCustName.Text
                               f.txtCustName.Text = lsName
                               f.cmdOK.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Assert.Equal("", lsCleared)
        ' Two rows means the header row plus exactly one matching order; fgItem's three rows hold
        ' the order's two lines.
        Assert.Equal(2, lForm.fgList.Rows)
        Assert.Equal(lsOrderNo, lForm.txtOrderNo.Text)
        Assert.Equal(lsName, lForm.txtCustName.Text)
        Assert.Equal(3, lForm.fgItem.Rows)
    End Sub

    <Fact>
    Public Sub QueryByTheEndShipDateAndTimeFindsTheOrderDueThen()
        Dim lsName As String = Tag("Qry")
        ' Ship date is set 40 days ahead at 10:00, and the query's end date and time are set to
        ' exactly those values, so the match sits on the range's end.
        Dim lsOrderNo As String = AddOrder(lsName, pHeader:=Sub(f) f.txtShipTime.Text = "10:00", piDays:=40)
        Dim lForm As fmAP601 = ResetForm()
        Answer(Of fmQuery)(Sub(f)
                               f.cmdClear.PerformClick()
                               f.txtCustName.Text = lsName
                               f.txtShipDateE.Text = Format(Today.AddDays(40), "yyyy/MM/dd")
                               f.txtShipTimeE.Text = "10:00"
                               f.cmdOK.PerformClick()
                           End Sub)
        ' Clearing first means only messages raised by this query are checked.
        Messages.Clear()
        lForm.cmdQuery.PerformClick()
        Assert.DoesNotContain("找不到資料", Messages)
        Assert.Equal(lsOrderNo, lForm.txtOrderNo.Text)
    End Sub

    <Fact>
    Public Sub QueryMatchingNothingSaysSoAndStaysOpen()
        Dim lForm As fmAP601 = MainForm()
        Dim lbStillOpen As Boolean
        Messages.Clear()
        Click(Of fmQuery)("cmdClear")
        Answer(Of fmQuery)(Sub(f)
                               f.txtCustName.Text = "NoSuchCustomer"
                               f.cmdOK.PerformClick()
                           End Sub)
        ' The second handler runs when fmQuery is shown again after OK found nothing, and
        ' cmdCancel then closes it so cmdQuery can return.
        Answer(Of fmQuery)(Sub(f)
                               lbStillOpen = f.Visible
                               f.cmdCancel.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Assert.Contains("找不到資料", Messages)
        Assert.True(lbStillOpen)
    End Sub
End Class
