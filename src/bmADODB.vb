Option Strict Off
Option Explicit On

''' <summary>
''' The store database's parameters, codes, program log and menu captions, read on goFC (or on the
''' connection given).
''' </summary>
Public Module bmADODB
    ''' <summary>Reads the store parameter psName into psValue; False when it is not set.</summary>
    Public Function GetParamValue(ByVal psName As String, ByRef psValue As String, Optional ByVal pCn As FitsConnection = Nothing) As Boolean
        Return If(pCn, goFC).GetParamValue(psName, psValue)
    End Function

    ''' <summary>Writes a line (program, action, detail) to the program log.</summary>
    Public Sub WriteAPLog(ByVal pvProgID As Object, ByVal psAction As String, ByVal pvDetail As Object, Optional ByVal pCn As FitsConnection = Nothing)
        Call If(pCn, goFC).WriteAPLog(pvProgID, psAction, pvDetail)
    End Sub

    ''' <summary>The description of a code (xxCode) into psDscp; psDefault and False when there is no such code.</summary>
    Public Function GetCodeDscp(ByVal psCodeType As String, ByVal psCode As String, ByRef psDscp As String, Optional ByVal psDefault As String = "", Optional ByVal pCn As FitsConnection = Nothing) As Boolean
        If If(pCn, goFC).GetCodeDscp(psCodeType, psCode, psDscp) Then Return True
        psDscp = psDefault
        Return False
    End Function

    ''' <summary>The caption of price psPriceNo ("1" to "3": MENUTYPE.Price1Cap…) of a menu type; "" when there is no such type.</summary>
    Public Function getPriceCap(ByVal piTypeNo As Integer, ByVal psPriceNo As String) As String
        Dim lRS As FitsRS = goFC.ExecuteParam("Select Price" & CInt(Val(psPriceNo)) & "Cap From MENUTYPE Where TypeNo = ?", piTypeNo)
        If lRS.EOF Then Return ""
        Return lRS(0)
    End Function
End Module
