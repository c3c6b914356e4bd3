' Stands in for the Jet database engine (Microsoft.Jet.OLEDB.4.0: Access .mdb files through OLE DB), a
' Windows component that can't be had here. FitsConnection hands it a Jet connection string; it serves the
' named file (Zip3.mdb) as an SQLite database through Debian's SQLite ODBC driver (SQLite3) and turns the
' Jet SQL its callers send into SQLite's: Jet's + joining texts becomes ||.
Imports System.Text.RegularExpressions

Namespace Jet
    Public NotInheritable Class JetEngine
        ''' <summary>
        ''' The ODBC connection string for the file named by Data Source in a Jet OLE DB string, its
        ''' backslashes turned into this machine's separators.
        ''' </summary>
        Public Shared Function OdbcConnectString(ByVal psJetConnect As String) As String
            Dim lsFile As String = Regex.Match(psJetConnect, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Return "DRIVER=SQLite3;Database=" & lsFile.Trim().Replace("\", "/")
        End Function

        ''' <summary>Jet SQL into SQLite's: a + outside quotes joins texts (||).</summary>
        Public Shared Function TranslateSQL(ByVal psSQL As String) As String
            Return Regex.Replace(psSQL, "\+(?=(?:[^']*'[^']*')*[^']*$)", "||")
        End Function
    End Class
End Namespace
