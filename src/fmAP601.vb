' Holds the designer-side part of a Windows Forms class for the form named fmAP601. It declares
' two kernel32 WOW64 file-system redirection entry points, the designer component container and
' several controls. It also holds private form-level state and two sets of zero-based integer
' positions, one prefixed FGITEM and one prefixed FGLIST. No method here reads these fields or
' positions, so their meaning comes from the class's other partial declarations.
Imports AP
Imports C1.Win.C1FlexGrid
Imports System.Transactions
Imports C1.C1Preview
Imports FITS.DataAccess
Imports System.Runtime.Serialization.Formatters.Binary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmAP601
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Windows API call that turns off WOW64 file-system redirection for the calling thread only,
    ''' returning True on success and writing the previous redirection state into oldvalue.
    ''' </summary>
    Declare Function Wow64DisableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As Long) As Boolean
    ''' <summary>
    ''' Turns redirection back on for the calling thread, so each disable call should be paired with
    ''' this one on the same thread before other file work depends on redirection.
    ''' </summary>
    Declare Function Wow64EnableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As Long) As Boolean


#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit dispose (disposing True), and a form
            ' built without designer components leaves the container Nothing, which the next check
            ' skips.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtShipAddr1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopyPO As System.Windows.Forms.Button
    Friend WithEvents cmdMDOrder As System.Windows.Forms.Button
    Friend WithEvents cmdSetOldPrice As System.Windows.Forms.Button
    Friend WithEvents txtInvTypeDscp As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderTypeDscp As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdS2Item As Button
#End Region

    ''' <summary>
    ''' Form-level state shared across the class's handlers. The fields typed Object are late-bound,
    ''' so type errors in their use surface only at run time.
    ''' </summary>
    Private oskProcess As System.Diagnostics.Process
    Private msStartOSK601 As String
    Private msVOIDMODE As Object
    Private mCntZIP As FitsConnection
    Private mbUseZIP As Boolean
    Private msMode5G As String
    Private msCalcPromo As String
    Private msBKSendBHQ As String
    Private mvPOHead As String
    Private mvFormMode As Object
    Private mvQuerySQL As Object
    Private msUpdOrderNo As String
    Private msOItemName As String
    Private msChgItemName As String
    Private msChgItemCode As String

    ''' <summary>
    ''' The FGITEM positions run without gaps from 0 to 28, giving 29 slots. Inserting a new
    ''' position means renumbering every later constant so that no two share a value.
    ''' </summary>
    Private Const FGITEM_RNo As Integer = 0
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
    Private Const FGITEM_Qty As Integer = 16
    Private Const FGITEM_Amt As Integer = 17
    Private Const FGITEM_KPType As Integer = 18
    Private Const FGITEM_ItemType As Integer = 19
    Private Const FGITEM_ItemCode As Integer = 20
    Private Const FGITEM_DelMark As Integer = 21
    Private Const FGITEM_Remark As Integer = 22
    Private Const FGITEM_POSID As Integer = 23
    Private Const FGITEM_UserID As Integer = 24
    Private Const FGITEM_UpdUserID As Integer = 25
    Private Const FGITEM_StoreID As Integer = 26
    Private Const FGITEM_FileDate As Integer = 27
    Private Const FGITEM_UpdDate As Integer = 28

    ''' <summary>
    ''' The FGLIST positions run from 0 to 35, giving 36 slots. Names shared with the FGITEM set do
    ''' not share numbers. For example, ShipDate is 5 here but 6 in the FGITEM set, because that set
    ''' places AreaCode at 5 ahead of it. Code must therefore use the constant from the matching
    ''' set.
    ''' </summary>
    Private Const FGLIST_RNo As Integer = 0
    Private Const FGLIST_SourceID As Integer = 1
    Private Const FGLIST_OrderType As Integer = 2
    Private Const FGLIST_OrderNo As Integer = 3
    Private Const FGLIST_OrderDate As Integer = 4
    Private Const FGLIST_ShipDate As Integer = 5
    Private Const FGLIST_ShipTime As Integer = 6
    Private Const FGLIST_CustName As Integer = 7
    Private Const FGLIST_VIPNo As Integer = 8
    Private Const FGLIST_Addr As Integer = 9
    Private Const FGLIST_TEL1 As Integer = 10
    Private Const FGLIST_TEL2 As Integer = 11
    Private Const FGLIST_INVCustName As Integer = 12
    Private Const FGLIST_INVType As Integer = 13
    Private Const FGLIST_PayType As Integer = 14
    Private Const FGLIST_AreaCode As Integer = 15
    Private Const FGLIST_UBNo As Integer = 16
    Private Const FGLIST_ShipCustName As Integer = 17
    Private Const FGLIST_ShipAddr As Integer = 18
    Private Const FGLIST_ShipTerm As Integer = 19
    Private Const FGLIST_ShipTEL1 As Integer = 20
    Private Const FGLIST_ShipTEL2 As Integer = 21
    Private Const FGLIST_Discount As Integer = 22
    Private Const FGLIST_MiscAmt As Integer = 23
    Private Const FGLIST_PayedAmt As Integer = 24
    Private Const FGLIST_Amt As Integer = 25
    Private Const FGLIST_INVMark As Integer = 26
    Private Const FGLIST_ClearMark As Integer = 27
    Private Const FGLIST_Status As Integer = 28
    Private Const FGLIST_Remark As Integer = 29
    Private Const FGLIST_POSID As Integer = 30
    Private Const FGLIST_UserID As Integer = 31
    Private Const FGLIST_UpdUserID As Integer = 32
    Private Const FGLIST_StoreID As Integer = 33
    Private Const FGLIST_FileDate As Integer = 34
    Private Const FGLIST_UpdDate As Integer = 35

End Class
