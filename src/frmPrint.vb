''' <summary>
''' The report preview of a list (see frmVSPBlank), titled with the program (fvProgID) and the
''' report's heading (fvHeader).
''' </summary>
Public Class frmPrint
    Inherits frmVSPBlank

    Public fvHeader As String = ""
    Public fvProgID As String = ""

    Private Sub frmPrint_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = Trim(fvProgID & " " & fvHeader)
    End Sub
End Class
