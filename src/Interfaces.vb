' Declares the data-access contracts: IConnection.Execute takes an SQL string and returns an
' IRecordSetBase, which callers then walk as a cursor with the Move methods and EOF, reading the
' current row's fields by position or name and exporting rows as text.
Option Strict Off
Option Explicit On

Public Interface IConnection
    ''' <summary>
    ''' Both parameters are optional; piRecAffected is ByRef so an implementation can hand a value
    ''' back to the caller.
    ''' </summary>
    Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase
End Interface

Public Interface IRecordSetBase
    ''' <summary>
    ''' Two default overloads let callers write rs(0) or rs("Name"), both returning the field as
    ''' String.
    ''' </summary>
    Default ReadOnly Property Item(ByVal Index As Integer) As String
    Default ReadOnly Property Item(ByVal FieldName As String) As String

    ReadOnly Property EOF() As Boolean

    Function MoveNext() As Boolean

    Function MovePrevious() As Boolean

    Function MoveLast() As Boolean

    Function MoveFirst() As Boolean

    ReadOnly Property FieldCount() As Integer

    ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType

    ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer

    ReadOnly Property IsNull() As Boolean

    Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean

    Function WriteToFile(ByVal psFileName As String, ByVal pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean

    Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String

    Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean

End Interface
