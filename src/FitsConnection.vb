Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports AP601

Namespace Global.FITS.DataAccess

    ''' <summary>
    ''' A database connection on ODBC. An ODBC connection string opens as it is; a Jet OLE DB string
    ''' (an Access file such as Zip3.mdb) is handed to the Jet stand-in, which serves the file and
    ''' translates the SQL sent to it. The kind of database (DBType) follows the connection string.
    ''' The store's parameters, code descriptions, number counters and program log live in the
    ''' tables Param, xxCode, XXNo and APLog (db/schema.sql).
    ''' </summary>
    Public Class FitsConnection
        Implements IConnection

        Private mCn As OdbcConnection
        Private mTrans As OdbcTransaction
        Private msConnect As String
        Private mDBType As DBType

        ''' <summary>The SQL that Execute("") runs.</summary>
        Public Property SQL As String = ""

        ''' <summary>
        ''' Opens the connection. A failure does not raise: IsOpen stays False and the reason goes
        ''' to the error output.
        ''' </summary>
        Public Sub New(ByVal psConnectString As String)
            msConnect = psConnectString
            mDBType = DBTypeOf(psConnectString)
            Try
                If mDBType = DBType.Access Then psConnectString = Jet.JetEngine.OdbcConnectString(psConnectString)
                mCn = New OdbcConnection(psConnectString)
                mCn.Open()
            Catch ex As Exception
                Console.Error.WriteLine("FitsConnection: " & ex.Message)
            End Try
        End Sub

        Private Shared Function DBTypeOf(ByVal psConnectString As String) As DBType
            Dim ls As String = UCase(psConnectString)
            If ls.Contains("MICROSOFT.JET") Or ls.Contains("MICROSOFT.ACE") Then Return DBType.Access
            If ls.Contains("POSTGRES") Then Return DBType.Postgres
            If ls.Contains("SQLITE") Then Return DBType.SQLite
            If ls.Contains("SQL SERVER") Or ls.Contains("SQLOLEDB") Or ls.Contains("SQLNCLI") Then Return DBType.MSSQL
            If ls.Contains("ORACLE") Then Return DBType.Oracle
            Return DBType.Unknow
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return mCn IsNot Nothing AndAlso mCn.State = ConnectionState.Open
            End Get
        End Property

        Public ReadOnly Property DBType As DBType
            Get
                Return mDBType
            End Get
        End Property

        ''' <summary>
        ''' Runs psSQL (or the SQL property when psSQL is "") in the open transaction, if any, and
        ''' returns its rows. piRecAffected gets the rows an UPDATE, DELETE or INSERT touched, or the
        ''' rows a SELECT returned.
        ''' </summary>
        Public Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As FitsRS
            If psSQL = "" Then psSQL = SQL
            Return Run(psSQL, New Object() {}, piRecAffected)
        End Function

        Private Function IConnection_Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase Implements IConnection.Execute
            Return Execute(psSQL, piRecAffected)
        End Function

        ''' <summary>Execute under the name callers use when they want the rows.</summary>
        Public Function ExecuteSet(ByVal psSQL As String) As FitsRS
            Return Execute(psSQL)
        End Function

        ''' <summary>Runs SQL with ? placeholders, taking pValues in order (Nothing as NULL).</summary>
        Public Function ExecuteParam(ByVal psSQL As String, ByVal ParamArray pValues() As Object) As FitsRS
            Return Run(psSQL, pValues, 0)
        End Function

        Private Function Run(ByVal psSQL As String, ByVal pValues() As Object, ByRef piRecAffected As Integer) As FitsRS
            Dim lRS As FitsRS
            If mDBType = DBType.Access Then psSQL = Jet.JetEngine.TranslateSQL(psSQL)
            Using lCmd As New OdbcCommand(psSQL, mCn, mTrans)
                For Each lv As Object In pValues
                    lCmd.Parameters.AddWithValue("", If(lv, DBNull.Value))
                Next
                Using lReader As OdbcDataReader = lCmd.ExecuteReader()
                    lRS = New FitsRS(lReader)
                    piRecAffected = If(lReader.FieldCount > 0, lRS.RowCount, lReader.RecordsAffected)
                End Using
            End Using
            Return lRS
        End Function

        Public Sub BeginTrans()
            mTrans = mCn.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            mTrans.Commit()
            mTrans = Nothing
        End Sub

        Public Sub RollbackTrans()
            If mTrans Is Nothing Then Exit Sub
            mTrans.Rollback()
            mTrans = Nothing
        End Sub

        Public Sub Close()
            If mCn IsNot Nothing Then mCn.Close()
        End Sub

        ''' <summary>Reads a store parameter (table Param); False when it is not set.</summary>
        Public Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
            Dim lRS As FitsRS = ExecuteParam("Select ParamValue From Param Where ParamName = ?", psName)
            If lRS.EOF Then Return False
            psValue = lRS(0)
            Return True
        End Function

        ''' <summary>The description (Dscp) of a code in xxCode; False when there is no such code.</summary>
        Public Function GetCodeDscp(ByVal psCodeType As String, ByVal psCode As String, ByRef psDscp As String) As Boolean
            Dim lRS As FitsRS = ExecuteParam("Select Dscp From xxCode Where CodeType = ? And Code = ?", psCodeType, psCode)
            If lRS.EOF Then Return False
            psDscp = lRS(0)
            Return True
        End Function

        ''' <summary>The description of a code in xxCode, or "".</summary>
        Public Function CodeDscp(ByVal psCodeType As String, ByVal psCode As String) As String
            Dim lsDscp As String = ""
            GetCodeDscp(psCodeType, psCode, lsDscp)
            Return lsDscp
        End Function

        ''' <summary>
        ''' Draws the next number of series psType under psKey (for orders "BO" and the order day
        ''' yyyyMMdd) from table XXNo, in one statement, so no two callers get the same number:
        ''' piNo is the counter (1, 2, …) and psNo is psKey followed by the counter in four digits
        ''' (20240115 → 202401150001).
        ''' </summary>
        Public Function GetNextXXNo(ByVal psType As String, ByVal psKey As String, ByRef piNo As Integer, ByRef psNo As String) As Boolean
            Dim lRS As FitsRS = ExecuteParam("Insert Into XXNo (XXType, XXKey, LastNo) Values (?, ?, 1) " &
                "On Conflict (XXType, XXKey) Do Update Set LastNo = XXNo.LastNo + 1 Returning LastNo", psType, psKey)
            If lRS.EOF Then Return False
            piNo = CInt(lRS(0))
            psNo = psKey & Format(piNo, "0000")
            Return True
        End Function

        ''' <summary>A date as an SQL literal of this kind of database: #…# for Access (Jet), '…' otherwise.</summary>
        Public Function QuotDate(ByVal pvDate As Object) As String
            Dim ls As String = FitsRS.DateText(CDate(pvDate))
            Select Case mDBType
                Case DBType.Access : Return "#" & ls & "#"
                Case Else : Return "'" & ls & "'"
            End Select
        End Function

        ''' <summary>
        ''' Writes a line to the program log (table APLog). Inside a transaction it goes through a
        ''' connection of its own, so a rollback does not take the log with it.
        ''' </summary>
        Public Sub WriteAPLog(ByVal pvProgID As Object, ByVal psAction As String, ByVal pvDetail As Object)
            Const lsSQL As String = "Insert Into APLog (ProgID, Action, Detail) Values (?, ?, ?)"
            If mTrans Is Nothing Then
                ExecuteParam(lsSQL, pvProgID & "", psAction, pvDetail & "")
            Else
                Dim lCn As New FitsConnection(msConnect)
                lCn.ExecuteParam(lsSQL, pvProgID & "", psAction, pvDetail & "")
                lCn.Close()
            End If
        End Sub

    End Class

End Namespace
