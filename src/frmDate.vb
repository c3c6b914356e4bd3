''' <summary>
''' The calendar, used through its default instance: frmDate.PickDate("", "") and then
''' frmDate.DatePicked ('yyyy/MM/dd').
''' </summary>
Public Class frmDate
    Inherits frmDialog

    Friend WithEvents calDate As MonthCalendar
    Public DatePicked As String = ""

    Public Sub New()
        Text = _T("請選擇日期", "")
        calDate = New MonthCalendar With {.Name = "calDate", .MaxSelectionCount = 1, .Location = New Point(12, 12)}
        Controls.Add(calDate)
        ClientSize = New Size(Math.Max(calDate.Width + 24, 240), calDate.Height + 84)
    End Sub

    ''' <summary>
    ''' Shows the calendar on psDate (today when it is no date). True only when the user confirmed;
    ''' DatePicked then holds the day as 'yyyy/MM/dd'. psTitle (if given) is the window title.
    ''' </summary>
    Public Function PickDate(psDate As String, psTitle As String) As Boolean
        On Error GoTo ErrHandler
        Text = If(psTitle <> "", psTitle, _T("請選擇日期", ""))
        calDate.SetDate(If(IsDate(psDate), CDate(psDate), Today))
        ActiveControl = calDate
        If ShowDialog() <> DialogResult.OK Then GoTo ExitProc
        DatePicked = Format(calDate.SelectionStart, "yyyy/MM/dd")
        PickDate = True
ExitProc:
        Exit Function
ErrHandler:
        ErrorProc("frmDate_PickDate")
        Resume ExitProc
    End Function

    Private Sub calDate_DateSelected(sender As Object, e As DateRangeEventArgs) Handles calDate.DateSelected
        cmdOK.PerformClick()
    End Sub
End Class
