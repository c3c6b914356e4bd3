''' <summary>
''' An order record: the row of table PO_H or PO_I (the class's name) with RNo, its record number,
''' and a public field per column the screens set. A field left Nothing is not written, nor is ""
''' in a column of numbers or dates (ValueColumns), so such a column keeps its default (AddNew) or
''' its stored value (Update).
''' </summary>
Public MustInherit Class PORecord
    Public RNo As Long
    Private Const ValueColumns As String = ",Amt,PayedAmt,Price,Qty,ListNo,TypeNo,FileDate,UpdDate,"

    ''' <summary>
    ''' Inserts the row and sets RNo to the number the database gave it; False on failure.
    ''' </summary>
    Public Function AddNew(pConn As FitsConnection) As Boolean
        On Error GoTo ErrHandler
        Dim lNames As New List(Of String), lValues As New List(Of Object)
        GetColumns(lNames, lValues)
        RNo = pConn.ExecuteParam("INSERT INTO " & Me.GetType().Name & " (" & String.Join(", ", lNames) & ") VALUES (" &
                                 String.Join(", ", lNames.ConvertAll(Function(s) "?")) & ") RETURNING RNo", lValues.ToArray())("RNo")
        AddNew = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc(Me.GetType().Name & "_AddNew")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' Writes the row whose record number is RNo; False on failure or when there is no such row.
    ''' </summary>
    Public Function Update(pConn As FitsConnection) As Boolean
        On Error GoTo ErrHandler
        Dim lNames As New List(Of String), lValues As New List(Of Object)
        GetColumns(lNames, lValues)
        lValues.Add(RNo)
        Update = pConn.ExecuteParam("WITH u AS (UPDATE " & Me.GetType().Name & " SET " & String.Join(", ", lNames.ConvertAll(Function(s) s & " = ?")) &
                                    " WHERE RNo = ? RETURNING RNo) SELECT count(*) AS n FROM u", lValues.ToArray())("n") > 0
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc(Me.GetType().Name & "_Update")
        Resume ExitProc
    End Function

    ''' <summary>
    ''' The columns to write and their values: every public field but RNo, as the summary says.
    ''' </summary>
    Private Sub GetColumns(pNames As List(Of String), pValues As List(Of Object))
        Dim lv As Object
        For Each lField In Me.GetType().GetFields()
            lv = lField.GetValue(Me)
            If lField.Name = "RNo" OrElse lv Is Nothing Then Continue For
            If lv.Equals("") AndAlso InStr(ValueColumns, "," & lField.Name & ",") > 0 Then Continue For
            pNames.Add(lField.Name)
            pValues.Add(lv)
        Next
    End Sub
End Class
