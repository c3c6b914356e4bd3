Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The start and the main window's two first jobs, through the forms as the start joins them:
''' an order added with two menu lines, and found again with 查詢.
''' </summary>
Public Class StartTests

    ''' <summary>新增, the header, two lines from the menu picker, 確認.</summary>
    Friend Shared Function AddOrder(psCustName As String) As String
        Dim lForm As fmAP601 = MainForm()
        lForm.cmdAddnew.PerformClick()
        lForm.txtShipDate.Text = Format(Today.AddDays(30), "yyyy/MM/dd")
        lForm.txtCustName.Text = psCustName
        lForm.txtTEL1.Text = "0912345678"
        Answer(Of fmSelectItem)(Sub(f)
                                    For Each lsItem As String In {"草莓蛋糕", "巧克力蛋糕"}
                                        Btn(f, lsItem).PerformClick()
                                    Next
                                    f.cmdOK.PerformClick()
                                End Sub)
        lForm.cmdAddItem.PerformClick()
        lForm.cmdExec.PerformClick()
        Return lForm.txtOrderNo.Text
    End Function

    <Fact>
    Public Sub AddedOrderIsSavedWithItsLinesAndListed()
        Dim lsName As String = "Add" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lsOrderNo As String = AddOrder(lsName)
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Amt, (Select Sum(Amt) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as ItemAmt, (Select Count(*) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as Items From PO_H Where CustName = ?", lsName)
        Assert.False(lrs.EOF)
        Assert.Equal("930", lrs("Amt"))
        Assert.Equal("930", lrs("ItemAmt"))
        Assert.Equal("2", lrs("Items"))
        Assert.NotEqual("", lsOrderNo)
        Assert.Contains(lsOrderNo, Enumerable.Range(1, MainForm().fgList.Rows - 1).Select(Function(i) CStr(MainForm().fgList(i, 3))))
    End Sub

    <Fact>
    Public Sub QueryBringsTheMatchingOrderIntoListAndDetails()
        Dim lsName As String = "Qry" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lsOrderNo As String = AddOrder(lsName)
        Dim lForm As fmAP601 = MainForm()
        Dim lsCleared As String = Nothing
        Answer(Of fmQuery)(Sub(f)
                               f.txtCustName.Text = "X"
                               f.cmdClear.PerformClick()
                               lsCleared = f.txtCustName.Text
                               f.txtCustName.Text = lsName
                               f.cmdOK.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Assert.Equal("", lsCleared)
        Assert.Equal(2, lForm.fgList.Rows)
        Assert.Equal(lsOrderNo, lForm.txtOrderNo.Text)
        Assert.Equal(lsName, lForm.txtCustName.Text)
        Assert.Equal(3, lForm.fgItem.Rows)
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
        Answer(Of fmQuery)(Sub(f)
                               lbStillOpen = f.Visible
                               f.cmdCancel.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Assert.Contains("找不到資料", Messages)
        Assert.True(lbStillOpen)
    End Sub
End Class
