Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

''' <summary>Fills list grids: the header row 0 from a caption list, the rows under it from a query.</summary>
Public Module GridFunc
    ''' <summary>Gives the grid one column per caption of psCaptions ("A|B|C"), shown in the header row.</summary>
    Public Sub FGSetHeader(ByVal pGrid As C1FlexGridClassic, ByVal psCaptions As String)
        Dim lsCaptions() As String = Split(psCaptions, "|")
        If pGrid.Rows < 1 Then pGrid.Rows = 1
        pGrid.Cols = lsCaptions.Length
        For li As Integer = 0 To lsCaptions.Length - 1
            pGrid(0, li) = lsCaptions(li)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the rows under the header with a query's rows, fields in column order; pvSource is
    ''' the SQL (run on goFC) or its FitsRS.
    ''' </summary>
    Public Sub FGLoad(ByVal pGrid As C1FlexGridClassic, ByVal pvSource As Object)
        Dim lRS As FitsRS = TryCast(pvSource, FitsRS)
        If lRS Is Nothing Then lRS = goFC.Execute(pvSource)
        pGrid.Rows = 1
        If pGrid.Cols < lRS.FieldCount Then pGrid.Cols = lRS.FieldCount
        Do While Not lRS.EOF
            pGrid.Rows = pGrid.Rows + 1
            FillRow(pGrid, pGrid.Rows - 1, lRS, 0)
            lRS.MoveNext()
        Loop
    End Sub

    ''' <summary>Reloads the grid's current row from a one-row query, its fields from column piStartCol on.</summary>
    Public Sub FGLoadRow(ByVal pGrid As C1FlexGridClassic, ByVal psSQL As String, ByVal piStartCol As Integer)
        Dim lRS As FitsRS = goFC.Execute(psSQL)
        If Not lRS.EOF Then FillRow(pGrid, pGrid.Row, lRS, piStartCol)
    End Sub

    Private Sub FillRow(ByVal pGrid As C1FlexGridClassic, ByVal piRow As Integer, ByVal pRS As FitsRS, ByVal piStartCol As Integer)
        For li As Integer = 0 To pRS.FieldCount - 1
            pGrid(piRow, piStartCol + li) = pRS(li)
        Next
    End Sub
End Module
