''' <summary>
''' One order line of the menu screen (fmSelectItem), filled from a MENUITEM/MENUTYPE row and
''' written into its grid fgTmp.
''' </summary>
Public Structure OrderItem
    Public TypeNo, ItemName, ItemCode, ItemType, KPType, CtrlFlag, Remark, ItemNote, DelMark, ServType As String
    Public Price1Cap, Price2Cap, Price3Cap, PriceCap, PriceType As String
    Public Price1, Price2, Price3, Price, Qty, Amt, AvailQty As Decimal
    Public RNo As Long
End Structure

''' <summary>
''' A menu type; fmSelectItem only declares a field of this type.
''' </summary>
Public Class MENUTYPE
End Class

''' <summary>
''' A grid helper object; fmSelectItem only declares a field of this type.
''' </summary>
Public Class FitsGrid
End Class
