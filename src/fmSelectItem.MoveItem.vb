' Reorders rows in the fgTmp grid and keeps the add-on rows under a main item in step with that
' item's quantity. The up and down buttons swap the selected row with its neighbour, move the
' selection with it and renumber ListNo. Rows up to the count held in fgTmp.Tag are locked:
' neither button moves a row into or out of them, and ListNo counts from the first row after them.
' AdjustS2Qty works on the current row, so the caller must select the main item's row first.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmSelectItem


    ''' <summary>
    ''' Takes the new main-item quantity and applies it to the add-on rows directly below the
    ''' current row. Quantities are set when it is above zero, and those rows are deleted when it is
    ''' zero.
    ''' </summary>
    Private Sub AdjustS2Qty(ByVal piS1Qty As Decimal)

        On Error GoTo ErrProc

        Dim loRow As Integer
        Dim lnRow As Integer

        Dim lcDebug As String
        Dim lnS2Qty As Decimal

        Dim lcMsg As String = ""

        ' The last row has nothing after it, so there is nothing to adjust.
        If Not fgTmp.Row = fgTmp.Rows - 1 Then
            Select Case fgTmp(fgTmp.Row, FGTMP_ItemType)
                Case "S1", "SN", "TK", "SP", "SD"
                    '調整此單品後段的S2(附餐)為配合主品的數量
                    Select Case fgTmp(fgTmp.Row + 1, FGTMP_ItemType)
                        Case "S2", "S3", "SX", "A1", "IA"
                            lnS2Qty = bmBase.ValFS(piS1Qty)
                            ' STL skips the confirmation. Other installs ask only for a positive
                            ' quantity, so a zero quantity removes the add-ons without asking.
                            Select Case gvCustApp
                                Case "STL"
                                Case Else
                                    If (lnS2Qty > 0) Then
                                        lcMsg = bmBase._T("是否一併調整附餐數量?", "")
                                        If frmSure.ShowMsg(lcMsg, "", True) = False Then
                                            Exit Sub
                                        End If
                                    End If
                            End Select


                            lnRow = fgTmp.Row + 1
                            If lnS2Qty = 0 Then
                                '都設定為0可直接將附餐移除
                                Do While lnRow <= fgTmp.Rows - 1
                                    Select Case fgTmp(lnRow, FGTMP_ItemType)
                                        Case "S2", "SX", "S3", "A1", "IA"
                                            ' lnRow is not advanced because RemoveItem pulls the
                                            ' next row up into the same index. The loop ends at
                                            ' the first non-add-on row or past the end.
                                            fgTmp.RemoveItem(lnRow)
                                        Case Else
                                            Exit Do
                                    End Select
                                Loop
                            Else

                                For loRow = lnRow To fgTmp.Rows - 1
                                    ' Writes the row's name and RowData multiplier to the console
                                    ' as a trace only. It does not affect the grid.
                                    lcDebug = fgTmp(loRow, FGTMP_ItemName) & "=>"
                                    lcDebug = lcDebug & fgTmp.RowData(loRow) & "*"
                                    Console.WriteLine(lcDebug)
                                    Select Case fgTmp(loRow, FGTMP_ItemType)
                                        Case "S2", "SX", "S3", "A1", "IA"
                                            ' RowData holds a per-add-on multiplier. For example,
                                            ' main qty 2 with RowData 3 and price 10 gives Qty 6
                                            ' and Amt 60. With RowData 1 or blank the result is
                                            ' Qty 2 and Amt 20.
                                            If bmBase.ValFS(fgTmp.RowData(loRow)) > 1 Then
                                                fgTmp(loRow, FGTMP_Qty) = lnS2Qty * bmBase.ValFS(fgTmp.RowData(loRow))
                                                fgTmp(loRow, FGTMP_Amt) = lnS2Qty * bmBase.ValFS(fgTmp.RowData(loRow)) * bmBase.ValFS(fgTmp(loRow, FGTMP_Price))
                                            Else
                                                fgTmp(loRow, FGTMP_Qty) = lnS2Qty
                                                fgTmp(loRow, FGTMP_Amt) = lnS2Qty * bmBase.ValFS(fgTmp(loRow, FGTMP_Price))
                                            End If
                                        ' Only the contiguous block of add-ons under this item is
                                        ' touched. Add-ons belonging to a later main item are left
                                        ' alone.
                                        Case Else
                                            Exit For
                                    End Select
                                Next loRow
                            End If
                        Case Else
                            Exit Sub
                    End Select
            End Select
        End If

' ErrProc logs through bmBase.ErrorProc, tagged with gPOSID and the procedure name, and then
' leaves via ExitProc.
ExitProc:

        On Error Resume Next
        Exit Sub

ErrProc:

        bmBase.ErrorProc(gPOSID & "_AdjustS2Qty")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one above, unless the row above is locked.
    ''' </summary>
    Private Sub cmdItemUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdItemUp.Click
        On Error GoTo ErrProc

        Dim loRow As Integer

        Dim loFs1 As Object
        Dim loFs2 As Object
        Dim loRowData As Object
        Dim loTemp As Object

        ' Row 0 is never moved. When Tag reads as 0, row 1 also stops at the lock check, so it is
        ' never swapped with row 0.
        If fgTmp.Row >= 1 Then
            loRow = fgTmp.Row

            '確認鎖定位置-----------------------------------------------------
            If bmBase.ValFS(fgTmp.Tag) >= (loRow - 1) Then
                '------------------------------------------------------------------
                Exit Sub
            End If

            ' The selected row's formatting and RowData must be saved before its row is
            ' overwritten with the neighbour's values.
            loFs1 = fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName)
            loFs2 = fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Row, FGTMP_ItemName)
            loRowData = fgTmp.RowData(fgTmp.Row)

            ' The range form of Cell reads and writes the text of every column in the row at once.
            loTemp = fgTmp.Cell(CellPropertySettings.flexcpText, loRow, 0, loRow, fgTmp.Cols - 1)
            fgTmp.Cell(CellPropertySettings.flexcpText, loRow, 0, loRow, fgTmp.Cols - 1) = fgTmp.Cell(CellPropertySettings.flexcpText, loRow - 1, 0, loRow - 1, fgTmp.Cols - 1)

            ' Only the ItemName cell's alignment and fore colour travel with the row. Formatting
            ' in other columns stays in place.
            fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow, FGTMP_ItemName) = fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow - 1, FGTMP_ItemName)
            fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow, FGTMP_ItemName) = fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow - 1, FGTMP_ItemName)
            fgTmp.RowData(loRow) = fgTmp.RowData(loRow - 1)

            fgTmp.Cell(CellPropertySettings.flexcpText, loRow - 1, 0, loRow - 1, fgTmp.Cols - 1) = loTemp
            fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow - 1, FGTMP_ItemName) = loFs2
            fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow - 1, FGTMP_ItemName) = loFs1
            fgTmp.RowData(loRow - 1) = loRowData
            fgTmp.Row = loRow - 1

            ' Renumbers from the new position to the end. For example, with Tag 3, row 4 becomes
            ' ListNo 1 and row 5 becomes ListNo 2.
            For loRow = fgTmp.Row To fgTmp.Rows - 1
                fgTmp(loRow, FGTMP_ListNo) = loRow - bmBase.ValFS(fgTmp.Tag)
            Next loRow
        End If


ExitProc:

        On Error Resume Next
        Exit Sub

ErrProc:

        bmBase.ErrorProc(gPOSID & "_cmdItemUp_Click")
        Resume ExitProc
        Resume Next
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one below it.
    ''' </summary>
    Private Sub cmdItemDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdItemDown.Click
        On Error GoTo ErrProc

        Dim loRow As Integer

        Dim loFs1 As Object
        Dim loFs2 As Object
        Dim loRowData As Object
        Dim loTemp As Object

        If fgTmp.Row >= 1 Then
            loRow = fgTmp.Row
            ' A row at or above the Tag count is locked and cannot move. Moving down never enters
            ' the locked block, so no check on the row below is needed.
            If bmBase.ValFS(fgTmp.Tag) >= loRow Then Exit Sub   '確認鎖定位置

            ' The last row has no row below it to swap with.
            If loRow < fgTmp.Rows - 1 Then

                loFs1 = fgTmp.Cell(CellPropertySettings.flexcpAlignment, fgTmp.Row, FGTMP_ItemName)
                loFs2 = fgTmp.Cell(CellPropertySettings.flexcpForeColor, fgTmp.Row, FGTMP_ItemName)
                loRowData = fgTmp.RowData(fgTmp.Row)

                loTemp = fgTmp.Cell(CellPropertySettings.flexcpText, loRow, 0, loRow, fgTmp.Cols - 1)
                fgTmp.Cell(CellPropertySettings.flexcpText, loRow, 0, loRow, fgTmp.Cols - 1) = fgTmp.Cell(CellPropertySettings.flexcpText, loRow + 1, 0, loRow + 1, fgTmp.Cols - 1)

                fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow, FGTMP_ItemName) = fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow + 1, FGTMP_ItemName)
                fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow, FGTMP_ItemName) = fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow + 1, FGTMP_ItemName)
                fgTmp.RowData(loRow) = fgTmp.RowData(loRow + 1)

                fgTmp.Cell(CellPropertySettings.flexcpText, loRow + 1, 0, loRow + 1, fgTmp.Cols - 1) = loTemp
                fgTmp.Cell(CellPropertySettings.flexcpForeColor, loRow + 1, FGTMP_ItemName) = loFs2
                fgTmp.Cell(CellPropertySettings.flexcpAlignment, loRow + 1, FGTMP_ItemName) = loFs1
                fgTmp.RowData(loRow + 1) = loRowData

                fgTmp.Row = loRow + 1

                ' Renumbering starts at the row left behind, because both swapped rows changed
                ' position.
                For loRow = fgTmp.Row - 1 To fgTmp.Rows - 1
                    fgTmp(loRow, FGTMP_ListNo) = loRow - bmBase.ValFS(fgTmp.Tag)
                Next loRow
            End If
        End If

ExitProc:

        On Error Resume Next
        Exit Sub

ErrProc:

        bmBase.ErrorProc(gPOSID & "_cmdItemDown_Click")
        Resume ExitProc
        Resume Next
    End Sub

End Class
