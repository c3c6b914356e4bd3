Option Strict Off
Option Explicit On

''' <summary>
''' The order records PO_H and PO_I against the local PostgreSQL database ap601 (db/setup.sh):
''' AddNew then Update, each read back by the SELECT the order screen loads them with. The rows
''' use an order number of their own and are deleted afterwards.
''' </summary>
Public Class RecordTests
    Implements IDisposable

    ' fmAP601.Query.vb DataDisp (the order list) and DataDispItem (the order's lines), by OrderNo.
    Private Const LIST_SQL As String = "Select RNo , SourceID , OrderType ,  OrderNo , OrderDate , ShipDate , ShipTime  , CustName , VIPNo , Addr ," &
        " TEL1 , TEL2 , INVCustName , INVType , PayType  ,  AreaCode , UBNo ,  ShipCustName , ShipAddr , ShipTerm ,  ShipTEL1 ,ShipTEL2 , Discount ," &
        " MiscAmt , PayedAmt , Amt  , INVMark , ClearMark , Status , Remark , POSID , UserID , UpdUserID ,StoreID , FileDate , UpdDate  From PO_H" &
        " Where OrderNo = ?"
    Private Const ITEM_SQL As String = "Select RNo , SourceID , OrderType , OrderNo ,OrderDate , AreaCode , ShipDate , ShipTime , " &
        "PayType , ListNo , TypeNo , TypeName , ItemName ,Price , PriceType , PriceCap , Qty , Amt , KPType ," &
        "ItemType , ItemCode , DelMark , Remark , POSID ,UserID , UpdUserID , StoreID , FileDate , UpdDate  From PO_I" &
        " Where OrderNo = ? Order by Rno  "
    ''' <summary>
    ''' A connection of its own, separate from goFC, closed in Dispose after the rows are deleted.
    ''' </summary>
    Private ReadOnly mFC As New FitsConnection(PG)
    Private ReadOnly msOrderNo As String = Tag("T", 12)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Lines are removed before the header, the reverse of the order in which the tests add
        ' them.
        mFC.ExecuteParam("Delete From PO_I Where OrderNo = ?", msOrderNo)
        mFC.ExecuteParam("Delete From PO_H Where OrderNo = ?", msOrderNo)
        mFC.Close()
    End Sub

    <Fact>
    Public Sub OrderHeaderIsAddedThenUpdatedByItsRNo()
        Dim lRec As New PO_H, lRS As FitsRS
        lRec.OrderNo = msOrderNo : lRec.OrderDate = "2024/05/01" : lRec.ShipDate = "2024/05/03" : lRec.ShipTime = "10:30"
        ' ValFS turns the screen text 1,200 into 1200, which is how the amount reads back.
        lRec.CustName = "王小明" : lRec.TEL1 = "02-1234567" : lRec.Amt = ValFS("1,200") : lRec.PayedAmt = ValFS("500")
        lRec.Status = "" : lRec.Remark = "少糖" : lRec.StoreID = "S01"
        ' AddNew fills RNo. The read-back compares it, and Update later relies on it to find the
        ' row.
        Assert.True(lRec.AddNew(mFC))
        lRS = mFC.ExecuteParam(LIST_SQL, msOrderNo)
        Assert.Equal(CStr(lRec.RNo), lRS("RNo"))
        ' Discount was never set and reads back as 0. FileDate is filled although the test never
        ' sets it.
        Assert.Equal({"2024/05/01", "2024/05/03", "王小明", "1200", "500", "少糖", "S01", "0"},
                     {lRS("OrderDate"), lRS("ShipDate"), lRS("CustName"), lRS("Amt"), lRS("PayedAmt"), lRS("Remark"), lRS("StoreID"), lRS("Discount")})
        Assert.NotEqual("", lRS("FileDate"))

        lRec.CustName = "李大華" : lRec.Amt = ValFS("999.5") : lRec.Status = "已作廢" : lRec.Remark = ""
        Assert.True(lRec.Update(mFC))
        lRS = mFC.ExecuteParam(LIST_SQL, msOrderNo)
        Assert.Equal({CStr(lRec.RNo), "李大華", "999.5", "已作廢", "", "02-1234567"},
                     {lRS("RNo"), lRS("CustName"), lRS("Amt"), lRS("Status"), lRS("Remark"), lRS("TEL1")})
        ' Only one row exists for the order after Update, so the row changed in place. TEL1, which
        ' was not touched, keeps its value.
        Assert.False(lRS.MoveNext())
    End Sub

    <Fact>
    Public Sub OrderLineTakesGridTextAndKeepsDefaultsForEmptyDates()
        Dim lRec As New PO_I, lRS As FitsRS
        ' As fmAP601.Init.vb ExecAddItems fills it from a new grid row: texts, amounts through ValFS, no dates yet.
        lRec.OrderNo = msOrderNo : lRec.OrderDate = "2024/05/01" : lRec.ListNo = "1" : lRec.TypeNo = "1001" : lRec.TypeName = "蛋糕"
        ' Qty takes a whole number, so ValFS's result is converted with CLng.
        lRec.ItemName = "草莓蛋糕" : lRec.Price = ValFS("350") : lRec.PriceType = "1" : lRec.Qty = CLng(ValFS("2")) : lRec.Amt = ValFS("700")
        ' The dates are given as empty strings. The read-back finds FileDate and UpdDate both
        ' filled, so empty dates leave the database's own values.
        lRec.DelMark = "" : lRec.FileDate = "" : lRec.UpdDate = ""
        Assert.True(lRec.AddNew(mFC))
        lRS = mFC.ExecuteParam(ITEM_SQL, msOrderNo)
        Assert.Equal({CStr(lRec.RNo), "1", "1001", "草莓蛋糕", "350", "2", "700", ""},
                     {lRS("RNo"), lRS("ListNo"), lRS("TypeNo"), lRS("ItemName"), lRS("Price"), lRS("Qty"), lRS("Amt"), lRS("DelMark")})
        Assert.NotEqual("", lRS("FileDate"))
        Assert.NotEqual("", lRS("UpdDate"))

        ' An UpdDate that is given is written exactly as given.
        lRec.Qty = 3 : lRec.Amt = ValFS("1050") : lRec.UpdDate = "2024/05/02 09:15:00"
        Assert.True(lRec.Update(mFC))
        lRS = mFC.ExecuteParam(ITEM_SQL, msOrderNo)
        Assert.Equal({"3", "1050", "2024/05/02 09:15:00"}, {lRS("Qty"), lRS("Amt"), lRS("UpdDate")})
    End Sub

    <Fact>
    Public Sub UpdateOfAMissingRecordIsFalse()
        Dim lRec As New PO_H
        lRec.OrderNo = msOrderNo
        ' RNo −1 matches no row, so Update must return False rather than succeed with nothing
        ' changed.
        lRec.RNo = -1
        Assert.False(lRec.Update(mFC))
    End Sub
End Class
