Option Strict Off
Option Explicit On

''' <summary>
''' The store database connection the whole program shares (opened by the start).
''' </summary>
Public Module FitsDB
    Public goFC As FitsConnection
End Module
