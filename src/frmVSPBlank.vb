Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The report preview: the caller draws the report on vsp (the VSPrinter control) and hands its
''' table lines to AddFGLine; ShowDialog shows the page, and the lines on a second tab. cmdOK
''' prints the page, cmdCancel closes.
''' </summary>
Public Class frmVSPBlank
    Inherits frmDialog

    Public vsp As VSPrinter8Lib.VSPrinter
    Friend fgLine As C1FlexGridClassic
    Friend tabPages As TabControl

    Public Sub New()
        Text = _T("預覽列印", "")
        FormBorderStyle = FormBorderStyle.Sizable
        MaximizeBox = True
        ClientSize = New Size(900, 700)
        cmdOK.Text = _T("列印", "")
        cmdCancel.Text = _T("關閉", "")
        AcceptButton = Nothing
        cmdOK.DialogResult = DialogResult.None
        AddHandler cmdOK.Click, Sub() vsp.PrintDoc()
        tabPages = New TabControl With {.Name = "tabPages", .Dock = DockStyle.Fill}
        tabPages.TabPages.Add(_T("預覽", ""))
        tabPages.TabPages.Add(_T("表格", ""))
        vsp = New VSPrinter8Lib.VSPrinter With {.Name = "vsp", .Dock = DockStyle.Fill}
        tabPages.TabPages(0).Controls.Add(vsp)
        fgLine = New C1FlexGridClassic With {.Name = "fgLine", .Dock = DockStyle.Fill}
        tabPages.TabPages(1).Controls.Add(fgLine)
        Controls.Add(tabPages)
        tabPages.BringToFront()
        ResetPage(10)
    End Sub

    ''' <summary>
    ''' Starts a new page set-up: the font size piFontSize, the printer psDevice (when given) and
    ''' no table lines yet.
    ''' </summary>
    Public Sub ResetPage(piFontSize As Integer, Optional psDevice As String = "")
        vsp.FontSize = piFontSize
        If psDevice <> "" Then vsp.Device = psDevice
        fgLine.Rows = 1
        fgLine.Cols = 1
    End Sub

    ''' <summary>
    ''' Keeps a line of the report as grid rows: a table body ("a#b#c;" rows, as given to
    ''' vsp.AddTable) one cell per column, other text in one cell.
    ''' </summary>
    Public Sub AddFGLine(psLine As String)
        Dim lsRow As String
        For Each lsRow In Split(psLine, ";")
            If lsRow = "" Then Continue For
            fgLine.Cols = Math.Max(fgLine.Cols, UBound(Split(lsRow, "#")) + 1)
            fgLine.AddItem(Replace(lsRow, "#", vbTab))
        Next
    End Sub

    ''' <summary>
    ''' True when a printer of that name is installed. On a machine with no printer at all, vsp
    ''' stands in for every named one (its PrintDoc writes the file under that name).
    ''' </summary>
    Public Function IsPrinterInstalled(pvName As Object) As Boolean
        Dim lsName As String
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Return pvName & "" <> ""
        For Each lsName In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If String.Compare(lsName, pvName & "", True) = 0 Then Return True
        Next
        Return False
    End Function
End Class
