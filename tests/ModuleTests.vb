Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The shared modules (bmBase, bmADODB, fitsADODB, GridFunc) on the rules the screens rest on,
''' against the local PostgreSQL database ap601 (db/setup.sh). Rows a test adds use a key of its own.
''' </summary>
Public Class ModuleTests
    Inherits UITest
    Implements IDisposable

    ''' <summary>
    ''' Every Param row this class inserts starts with this tag, so Dispose can remove all of them
    ''' with one Like pattern and leave other Param rows alone.
    ''' </summary>
    Private ReadOnly msKey As String = Tag("T", 12)
    ''' <summary>
    ''' Path.GetTempFileName creates an empty file for each test instance. The log tests point
    ''' gLOGFile and gERRFile at it so that only their own lines are read back.
    ''' </summary>
    Private ReadOnly msFile As String = Path.GetTempFileName()

    Public Sub New()
        ' The connection is replaced only when there is none or it is closed, so a connection an
        ' earlier test left open is reused.
        If FitsDB.goFC Is Nothing OrElse Not FitsDB.goFC.IsOpen Then FitsDB.goFC = New FitsConnection(PG)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The pattern is the key followed by %, so it also removes the key&"1" and key&"2" rows
        ' the grid test adds.
        goFC.ExecuteParam("Delete From Param Where ParamName Like ?", msKey & "%")
        File.Delete(msFile)
    End Sub

    <Fact>
    Public Sub QuotStrDoublesAQuoteSoTheTextComesBackWhole()
        ' With False the text comes back quoted with its inner quote doubled. The second check
        ' sends the default form through PostgreSQL, so text with several quotes and non-ASCII
        ' characters must come back unchanged.
        Assert.Equal("'O''Neil'", QuotStr("O'Neil", False))
        Assert.Equal("王's '店'", goFC.Execute("Select " & QuotStr("王's '店'") & " as v")(0))
    End Sub

    <Fact>
    Public Sub ValFSGivesZeroForBlankAndText()
        Assert.Equal(0D, ValFS(""))
        Assert.Equal(0D, ValFS(Nothing))
        Assert.Equal(0D, ValFS("abc"))
        ' A number followed by letters gives 0 as a whole, not its leading digits. The thousands
        ' separator in the next case is accepted, so 1,200.5 reads as 1200.5.
        Assert.Equal(0D, ValFS("12abc"))
        Assert.Equal(1200.5D, ValFS("1,200.5"))
    End Sub

    ''' <summary>
    ''' Each row is a value, a mask and the expected text. #,##0 rounds 1234.5 up to 1,235, an empty
    ''' value stays empty, and the upper-case and lower-case date masks both give zero-padded
    ''' results.
    ''' </summary>
    <Theory>
    <InlineData("1234.5", "#,##0", "1,235")>
    <InlineData("2025/01/05", "YYYY/MM/DD", "2025/01/05")>
    <InlineData("", "YYYY/MM/DD", "")>
    <InlineData("2025/01/05 14:30:09", "YYMMDD_hhmmss", "250105_143009")>
    <InlineData("2025/1/5", "yyyy/MM/dd", "2025/01/05")>
    Public Sub FormatFSTakesTheMasksTheScreensPass(psValue As String, psFormat As String, psExpected As String)
        Assert.Equal(psExpected, FormatFS(psValue, psFormat))
    End Sub

    <Fact>
    Public Sub GetParamValueRoutesReadTheSameParameter()
        Dim lsValue1 As String = "", lsValue2 As String = "", lsValue3 As String = "", lvValue4 As Object = ""
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values (?, ?)", msKey, "EC")
        Assert.True(bmADODB.GetParamValue(msKey, lsValue1, Nothing))
        Assert.True(GetParamValue(msKey, lsValue2))
        Assert.True(goFC.GetParamValue(msKey, lsValue3))
        Assert.True(fitsADODB.GetParamValue(msKey, lvValue4))
        ' All four routes must read the same inserted row. The False results show that a name
        ' which only starts with the key is not found.
        Assert.Equal({"EC", "EC", "EC", "EC"}, {lsValue1, lsValue2, lsValue3, CStr(lvValue4)})
        Assert.False(GetParamValue(msKey & "X", lsValue1, Nothing))
        Assert.False(fitsADODB.GetParamValue(msKey & "X", lvValue4))
    End Sub

    <Fact>
    Public Sub WriteLogAppendsTimeStampedLines()
        gLOGFile = msFile
        WriteLog("第一行")
        WriteLog("second")
        Dim lsLines() As String = File.ReadAllLines(msFile)
        Assert.Equal(2, lsLines.Length)
        ' Each line starts with the date and a space and ends with a space and the message, so the
        ' time part sits between them.
        Assert.StartsWith(Format(Now, "yyyy/MM/dd "), lsLines(0))
        Assert.EndsWith(" 第一行", lsLines(0))
        Assert.EndsWith(" second", lsLines(1))
    End Sub

    <Fact>
    Public Sub ErrorProcKeepsTheErrorWithItsProcedureAndTellsTheUser()
        MainForm()
        Messages.Clear()
        gERRFile = msFile
        Try
            Throw New InvalidOperationException("讀取失敗")
        Catch ex As Exception
            ' ErrorProc is called inside the Catch, so the exception just thrown is the one it
            ' records. The single line it writes must carry both the procedure name passed in and
            ' the exception text.
            ErrorProc("fmTest_Load")
        End Try
        Assert.Contains(Messages, Function(m) m.Contains("程式錯誤"))
        Dim lsLine As String = File.ReadAllLines(msFile).Single()
        Assert.Contains("fmTest_Load", lsLine)
        Assert.Contains("讀取失敗", lsLine)
    End Sub

    <Fact>
    Public Sub GridFuncLoadsHeaderRowsAndReloadsOneRow()
        Const lsSQL As String = "Select ParamName, ParamValue From Param Where ParamName Like ? Order by ParamName"
        Dim lGrid As New C1FlexGridClassic
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values (?, 'a'), (?, 'b')", msKey & "1", msKey & "2")

        ' The header string is split on |, which gives three columns with their titles in row 0.
        GridFunc.FGSetHeader(lGrid, "名稱|值|說明")
        Assert.Equal(3, lGrid.Cols)
        Assert.Equal("值", lGrid(0, 1))

        ' The grid holds the header plus the two inserted keys in name order, so key&"2" lands in
        ' row 2.
        GridFunc.FGLoad(lGrid, goFC.ExecuteParam(lsSQL, msKey & "%"))
        Assert.Equal(3, lGrid.Rows)
        Assert.Equal(msKey & "2", lGrid(2, 0))
        Assert.Equal("b", lGrid(2, 1))

        ' FGLoad also takes an SQL string, and loading again replaces the rows, so only the header
        ' and one row are left.
        GridFunc.FGLoad(lGrid, "Select ParamName From Param Where ParamName = " & QuotStr(msKey & "1"))
        Assert.Equal(2, lGrid.Rows)
        Assert.Equal(msKey & "1", lGrid(1, 0))

        goFC.ExecuteParam("Update Param Set ParamValue = 'c' Where ParamName = ?", msKey & "1")
        lGrid.Row = 1
        ' The query returns only ParamValue, yet the assertions expect it in column 1 of the given
        ' row while column 0 keeps the name loaded before.
        GridFunc.FGLoadRow(lGrid, "Select ParamValue From Param Where ParamName = " & QuotStr(msKey & "1"), 1)
        Assert.Equal(msKey & "1", lGrid(1, 0))
        Assert.Equal("c", lGrid(1, 1))
    End Sub
End Class
