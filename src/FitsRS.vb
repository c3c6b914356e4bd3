Option Strict Off
Option Explicit On

Imports System.Globalization
Imports AP601
Imports System.IO

Namespace Global.FITS.DataAccess

    ''' <summary>
    ''' A query's result, read whole into memory when it runs, so it can be walked both ways after
    ''' the reader is closed. Every value reads as a String: NULL as "", numbers with a "." point,
    ''' date-times as yyyy/MM/dd HH:mm:ss (a date alone as yyyy/MM/dd). Field names are found
    ''' without regard to case.
    ''' </summary>
    Public Class FitsRS
        Implements IRecordSetBase

        Private mNames As New List(Of String)
        Private mTypes As New List(Of FitsDataType)
        Private mRows As New List(Of String())
        Private miPos As Integer

        Friend Sub New(ByVal pReader As IDataReader)
            Dim li As Integer
            Dim lvValues() As Object
            Dim lsRow() As String
            For li = 0 To pReader.FieldCount - 1
                mNames.Add(pReader.GetName(li))
                mTypes.Add(TypeOfField(pReader.GetFieldType(li)))
            Next
            Do While pReader.Read()
                ReDim lvValues(pReader.FieldCount - 1)
                pReader.GetValues(lvValues)
                ReDim lsRow(pReader.FieldCount - 1)
                For li = 0 To lvValues.Length - 1
                    lsRow(li) = ValueText(lvValues(li))
                Next
                mRows.Add(lsRow)
            Loop
        End Sub

        ''' <summary>
        ''' The date-time text every value of this library uses: yyyy/MM/dd, with HH:mm:ss when the
        ''' time is not midnight.
        ''' </summary>
        Friend Shared Function DateText(ByVal pdDate As Date) As String
            If pdDate.TimeOfDay.Ticks = 0 Then Return pdDate.ToString("yyyy\/MM\/dd", CultureInfo.InvariantCulture)
            Return pdDate.ToString("yyyy\/MM\/dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ValueText(ByVal pvValue As Object) As String
            If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return ""
            If TypeOf pvValue Is Date Then Return DateText(pvValue)
            Return Convert.ToString(pvValue, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function TypeOfField(ByVal pType As Type) As FitsDataType
            Select Case Type.GetTypeCode(pType)
                Case TypeCode.String, TypeCode.Char : Return FitsDataType.Text
                Case TypeCode.DateTime : Return FitsDataType.DateTime
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return FitsDataType.Numeric
                Case Else : Return FitsDataType.Unknown
            End Select
        End Function

        ''' <summary>The current row's value by position.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements IRecordSetBase.Item
            Get
                If EOF Then Throw New InvalidOperationException("No current row (EOF).")
                Return mRows(miPos)(Index)
            End Get
        End Property

        ''' <summary>The current row's value by field name (any case).</summary>
        Default Public ReadOnly Property Item(ByVal FieldName As String) As String Implements IRecordSetBase.Item
            Get
                Dim li As Integer = IndexOf(FieldName)
                If li < 0 Then Throw New IndexOutOfRangeException("No field " & FieldName & ".")
                Return Item(li)
            End Get
        End Property

        ''' <summary>The same value as Item(name), under the name some callers use.</summary>
        Public ReadOnly Property Fields(ByVal psName As String) As Object
            Get
                Return Item(psName)
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean Implements IRecordSetBase.EOF
            Get
                Return miPos >= mRows.Count
            End Get
        End Property

        ''' <summary>True when the query gave no row at all.</summary>
        Public ReadOnly Property IsNull() As Boolean Implements IRecordSetBase.IsNull
            Get
                Return mRows.Count = 0
            End Get
        End Property

        ''' <summary>Steps to the next row; False once past the last one (EOF).</summary>
        Public Function MoveNext() As Boolean Implements IRecordSetBase.MoveNext
            If miPos < mRows.Count Then miPos += 1
            Return Not EOF
        End Function

        ''' <summary>Steps back one row; False (and no move) on the first row.</summary>
        Public Function MovePrevious() As Boolean Implements IRecordSetBase.MovePrevious
            If miPos <= 0 Then Return False
            miPos -= 1
            Return True
        End Function

        Public Function MoveLast() As Boolean Implements IRecordSetBase.MoveLast
            miPos = Math.Max(mRows.Count - 1, 0)
            Return Not EOF
        End Function

        Public Function MoveFirst() As Boolean Implements IRecordSetBase.MoveFirst
            miPos = 0
            Return Not EOF
        End Function

        Friend ReadOnly Property RowCount() As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer Implements IRecordSetBase.FieldCount
            Get
                Return mNames.Count
            End Get
        End Property

        Public ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType Implements IRecordSetBase.DataType
            Get
                Return mTypes(Index)
            End Get
        End Property

        ''' <summary>The position of a field (any case), or -1.</summary>
        Public ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer Implements IRecordSetBase.IndexOf
            Get
                Return mNames.FindIndex(Function(s) String.Equals(s, psFieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Private Function RowLine(ByVal piRow As Integer, ByVal pbQuot As Boolean, ByVal psSeparator As String) As String
            Dim lsValues() As String = mRows(piRow)
            If pbQuot Then lsValues = Array.ConvertAll(lsValues, Function(s) """" & s.Replace("""", """""") & """")
            Return String.Join(psSeparator, lsValues)
        End Function

        ''' <summary>The current row as one line: each value quoted (pbQuot) and separated.</summary>
        Public Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String Implements IRecordSetBase.WriteToLine
            If EOF Then Throw New InvalidOperationException("No current row (EOF).")
            Return RowLine(miPos, pbQuot, psSeparator)
        End Function

        ''' <summary>
        ''' Writes every row, one line each (as WriteToLine), to psFileName in UTF-8, after a line
        ''' TABLECSV_&lt;psTableName&gt; when a table name is given. pbAppend False replaces the
        ''' file. The current row does not move. False when there is no row to write.
        ''' </summary>
        Public Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
            Return WriteToFile(psFileName, New System.Text.UTF8Encoding(False), psTableName, pbAppend, pbQuot, psSeparator)
        End Function

        Public Function WriteToFile(ByVal psFileName As String, ByVal pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
            Dim li As Integer
            If mRows.Count = 0 Then Return False
            Using lWriter As New StreamWriter(psFileName, pbAppend, pEncoding)
                If psTableName <> "" Then lWriter.WriteLine("TABLECSV_" & psTableName)
                For li = 0 To mRows.Count - 1
                    lWriter.WriteLine(RowLine(li, pbQuot, psSeparator))
                Next
            End Using
            Return True
        End Function

        ''' <summary>WriteToFile with quoted values separated by commas.</summary>
        Public Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean Implements IRecordSetBase.WriteToCSV
            Return WriteToFile(psFileName, psTableName, pbAppend)
        End Function

    End Class

End Namespace
