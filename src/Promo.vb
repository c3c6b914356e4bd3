' PLAIN STAND-IN. The promotion engines (fmPromo, IXLATO_Promo, STL_Promo) belong to the larger
' program and nothing in the order screens shows their rules, so here no promotion applies:
' GetPromo and InitPromo load nothing, CalcPromo returns False and leaves the grid as it is.

Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Stand-in for the store's promotion engine (used when parameter CalcPromo is "Y").
''' </summary>
Public NotInheritable Class fmPromo
    ''' <summary>Set when the engine is called from an order (AP601) rather than from the POS.</summary>
    Public Shared CallByPO As Boolean

    ''' <summary>Loads the promotions: none in this stand-in.</summary>
    Public Shared Sub GetPromo()
    End Sub

    ''' <summary>
    ''' Applies the promotions to the order lines of pFG: none apply, so the grid stays as it is,
    ''' pbAllPromo is False and the result is False (nothing changed).
    ''' </summary>
    Public Shared Function CalcPromo(pFG As C1FlexGridClassic, ByRef pbAllPromo As Boolean, psVIPNo As String, psKey As String) As Boolean
        pbAllPromo = False
        Return False
    End Function
End Class

''' <summary>
''' Stand-in for the IXLATO promotion engine.
''' </summary>
Public NotInheritable Class IXLATO_Promo
    ''' <summary>Loads the promotions of the ship dates psMinDate…psMaxDate: none in this stand-in.</summary>
    Public Shared Sub InitPromo(psMinDate As String, psMaxDate As String)
    End Sub

    ''' <summary>As fmPromo.CalcPromo: no promotion applies, False.</summary>
    Public Shared Function CalcPromo(pFG As C1FlexGridClassic, ByRef pbAllPromo As Boolean, psKey As String, psVIPNo As String) As Boolean
        pbAllPromo = False
        Return False
    End Function
End Class

''' <summary>
''' Stand-in for the STL promotion engine; the order screen only sets its two flags.
''' </summary>
Public NotInheritable Class STL_Promo
    Public Shared CallByPO As Boolean
    Public Shared TableService As Boolean
End Class
