Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' FITS.DataAccess against the local PostgreSQL database ap601 (db/setup.sh), and the Jet stand-in
''' on an SQLite file. Rows a test adds use a key of its own or a temporary table.
''' </summary>
Public Class DataAccessTests
    Implements IDisposable

    Private Const SHIPTERM_SQL As String = "Select Code , Dscp From xxCode  Where CodeType = 'ShipTerm' Order by Code "
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test opens its own connection
    ''' to ap601 and Dispose closes it when the test ends.
    ''' </summary>
    Private ReadOnly mFC As New FitsConnection(PG)
    ''' <summary>
    ''' "T" and 12 hex characters of a new Guid: a key no other test or earlier run uses, for PO_H
    ''' rows, XXNo counters and the temporary folder.
    ''' </summary>
    Private ReadOnly msKey As String = Tag("T", 12)

    Public Sub Dispose() Implements IDisposable.Dispose
        mFC.Close()
    End Sub

    <Fact>
    Public Sub ExecuteReadsRowsAndCountsUpdatedRows()
        Dim lRS As FitsRS = mFC.Execute(SHIPTERM_SQL)
        Dim liRows As Integer
        Assert.Equal(DBType.Postgres, mFC.DBType)
        ' PostgreSQL folds the unquoted Code and Dscp to lower case, so lRS("Dscp") below only
        ' works if FitsRS finds a column whatever the case of its name.
        Assert.Equal("1", lRS("code"))
        ' Two moves reach the third and last ShipTerm row. The next MoveNext returns False and
        ' leaves EOF set.
        lRS.MoveNext() : lRS.MoveNext()
        Assert.Equal("分批交貨", lRS("Dscp"))
        Assert.False(lRS.MoveNext())
        Assert.True(lRS.EOF)

        ' A temporary table lasts only for this connection's session, so the test leaves no table
        ' behind.
        mFC.Execute("Create Temp Table tmpQty (Qty numeric, Remark varchar(10))")
        ' Nothing goes in as a null Remark. The check further down expects that null to read back
        ' as "".
        mFC.ExecuteParam("Insert Into tmpQty Values (?, ?), (?, ?)", 1, Nothing, 2, "x")
        ' The second argument receives the number of rows the statement changed: both rows, so 2.
        mFC.Execute("Update tmpQty Set Qty = Qty + 1", liRows)
        Assert.Equal(2, liRows)
        lRS = mFC.Execute("Select Qty, Remark From tmpQty Order by Qty")
        ' The numeric Qty comes back as text: 1 + 1 = "2" on the first row in Qty order.
        Assert.Equal("2", lRS(0))
        Assert.Equal("", lRS("Remark"))
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNothing()
        Const lsCount As String = "Select count(*) From PO_H Where OrderNo = ?"
        mFC.BeginTrans()
        ' The insert is seen by a count on the same connection inside the transaction, and it is
        ' gone after the rollback.
        mFC.ExecuteParam("Insert Into PO_H (OrderNo, CustName, Amt) Values (?, ?, ?)", msKey, "測試", 100D)
        Assert.Equal("1", mFC.ExecuteParam(lsCount, msKey)(0))
        mFC.RollbackTrans()
        Assert.Equal("0", mFC.ExecuteParam(lsCount, msKey)(0))
    End Sub

    <Fact>
    Public Sub GetNextXXNoNeverGivesTheSameNumber()
        Dim liNo1, liNo2 As Integer
        Dim lsNo1 As String = "", lsNo2 As String = ""
        Try
            ' Each call advances the counter kept under msKey. The number comes back twice: as an
            ' integer, and as the key followed by four digits, so the first two calls give 0001
            ' and 0002.
            Assert.True(mFC.GetNextXXNo("BO", msKey, liNo1, lsNo1))
            Assert.True(mFC.GetNextXXNo("BO", msKey, liNo2, lsNo2))
            Assert.Equal(msKey & "0001", lsNo1)
            Assert.Equal(msKey & "0002", lsNo2)
            Assert.Equal(liNo1 + 1, liNo2)
        Finally
            mFC.ExecuteParam("Delete From XXNo Where XXKey = ?", msKey)
        End Try
    End Sub

    <Fact>
    Public Sub LooksUpParametersAndCodes()
        Dim lsValue As String = "unset"
        ' An unknown parameter name returns False and leaves the ByRef value untouched.
        Assert.False(mFC.GetParamValue(msKey, lsValue))
        Assert.Equal("unset", lsValue)
        Assert.True(mFC.GetParamValue("MenuNoteRow", lsValue))
        Assert.Equal("1", lsValue)
        Assert.Equal("分批交貨子單", mFC.CodeDscp("OrderType", "MD"))
        Assert.Equal("", mFC.CodeDscp("OrderType", msKey))
    End Sub

    <Fact>
    Public Sub WriteToCSVWritesTheRowsAndReplacesByDefault()
        Dim lsFile As String = Path.GetTempFileName()
        Dim lRS As FitsRS = mFC.Execute(SHIPTERM_SQL)
        Try
            ' The first write replaces the empty temp file. The call with a table name and True
            ' appends a TABLECSV_PO_H line and the rows again. The last call, with the defaults,
            ' replaces the file, leaving 3 lines.
            lRS.WriteToCSV(lsFile)
            lRS.WriteToCSV(lsFile, "PO_H", True)
            Assert.Equal({"""1"",""門市自取""", """2"",""外送""", """3"",""分批交貨""", "TABLECSV_PO_H", """1"",""門市自取""", """2"",""外送""", """3"",""分批交貨"""},
                         File.ReadAllLines(lsFile))
            lRS.WriteToCSV(lsFile)
            Assert.Equal(3, File.ReadAllLines(lsFile).Length)
        Finally
            File.Delete(lsFile)
        End Try
    End Sub

    <Fact>
    Public Sub JetStandInServesZip3AndJoinsTextsWithPlus()
        Dim lsDir As String = Path.Combine(Path.GetTempPath(), msKey)
        Dim lZip As FitsConnection
        Dim lRS As FitsRS
        Directory.CreateDirectory(lsDir)
        Try
            ' The Jet string names the file with a backslash; OdbcConnectString turns it into /
            ' for the SQLite driver.
            lZip = New FitsConnection("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & lsDir & "\Zip3.mdb")
            Assert.True(lZip.IsOpen)
            ' SQLite accepts columns declared without types.
            lZip.Execute("Create Table ZIP (zip, city, area)")
            lZip.ExecuteParam("Insert Into ZIP Values (?, ?, ?)", "100", "台北市", "中正區")
            ' TranslateSQL turns city + area into city || area, so the two texts are joined.
            lRS = lZip.Execute("Select  zip , city + area from ZIP order by ZIP ")
            Assert.Equal("100", lRS(0))
            Assert.Equal("台北市中正區", lRS(1))
            lZip.Close()
            ' Opening the connection creates Zip3.mdb in the folder, so it remains after Close.
            Assert.True(File.Exists(Path.Combine(lsDir, "Zip3.mdb")))
        Finally
            Directory.Delete(lsDir, True)
        End Try
    End Sub

End Class
