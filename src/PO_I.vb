''' <summary>
''' An order line, a row of PO_I (see PORecord): New PO_I, its fields set, AddNew or Update.
''' </summary>
Public Class PO_I
    Inherits PORecord

    Public OrderNo, OrderDate, OrderType, SourceID, AreaCode, ShipDate, ShipTime, PayType As Object
    Public ListNo, TypeNo, TypeName, ItemName, ItemCode, ItemType, KPType, Price, PriceType, PriceCap, Qty, Amt As Object
    Public DelMark, Remark, POSID, StoreID, UserID, UpdUserID, FileDate, UpdDate As Object
End Class
