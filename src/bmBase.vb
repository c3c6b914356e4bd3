Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.IO

''' <summary>
''' The helpers every screen calls (most of them without the module name): texts shown to a user,
''' SQL literals, safe conversions and formats, the log and error files, files and folders, and the
''' clearing and locking of a screen's inputs; and the globals the start sets.
''' </summary>
Public Module bmBase
    ''' <summary>Scratch SQL and message text that most procedures use without declaring them.</summary>
    Public vSQL As String, vMsg As String
    ''' <summary>
    ''' Set by the start: user, group and terminal (POS) IDs, the business date ('yyyy/MM/dd'), the
    ''' date and amount formats, the company name, the program group (APID), the language (LLID),
    ''' the add/delete/update rights ("Y"), the log and error files, and the build options.
    ''' </summary>
    Public gUserID, gGrpID, gPOSID, gOPDate, gCalendar, gAmtFmt, gCustName, gAPID, LLID As String
    Public gAFlag, gDFlag, gUFlag, gLOGFile, gERRFile, gvProdAPP, gvCDType As String

    ''' <summary>
    ''' The text a user sees for psText. The program has no translation table, so it is the text
    ''' itself; psLang names the language wanted ("" the current one).
    ''' </summary>
    Public Function _T(ByVal psText As String, Optional ByVal psLang As String = "") As String
        Return psText & ""
    End Function

    ''' <summary>
    ''' The value as an SQL string literal, quotes doubled: O'Neil gives 'O''Neil'. With pbNull an
    ''' empty value gives Null.
    ''' </summary>
    Public Function QuotStr(ByVal psValue As String, Optional ByVal pbNull As Boolean = False) As String
        If pbNull And psValue & "" = "" Then Return "Null"
        Return "'" & Replace(psValue & "", "'", "''") & "'"
    End Function

    ''' <summary>The number in a cell, field or box; blank, Nothing or text that is no number give 0.</summary>
    Public Function ValFS(ByVal pvValue As Object) As Decimal
        If IsNumeric(pvValue) Then Return CDec(pvValue)
        Return 0
    End Function

    ''' <summary>
    ''' Format that also takes the VB6-style masks the screens pass. A mask with a year (YY) formats
    ''' a date or date text, Y and D read as y and d and hh as the hour 00-23 ("YYMMDD_hhmmss" gives
    ''' 250105_143000); a value that is no date gives "". Any other mask ("#,##0", gAmtFmt) formats
    ''' the value as a number (ValFS).
    ''' </summary>
    Public Function FormatFS(ByVal pvValue As Object, ByVal psFormat As String) As String
        If InStr(1, psFormat, "yy", CompareMethod.Text) = 0 Then Return Format(ValFS(pvValue), psFormat)
        If Not Information.IsDate(pvValue) Then Return ""
        Return Format(CDate(pvValue), psFormat.Replace("Y", "y").Replace("D", "d").Replace("h", "H"))
    End Function

    ''' <summary>True for a date written year first, 'yyyy/MM/dd' (month and day may have one digit).</summary>
    Public Function IsDate(ByVal psDate As String) As Boolean
        Dim ldDate As Date
        Return Date.TryParseExact(psDate, "yyyy/M/d", CultureInfo.InvariantCulture, DateTimeStyles.None, ldDate)
    End Function

    ''' <summary>The date in a text such as '2025/01/05' (VB6 CVDate).</summary>
    Public Function CVDate(ByVal pvDate As Object) As Date
        Return CDate(pvDate)
    End Function

    ''' <summary>The first piLen characters; "" when piLen is 0 or less (InStr(…) - 1 of a text not found).</summary>
    Public Function LeftFS(ByVal psText As String, ByVal piLen As Integer) As String
        Return Left(psText, Math.Max(piLen, 0))
    End Function

    ''' <summary>The last piLen characters; "" when piLen is 0 or less.</summary>
    Public Function RightFS(ByVal psText As String, ByVal piLen As Integer) As String
        Return Right(psText, Math.Max(piLen, 0))
    End Function

    ''' <summary>The text without leading and trailing spaces ("" for Nothing).</summary>
    Public Function TrimFS(ByVal psText As String) As String
        Return Trim(psText)
    End Function

    ''' <summary>The text with its line breaks taken out, so it is stored on one line.</summary>
    Public Function TrimCRLF(ByVal psText As String) As String
        Return Replace(Replace(psText & "", vbCr, ""), vbLf, "")
    End Function

    ''' <summary>An amount rounded to the places gAmtFmt shows ("#,##0": 1234.5 gives 1235).</summary>
    Public Function TrimAmtFS(ByVal pcAmt As Decimal) As Decimal
        Return ValFS(Format(pcAmt, gAmtFmt))
    End Function

    ''' <summary>
    ''' A discounted price rounded by the DiscountRound parameter (pvRound) for the amount format:
    ''' with "#,##0", "1" rounds down, "2" up, anything else half up; with "General Number", "1"
    ''' cuts to one decimal, "R" rounds half up to a whole number, anything else half up to one
    ''' decimal; with any other format, as the format shows it (TrimAmtFS).
    ''' </summary>
    Public Function RoundDiscAmt(ByVal pcAmt As Decimal, ByVal pvRound As Object) As Decimal
        If gAmtFmt = "#,##0" Then
            Select Case pvRound
                Case "1" : Return Int(pcAmt)
                Case "2" : Return Math.Ceiling(pcAmt)
                Case Else : Return Int(pcAmt + 0.5D)
            End Select
        ElseIf UCase(gAmtFmt) = "GENERAL NUMBER" Then
            Select Case pvRound
                Case "1" : Return Int(pcAmt * 10) / 10
                Case "R" : Return Int(pcAmt + 0.5D)
                Case Else : Return Int((pcAmt + 0.05D) * 10) / 10
            End Select
        End If
        Return TrimAmtFS(pcAmt)
    End Function

    ''' <summary>
    ''' A VB colour written "&amp;Hbbggrr" (blue, green, red; a trailing &amp; allowed) as a Color;
    ''' pbBGR False reads it as "&amp;Hrrggbb". Anything else gives pDefault.
    ''' </summary>
    Public Function TranslateColor(ByVal psColor As String, ByVal pDefault As Color, Optional ByVal pbBGR As Boolean = True) As Color
        Dim liColor As Integer
        If UCase(Left(psColor, 2)) <> "&H" OrElse Not Integer.TryParse(Mid(psColor, 3).TrimEnd("&"c), NumberStyles.HexNumber, CultureInfo.InvariantCulture, liColor) Then Return pDefault
        If pbBGR Then Return ColorTranslator.FromOle(liColor)
        Return Color.FromArgb(255, Color.FromArgb(liColor))
    End Function

    ''' <summary>The current date-time as SQL for goFC's kind of database (upddate = …).</summary>
    Public ReadOnly Property gGetDate As String
        Get
            Return If(goFC.DBType = DBType.Access, "Now()", "CURRENT_TIMESTAMP")
        End Get
    End Property

    ''' <summary>Lets the screen repaint and take input (VB6 DoEvents).</summary>
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>Waits pdSeconds while the screen keeps repainting.</summary>
    Public Sub Pause(ByVal pdSeconds As Double)
        Dim ldEnd As Date = Now.AddSeconds(pdSeconds)
        Do While Now < ldEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Shows psMsg in a screen's message label at once; a piBeep other than 0 also beeps.</summary>
    Public Sub DisplblMsg(ByVal pLabel As Label, ByVal psMsg As String, Optional ByVal piBeep As Integer = 0)
        pLabel.Text = psMsg
        pLabel.Refresh()
        If piBeep <> 0 Then Beep()
    End Sub

    ''' <summary>Empties a container's inputs, inner containers included: text boxes blank, check boxes off.</summary>
    Public Sub ClearForm(ByVal pContainer As Control)
        For Each lc As Control In pContainer.Controls
            If TypeOf lc Is TextBoxBase Then lc.Text = ""
            If TypeOf lc Is CheckBox Then CType(lc, CheckBox).Checked = False
            ClearForm(lc)
        Next
    End Sub

    ''' <summary>Makes a container's text boxes read-only and its check boxes unclickable.</summary>
    Public Sub LockForm(ByVal pContainer As Control)
        SetLocked(pContainer, True)
    End Sub

    ''' <summary>
    ''' Opens a container's inputs for typing, but only those in the tab order (TabStop): the
    ''' others (order no., amounts, status, …) are shown, not typed, and stay read-only.
    ''' </summary>
    Public Sub UnlockForm(ByVal pContainer As Control)
        SetLocked(pContainer, False)
    End Sub

    Private Sub SetLocked(ByVal pContainer As Control, ByVal pbLock As Boolean)
        For Each lc As Control In pContainer.Controls
            If TypeOf lc Is TextBoxBase Then
                CType(lc, TextBoxBase).ReadOnly = pbLock Or Not lc.TabStop
                lc.ResetBackColor()
            ElseIf TypeOf lc Is CheckBox Then
                CType(lc, CheckBox).AutoCheck = Not pbLock And lc.TabStop
            End If
            SetLocked(lc, pbLock)
        Next
    End Sub

    ''' <summary>
    ''' Gives a form and every control on it the caption the user sees (_T of its text). Text boxes
    ''' hold data, not captions, and are passed over unless pbTextBox.
    ''' </summary>
    Public Sub initCaption(ByVal pCtl As Control, ByVal pbTextBox As Boolean)
        Dim lsText As String = _T(pCtl.Text, "")
        If lsText <> pCtl.Text And (pbTextBox Or Not TypeOf pCtl Is TextBoxBase) Then pCtl.Text = lsText
        For Each lc As Control In pCtl.Controls
            initCaption(lc, pbTextBox)
        Next
    End Sub

    ''' <summary>Puts a form in the middle of its screen.</summary>
    Public Sub CCenterForm(ByVal pForm As Form)
        Dim lrArea As Rectangle = Screen.FromControl(pForm).WorkingArea
        pForm.StartPosition = FormStartPosition.Manual
        pForm.Location = New Point(lrArea.Left + (lrArea.Width - pForm.Width) \ 2, lrArea.Top + (lrArea.Height - pForm.Height) \ 2)
    End Sub

    ''' <summary>True when the program runs under a debugger (the development environment).</summary>
    Public Function CheckIDE() As Boolean
        Return System.Diagnostics.Debugger.IsAttached
    End Function

    ''' <summary>This machine's name.</summary>
    Public Function GetComputerName() As String
        Return Environment.MachineName
    End Function

    ''' <summary>The picture in an image file (read as bytes, so a path with backslashes opens under Mono too).</summary>
    Public Function LoadImageFromFile(ByVal psFile As String) As Image
        Return Image.FromStream(New MemoryStream(File.ReadAllBytes(psFile)))
    End Function

    ''' <summary>Shows a text file (a log) to the user in a window of its own, read-only.</summary>
    Public Sub OpenTxtFile(ByVal psFile As String)
        Dim lForm As New Form With {.Text = psFile, .Size = New Size(800, 600), .StartPosition = FormStartPosition.CenterScreen}
        lForm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False, .ScrollBars = ScrollBars.Both,
                                             .Dock = DockStyle.Fill, .Text = File.ReadAllText(psFile)})
        lForm.Show()
    End Sub

    ''' <summary>The path ending in psSep (a backslash), added only when it is not there.</summary>
    Public Function AddBackslash(ByVal psPath As String, Optional ByVal psSep As String = "\") As String
        If Right(psPath, Len(psSep)) = psSep Then Return psPath
        Return psPath & psSep
    End Function

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return File.Exists(psFile)
    End Function

    Public Function DirExists(ByVal psDir As String) As Boolean
        Return Directory.Exists(psDir)
    End Function

    ''' <summary>The folder a path is in: "C:\AP\DAT" gives "C:\AP".</summary>
    Public Function GetPath(ByVal psPath As String) As String
        Dim ls As String = (psPath & "").TrimEnd("\"c, "/"c)
        Return LeftFS(ls, Math.Max(InStrRev(ls, "\"), InStrRev(ls, "/")) - 1)
    End Function

    ''' <summary>Appends psText as a line to psFile (created when missing), in UTF-8 unless pEncoding.</summary>
    Public Sub WriteText(ByVal psText As String, ByVal psFile As String, Optional ByVal pEncoding As System.Text.Encoding = Nothing)
        File.AppendAllText(psFile, psText & Environment.NewLine, If(pEncoding, New System.Text.UTF8Encoding(False)))
    End Sub

    ''' <summary>Appends a time-stamped line to the log file gLOGFile.</summary>
    Public Sub WriteLog(ByVal psText As String)
        WriteText(Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psText, gLOGFile)
    End Sub

    ''' <summary>
    ''' Appends the current error (Err) with the procedure it happened in and psMsg to the error
    ''' file gERRFile, as a time-stamped line.
    ''' </summary>
    Public Sub ErrorSave(ByVal psProcName As String, ByVal psMsg As String)
        WriteText(Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psProcName & " [" & Err.Number & "] " & Err.Description & " " & psMsg, gERRFile)
    End Sub

    ''' <summary>Reports the current error (Err) of procedure psProcName: kept in gERRFile, then shown to the user.</summary>
    Public Sub ErrorProc(ByVal psProcName As String)
        Dim lsMsg As String = psProcName & vbNewLine & "[" & Err.Number & "] " & Err.Description
        ErrorSave(psProcName, "")
        MsgBox(lsMsg, MsgBoxStyle.Critical, _T("程式錯誤", ""))
    End Sub
End Module
