' A Windows Forms designer partial class that declares order-entry controls, shared order and
' connection state, and fixed column indexes for three C1FlexGrid grids: fgSumItem, fgItem and
' fgList. The other half of the partial class can use these constants to reach grid cells by
' position, so each constant must match the column layout of its grid. The Dispose override frees
' the designer's component container before the base form cleans up.
Imports System.Data.SqlTypes
Imports C1.Win.C1FlexGrid
Imports Libary = Customer.Model.Library
Imports POS.Model
Imports POS.Constant

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmMDOrder
    Inherits System.Windows.Forms.Form

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so handlers written with Handles clauses can attach to them,
    ''' and Friend lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents cmdPrintOrder As System.Windows.Forms.Button
    Friend WithEvents lblOrderType As System.Windows.Forms.Label
    Friend WithEvents txtOrderType As System.Windows.Forms.TextBox
    Friend WithEvents lblAreaCode As System.Windows.Forms.Label
    Friend WithEvents txtAreaCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdCalcS2Qty As System.Windows.Forms.Button

    '--- 訂貨單主檔 ---- 
    Private mcntPO As FitsConnection
    Private msPOHead As String
    Private mbStore As Boolean                   '判斷是否可以輸入退貨資料
    Private msHostIP As String
    Private msOrderNo As String
    Private msQuerySQL As String   '查詢GridList SQL
    Private miRNO_POH As Long
    ''' <summary>
    ''' mCntZIP is a second FitsConnection, held apart from mcntPO, and it sits beside the mbUseZIP
    ''' flag.
    ''' </summary>
    Private mCntZIP As FitsConnection
    Private mbUseZIP As Boolean                 '是否使用到123郵遞地址

    '== fgSumItem Column ==
    Private Const FGSUMITEM_ListNo As Integer = 0       '列
    ''' <summary>
    ''' With FGSUMITEM_ListNo, these are zero-based indexes 0 through 10, so the summary grid needs
    ''' at least 11 columns for every constant to address a valid cell.
    ''' </summary>
    Private Const FGSUMITEM_TypeNo As Integer = 1       '項次
    Private Const FGSUMITEM_TypeName As Integer = 2     '類別
    Private Const FGSUMITEM_ItemName As Integer = 3     '品名/規格
    Private Const FGSUMITEM_Price As Integer = 4        '售價
    Private Const FGSUMITEM_PriceType As Integer = 5    '天期性質
    Private Const FGSUMITEM_PriceCap As Integer = 6     '盤價量
    Private Const FGSUMITEM_OrderQty As Integer = 7     '訂量
    Private Const FGSUMITEM_TotalOut As Integer = 8     '已出數量
    Private Const FGSUMITEM_AvailQty As Integer = 9     '可出數量
    Private Const FGSUMITEM_Qty As Integer = 10          '數量


    '== fgItem Column ==
    Private Const FGITEM_RNo As Integer = 0
    ''' <summary>
    ''' With FGITEM_RNo, fgItem uses contiguous indexes 0 through 32, which needs 33 columns.
    ''' Several names also appear in the other sets at different positions. For example, Qty is 10
    ''' in fgSumItem and 18 here, so a constant from one set must not be used on another grid.
    ''' </summary>
    Private Const FGITEM_SourceID As Integer = 1
    Private Const FGITEM_OrderType As Integer = 2
    Private Const FGITEM_OrderNo As Integer = 3
    Private Const FGITEM_OrderDate As Integer = 4
    Private Const FGITEM_AreaCode As Integer = 5
    Private Const FGITEM_ShipDate As Integer = 6
    Private Const FGITEM_ShipTime As Integer = 7
    Private Const FGITEM_PayType As Integer = 8
    Private Const FGITEM_ListNo As Integer = 9
    Private Const FGITEM_TypeNo As Integer = 10
    Private Const FGITEM_TypeName As Integer = 11
    Private Const FGITEM_ItemName As Integer = 12
    Private Const FGITEM_Price As Integer = 13
    Private Const FGITEM_PriceType As Integer = 14
    Private Const FGITEM_PriceCap As Integer = 15
    Private Const FGITEM_TotalQty As Integer = 16
    Private Const FGITEM_AvailQty As Integer = 17
    Private Const FGITEM_Qty As Integer = 18
    Private Const FGITEM_Amt As Integer = 19
    Private Const FGITEM_KPType As Integer = 20
    Private Const FGITEM_ItemType As Integer = 21
    Private Const FGITEM_ItemCode As Integer = 22
    Private Const FGITEM_DelMark As Integer = 23
    Private Const FGITEM_Remark As Integer = 24
    Private Const FGITEM_POSID As Integer = 25
    Private Const FGITEM_UserID As Integer = 26
    Private Const FGITEM_UpdUserID As Integer = 27
    Private Const FGITEM_StoreID As Integer = 28
    Private Const FGITEM_FileDate As Integer = 29
    Private Const FGITEM_UpdDate As Integer = 30
    Private Const FGITEM_RNO2 As Integer = 31
    Private Const FGITEM_OriginQty As Integer = 32


    '== fgList Column ==
    Private Const FGLIST_RNo As Integer = 0
    ''' <summary>
    ''' With FGLIST_RNo, fgList uses indexes 0 through 40, each exactly once, which needs 41
    ''' columns. The order of the declarations is not the column order.
    ''' </summary>
    Private Const FGLIST_SourceID As Integer = 1
    Private Const FGLIST_Source As Integer = 2
    Private Const FGLIST_OrderType As Integer = 3
    Private Const FGLIST_OrderTypeDscp As Integer = 4
    Private Const FGLIST_OrderNo As Integer = 5
    Private Const FGLIST_OrderDate As Integer = 6
    Private Const FGLIST_AreaCode As Integer = 7
    Private Const FGLIST_AreaCodeDscp As Integer = 8
    Private Const FGLIST_CustName As Integer = 9
    Private Const FGLIST_VIPNo As Integer = 10
    Private Const FGLIST_Addr As Integer = 11
    Private Const FGLIST_TEL1 As Integer = 12
    Private Const FGLIST_TEL2 As Integer = 13
    Private Const FGLIST_UBNo As Integer = 14
    ''' <summary>
    ''' INVMark is column 31 even though it is declared between UBNo (14) and INVType (16).
    ''' </summary>
    Private Const FGLIST_INVMark As Integer = 31
    Private Const FGLIST_INVType As Integer = 16
    Private Const FGLIST_PayType As Integer = 17
    Private Const FGLIST_PayTypeDscp As Integer = 18
    Private Const FGLIST_ShipDate As Integer = 19
    Private Const FGLIST_ShipTime As Integer = 20
    Private Const FGLIST_ShipCustName As Integer = 21
    Private Const FGLIST_ShipAddr As Integer = 22
    Private Const FGLIST_ShipTerm As Integer = 23
    Private Const FGLIST_ShipTermDscp As Integer = 24
    Private Const FGLIST_ShipTEL1 As Integer = 25
    Private Const FGLIST_ShipTEL2 As Integer = 26
    Private Const FGLIST_Discount As Integer = 27
    Private Const FGLIST_MiscAmt As Integer = 28
    Private Const FGLIST_PayedAmt As Integer = 29
    Private Const FGLIST_Amt As Integer = 30
    ''' <summary>
    ''' INVCustName takes index 15, the one gap left between UBNo and INVType.
    ''' </summary>
    Private Const FGLIST_INVCustName As Integer = 15
    Private Const FGLIST_ClearMark As Integer = 32
    Private Const FGLIST_Status As Integer = 33
    Private Const FGLIST_Remark As Integer = 34
    Private Const FGLIST_POSID As Integer = 35
    Private Const FGLIST_UserID As Integer = 36
    Private Const FGLIST_UpdUserID As Integer = 37
    Private Const FGLIST_StoreID As Integer = 38
    Private Const FGLIST_FileDate As Integer = 39
    Private Const FGLIST_UpdDate As Integer = 40

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Because of Try/Finally, the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' Managed components are disposed only on an explicit Dispose call, when disposing is
            ' True. The check also skips the case where the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form release handles its window and child controls whether or not disposing
            ' is True.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
