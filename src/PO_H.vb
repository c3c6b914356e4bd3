''' <summary>
''' An order header, a row of PO_H (see PORecord): New PO_H, its fields set, AddNew or Update.
''' </summary>
Public Class PO_H
    Inherits PORecord

    Public OrderNo, OrderDate, OrderType, SourceID, Status, StoreID, POSID, UserID, UpdUserID As Object
    Public CustName, VIPNo, TEL1, TEL2, Addr, UBNo, INVCustName, INVType, PayType, Amt, PayedAmt, Remark As Object
    Public ShipDate, ShipTime, ShipTerm, ShipCustName, ShipTEL1, ShipTEL2, ShipAddr As Object
End Class
