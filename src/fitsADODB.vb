Option Strict Off
Option Explicit On

''' <summary>
''' The parameter reading of bmADODB under the name one print routine uses. A class, not a module,
''' so an unqualified GetParamValue reaches bmADODB alone.
''' </summary>
Public NotInheritable Class fitsADODB
    Public Shared Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
        Return bmADODB.GetParamValue(psName, psValue)
    End Function
End Class
