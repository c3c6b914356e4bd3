' Declares the controls and form-level state for an item-selection form, with panels for menu
' types, menu items, notes, item adjustments and functions, plus buttons for paging, quantity,
' price levels, discounts and confirming. Dispose releases the designer's component container
' before handing off to the base form. Most settings are held in late-bound Object fields, which
' work because Option Strict is Off. A block of integer constants gives fixed column positions in
' a grid, so any code that reads or writes grid cells by these names depends on their values.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws, so
        ' the form's own handle is still released.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' not touched; components may also be Nothing if the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents pnlOrder As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents pnlItemAdjust As System.Windows.Forms.Panel
    Friend WithEvents pnlMenuItem As System.Windows.Forms.Panel
    Friend WithEvents pnlFunc As System.Windows.Forms.Panel
    Friend WithEvents cmdPrevPage As System.Windows.Forms.Button
    Friend WithEvents cmdNextPage As System.Windows.Forms.Button
    Friend WithEvents pnlMenuType As System.Windows.Forms.Panel
    Friend WithEvents cmdItemDiscount As System.Windows.Forms.Button
    Friend WithEvents cmdPrice3 As System.Windows.Forms.Button
    Friend WithEvents cmdPrice2 As System.Windows.Forms.Button
    Friend WithEvents cmdPrice1 As System.Windows.Forms.Button
    Friend WithEvents lblSubTotal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdMenuItem As System.Windows.Forms.Button
    Friend WithEvents cmdMenuType As System.Windows.Forms.Button
    Friend WithEvents pnlMenuNote As System.Windows.Forms.Panel
    Friend WithEvents cmdMenuNote As System.Windows.Forms.Button
    Friend WithEvents cmdFree As System.Windows.Forms.Button
    Friend WithEvents cmdTotalDO As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdQty As System.Windows.Forms.Button
    Friend WithEvents cmdQtyMinus As System.Windows.Forms.Button
    Friend WithEvents cmdQtyAdd As System.Windows.Forms.Button
    Friend WithEvents cmdItemDown As System.Windows.Forms.Button
    Friend WithEvents cmdItemUp As System.Windows.Forms.Button
    Friend WithEvents chkChangeItem As System.Windows.Forms.CheckBox
    Friend WithEvents cmdItemNote As System.Windows.Forms.Button
    Friend WithEvents cmdItemDO As System.Windows.Forms.Button

    ''' <summary>
    ''' Unlike the controls above, this grid is not declared WithEvents, so its events cannot be
    ''' bound with Handles clauses.
    ''' </summary>
    Private mGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    ''' <summary>
    ''' These fields are typed Object, so reads and arithmetic on them are resolved at run time and
    ''' can fail then rather than at compile time.
    ''' </summary>
    Dim mvTakeOutNS As Object
    Dim mvMinAmtCust As Object
    Dim mvMinAmtCust2 As Object
    Dim mvMinAmtTimeB As Object
    Dim mvMinAmtCalcService As Object

    Dim msMode5G As String
    ''' <summary>
    ''' Decimal keeps payment amounts exact, with none of the binary rounding a Double would add.
    ''' </summary>
    Dim mdCCardPayAmt As Decimal
    Dim mdCUP_PayAmt As Decimal
    Dim mvPrintCheckOFF As Object
    Dim mvPrintOrderOFF As Object
    Dim mvLabelPrintType As Object
    Dim mvMsgFile As Object
    Dim mvMenuTypeFontSize As Object
    Dim mvMenuItemFontSize As Object
    Dim mvDispItemByNo As Object

    Dim mvPOS02LeftFormat As Object
    Dim mvCashDrawerPort As Object
    Dim mvCashDrawerType As Object
    Dim mvCashDrawerOpen As Object
    Dim mvCashDrawerPassword As Object
    Dim mvTblGroup As Object
    Dim mvDefAreaNo As Object
    Dim mvDefTblNo As Object
    Dim mvDefTblName As Object
    ''' <summary>
    ''' These String and Integer fields sit alongside the Object defaults above and hold the current
    ''' area, table and table sequence.
    ''' </summary>
    Dim msAreaNo As String
    Dim msTblNo As String
    Dim msTblName As String
    Dim miTblSeq As Integer
    Dim mvCustCount01 As Object
    Dim mvCustCount02 As Object
    Dim mvCustCount03 As Object
    Dim mvCustCount04 As Object
    Dim mvPO_no As Object
    Dim mvPO_PICK As Object
    Dim fvPO_UBNo As Object

    Dim mvVIPDiscount As Object
    Dim mvDiscountRound As Object
    Dim mvDiscountNoService As Object
    Dim mvDiscountNDItem As String
    Dim mvCalcService As String
    Dim mvServiceRate As Object
    Dim mvCalcTax As Object

    Dim mvLogRno As Object
    Dim mvCheckNoBase As Object
    Dim msCHECKID As Object
    Dim mvPrintLabelTakeOut As Object
    Dim mvPrintOrderIN As Object
    Dim mFG As FitsGrid
    Private mSelectedType As MENUTYPE
    ''' <summary>
    ''' Being a Double, this constant forces a conversion when it is mixed with the Decimal amounts
    ''' above.
    ''' </summary>
    Private Const C_ITEMPRICEOFF As Double = 0.01
    ''' <summary>
    ''' Column indices into the grid; renumbering one changes which cell every user of that name
    ''' reads or writes.
    ''' </summary>
    Const FGTMP_ListNo As Integer = 0
    Const FGTMP_ItemName As Integer = 1
    Const FGTMP_PriceCap As Integer = 2
    Const FGTMP_Qty As Integer = 3
    Const FGTMP_Amt As Integer = 4
    Const FGTMP_Price As Integer = 5
    Const FGTMP_PriceType As Integer = 6
    Const FGTMP_ItemType As Integer = 7
    Const FGTMP_TypeNo As Integer = 8
    Const FGTMP_KPType As Integer = 9
    ''' <summary>
    ''' The numbering skips 10 and 12, so those columns have no named constant.
    ''' </summary>
    Const FGTMP_DelMark As Integer = 11
    Const FGTMP_AvailQty As Integer = 13
    Const FGTMP_ItemCode As Integer = 14
    Const FGTMP_CtrlFlag As Integer = 15
    ''' <summary>
    ''' The price columns skip 17 and 18, and the three caption columns 19 to 21 follow in order.
    ''' </summary>
    Const FGTMP_Price1 As Integer = 16
    Const FGTMP_Price1Cap As Integer = 19
    Const FGTMP_Price2Cap As Integer = 20
    Const FGTMP_Price3Cap As Integer = 21
    Const FGTMP_ServType As Integer = 22
End Class
