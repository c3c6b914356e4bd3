' Stand-in for the VSPrinter 8 printing control (VSPrinter8Lib.VSPrinter) and its enums, written from
' the forms' calls. A plain stand-in: it keeps the document it is given as text, shows that text as its
' preview, and PrintDoc writes it to a file (there is no printer here).
Imports System.IO
Imports System.Text

Namespace VSPrinter8Lib
    Public Enum OrientationSettings
        orPortrait
    End Enum

    Public Enum TableBorderSettings
        tbNone
        tbAll
    End Enum

    Public Enum TextAlignSettings
        taLeftMiddle
        taCenterMiddle
        taRightMiddle
        taCenterBottom
    End Enum

    ''' <summary>
    ''' The document is text in the order given: a paragraph per line, Text without a line break,
    ''' a table row per line with its cells joined by " | ", a form feed for a new page.
    ''' </summary>
    Public Class VSPrinter
        Inherits UserControl

        Private ReadOnly mDoc As New StringBuilder
        Private ReadOnly mView As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Dock = DockStyle.Fill,
            .Font = New Font(FontFamily.GenericMonospace, 10)}
        Private mParagraph As String = "", mText As String = ""

        ''' <summary>The printer PrintDoc sends to.</summary>
        Public Property Device As String = ""
        ''' <summary>AddTable's separators: the first character ends a cell, the second a row.</summary>
        Public Property TableSep As String = "#;"
        Public Property Orientation As OrientationSettings
        Public Property TableBorder As TableBorderSettings
        Public Property TextAlign As TextAlignSettings
        Public Property FontName As String
        Public Property FontSize As Single = 10
        Public Property FontBold As Boolean
        Public Property LineSpacing As Single = 100
        Public Property SpaceBefore As Single
        Public Property MarginLeft As Single = 720
        Public Property MarginRight As Single = 720
        Public Property MarginTop As Single = 720
        Public Property MarginBottom As Single = 720
        ''' <summary>An A4 portrait page, in twips.</summary>
        Public ReadOnly Property PageWidth As Single = 11906
        Public ReadOnly Property PageHeight As Single = 16838
        ''' <summary>Where the next line goes, in twips; each line written moves it down.</summary>
        Public Property CurrentY As Single
        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        Public Property Picture As Object

        Public Sub New()
            FontName = Font.Name
            Controls.Add(mView)
        End Sub

        Public ReadOnly Property DocumentText As String
            Get
                Return mDoc.ToString()
            End Get
        End Property

        Public Sub StartDoc()
            mDoc.Clear()
            CurrentY = MarginTop
            mView.Text = ""
        End Sub

        Public Sub EndDoc()
            mView.Text = mDoc.ToString().Replace(vbFormFeed, New String("="c, 60) & vbCrLf)
        End Sub

        Public Sub NewPage()
            NewLine()
            mDoc.Append(vbFormFeed)
            CurrentY = MarginTop
        End Sub

        ''' <summary>Writes a paragraph: its text and a line break.</summary>
        Public Property Paragraph As String
            Get
                Return mParagraph
            End Get
            Set(value As String)
                mParagraph = value
                WriteLine(value)
            End Set
        End Property

        ''' <summary>Writes text with no line break after it.</summary>
        Public Shadows Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                mDoc.Append(value)
            End Set
        End Property

        ''' <summary>Writes the header rows, then the body rows, split on TableSep.</summary>
        Public Sub AddTable(pFormat As String, pHeader As String, pBody As String, pHeaderShade As Object, pBodyShade As Object, pbFlag As Boolean)
            Dim lsCell = Mid(TableSep, 1, 1), lsRow = If(Len(TableSep) > 1, Mid(TableSep, 2, 1), ";")
            NewLine()
            For Each lsPart In {pHeader, pBody}
                Dim lsRows = Split(lsPart, lsRow)
                For liR = 0 To lsRows.Length - 1
                    If liR < lsRows.Length - 1 OrElse lsRows(liR) <> "" Then WriteLine(Join(Split(lsRows(liR), lsCell), " | "))
                Next
            Next
        End Sub

        ''' <summary>A rule across the page, as a line of dashes.</summary>
        Public Sub DrawLine(pX1 As Single, pY1 As Single, pX2 As Single, pY2 As Single)
            NewLine()
            WriteLine(New String("-"c, 60))
        End Sub

        ''' <summary>
        ''' Sends the document to Device: writes it as a UTF-8 text file, one per print, in the folder
        ''' named by AP601_PRINT_DIR, or else PRINT beside the program's folder.
        ''' </summary>
        Public Sub PrintDoc()
            Dim lsDir = Environment.GetEnvironmentVariable("AP601_PRINT_DIR")
            If String.IsNullOrEmpty(lsDir) Then lsDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "PRINT")
            Directory.CreateDirectory(lsDir)
            Dim lsBase = Path.Combine(lsDir, Format(Now, "yyyyMMdd_HHmmss_fff") & "_" &
                RegularExpressions.Regex.Replace(If(Device = "", "default", Device), "[^\w\-]", "_"))
            Dim lsFile = lsBase & ".txt"
            Dim liN = 1
            Do While File.Exists(lsFile)
                liN += 1
                lsFile = lsBase & "_" & liN & ".txt"
            Loop
            File.WriteAllText(lsFile, mDoc.ToString(), New UTF8Encoding(False))
        End Sub

        Private Sub WriteLine(psText As String)
            mDoc.Append(psText).Append(vbCrLf)
            CurrentY += FontSize * 24 * LineSpacing / 100
        End Sub

        ' Starts a new line unless the document is at the start of one.
        Private Sub NewLine()
            If mDoc.Length > 0 AndAlso mDoc(mDoc.Length - 1) <> vbLf AndAlso mDoc(mDoc.Length - 1) <> vbFormFeed Then WriteLine("")
        End Sub
    End Class
End Namespace
