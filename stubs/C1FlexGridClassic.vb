' Stand-in for the ComponentOne FlexGrid Classic grid (C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
' and the enums and event arguments the forms use with it, written from the forms' calls.
' Row 0 is the fixed header row (the column headers of an owned DataGridView); rows 1.. are its rows.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid
    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum AllowSortingEnum
        None
    End Enum

    ''' <summary>The cell an event is about; setting Cancel stops the action.</summary>
    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer, Col As Integer
        Public Cancel As Boolean
        Public Sub New(pRow As Integer, pCol As Integer)
            Row = pRow : Col = pCol
        End Sub
    End Class

    ''' <summary>Raised before an edited cell takes the editor's text (EditText).</summary>
    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Sub New(pRow As Integer, pCol As Integer)
            MyBase.New(pRow, pCol)
        End Sub
    End Class

    ''' <summary>
    ''' In this stub the event arguments carry no range at all, whereas the library's RangeEventArgs
    ''' gives the old and new selected ranges, so an AfterRowColChange handler here can only read
    ''' Row and Col from the grid itself.
    ''' </summary>
    Public Class RangeEventArgs
        Inherits EventArgs
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    Public Enum SelModeSettings
        flexSelectionFree
        flexSelectionByRow
        flexSelectionListBox
    End Enum

    Public Enum CellPropertySettings
        flexcpText
        flexcpAlignment
        flexcpBackColor
        flexcpForeColor
    End Enum

    ''' <summary>Values are those of DataGridViewContentAlignment.</summary>
    Public Enum AlignmentSettings
        flexAlignLeftCenter = 16
        flexAlignCenterCenter = 32
        flexAlignRightCenter = 64
    End Enum

    Public Enum EditableSettings
        flexEDNone
        flexEDKbdMouse
    End Enum

    ''' <summary>
    ''' A grid of cells shown in a DataGridView it owns. Row/Col is the current cell; setting it, or a
    ''' user's click or arrow key, raises RowColChange and AfterRowColChange.
    ''' </summary>
    Public Class C1FlexGridClassic
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mGrid As New DataGridView
        Private mRow As Integer = 0, mCol As Integer = 0, mRowSel As Integer
        Private mSync As Boolean            ' True while the grid itself moves the DataGridView
        Private mFixedCols As Integer, mFrozenCols As Integer
        Private mSelMode As SelModeSettings, mEditable As EditableSettings
        Private mColumnInfo As String = "", mEditValue As String

        Public Event RowColChange As EventHandler
        Public Event AfterRowColChange As EventHandler(Of RangeEventArgs)
        Public Event BeforeEdit As EventHandler(Of RowColEventArgs)
        Public Event ValidateEdit As EventHandler(Of ValidateEditEventArgs)

        ' Accepted from the designers.
        Public Property StyleInfo As String
        ''' <summary>
        ''' ExtendLastCol is only stored in this stub and changes nothing on screen, unlike the
        ''' library, where it stretches the last column to fill the grid's width.
        ''' </summary>
        Public Property ExtendLastCol As Boolean
        Public Property TreeColor As Color
        Public Property GridColorFixed As Color
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer
        Public Property VisualStyle As Global.C1.Win.C1FlexGrid.VisualStyle
        Public Property AllowSorting As Global.C1.Win.C1FlexGrid.AllowSortingEnum
        ''' <summary>
        ''' None of these five colours is used by the stub, so alternate-row, fixed-cell and
        ''' selection colours are never painted, unlike the library, which applies them.
        ''' </summary>
        Public Property BackColorAlternate As Color
        Public Property BackColorBkg As Color
        Public Property BackColorFixed As Color
        Public Property BackColorSel As Color
        Public Property ForeColorSel As Color

        Public Sub New()
            With mGrid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .AllowUserToResizeRows = False
                .RowHeadersVisible = False : .ReadOnly = True
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            End With
            SelectionMode = SelModeSettings.flexSelectionFree
            Controls.Add(mGrid)
        End Sub

        ''' <summary>The designer's column layout; its first field is the number of columns.</summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(value As String)
                ' Only the first field of the layout string is acted on (as the column count); the
                ' rest is kept but never applied, unlike the library, which lays out the columns
                ' from the whole string.
                mColumnInfo = value
                Cols = CInt(Val(value))
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return mGrid.Columns.Count
            End Get
            Set(value As Integer)
                mSync = True
                Do While mGrid.Columns.Count > value
                    mGrid.Columns.RemoveAt(mGrid.Columns.Count - 1)
                Loop
                Do While mGrid.Columns.Count < value
                    mGrid.Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
                Loop
                mSync = False
                SetFrozen()
                SyncCurrent()
            End Set
        End Property

        ''' <summary>Number of rows with the header row; Rows = 1 leaves the header only.</summary>
        Public Property Rows As Integer
            Get
                Return mGrid.Rows.Count + 1
            End Get
            Set(value As Integer)
                mSync = True
                If value <= 1 Then mGrid.Rows.Clear()
                Do While mGrid.Rows.Count > value - 1
                    mGrid.Rows.RemoveAt(mGrid.Rows.Count - 1)
                Loop
                If value - 1 > mGrid.Rows.Count Then mGrid.Rows.Add(value - 1 - mGrid.Rows.Count)
                mSync = False
                SyncCurrent()
            End Set
        End Property

        ''' <summary>A cell's value; row 0 is the header caption. An empty cell reads as "".</summary>
        Default Public Property Item(pRow As Integer, pCol As Integer) As Object
            Get
                Dim lv As Object = If(pRow = 0, mGrid.Columns(pCol).HeaderText, mGrid(pCol, pRow - 1).Value)
                Return If(lv Is Nothing OrElse IsDBNull(lv), "", lv)
            End Get
            Set(value As Object)
                If pRow = 0 Then
                    mGrid.Columns(pCol).HeaderText = CStr(value)
                Else
                    mGrid(pCol, pRow - 1).Value = value
                End If
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(value As Integer)
                mRow = value
                SyncCurrent()
                RaiseRowColChange()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(value As Integer)
                mCol = value
                SyncCurrent()
                RaiseRowColChange()
            End Set
        End Property

        ''' <summary>Selects the rows from Row to this row.</summary>
        Public Property RowSel As Integer
            Get
                Return mRowSel
            End Get
            Set(value As Integer)
                mRowSel = value
                For liR = Math.Max(Math.Min(mRow, value), 1) To Math.Min(Math.Max(mRow, value), Rows - 1)
                    mGrid.Rows(liR - 1).Selected = True
                Next
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                Return mGrid.FirstDisplayedScrollingRowIndex + 1
            End Get
            Set(value As Integer)
                If value >= 1 AndAlso value < Rows Then mGrid.FirstDisplayedScrollingRowIndex = value - 1
            End Set
        End Property

        Public ReadOnly Property RowIsVisible(pRow As Integer) As Boolean
            Get
                Dim liFirst = mGrid.FirstDisplayedScrollingRowIndex
                Return pRow >= 1 AndAlso liFirst >= 0 AndAlso pRow - 1 >= liFirst AndAlso pRow - 1 < liFirst + mGrid.DisplayedRowCount(False)
            End Get
        End Property

        ''' <summary>Scrolls a row into view.</summary>
        Public Sub ShowCell(pRow As Integer, pCol As Integer)
            ' The column argument is ignored in this stub, and only the row is scrolled to (as the
            ' top row), whereas the library's ShowCell also scrolls horizontally to bring the
            ' column into view.
            If Not RowIsVisible(pRow) Then TopRow = pRow
        End Sub

        Public ReadOnly Property IsSelected(pRow As Integer) As Boolean
            Get
                Return pRow >= 1 AndAlso mGrid.Rows(pRow - 1).Selected
            End Get
        End Property

        ''' <summary>Adds a row from tab-separated cell texts, at the end or before row piRow.</summary>
        Public Sub AddItem(psItem As String, Optional piRow As Integer = -1)
            Dim lsCells = Split(psItem, vbTab)
            Dim liR = If(piRow < 1, mGrid.Rows.Count, piRow - 1)
            mSync = True
            mGrid.Rows.Insert(liR, 1)
            mSync = False
            For liC = 0 To Math.Min(lsCells.Length, Cols) - 1
                mGrid(liC, liR).Value = lsCells(liC)
            Next
            SyncCurrent()
        End Sub

        Public Sub RemoveItem(pRow As Integer)
            mSync = True
            mGrid.Rows.RemoveAt(pRow - 1)
            mSync = False
            SyncCurrent()
        End Sub

        Public Property RowData(pRow As Integer) As Object
            Get
                Return mGrid.Rows(pRow - 1).Tag
            End Get
            Set(value As Object)
                mGrid.Rows(pRow - 1).Tag = value
            End Set
        End Property

        Public Property ColHidden(pCol As Integer) As Boolean
            Get
                Return Not mGrid.Columns(pCol).Visible
            End Get
            Set(value As Boolean)
                mSync = True
                mGrid.Columns(pCol).Visible = Not value
                mSync = False
                SyncCurrent()
            End Set
        End Property

        Public Property ColWidth(pCol As Integer) As Integer
            Get
                Return mGrid.Columns(pCol).Width
            End Get
            Set(value As Integer)
                mGrid.Columns(pCol).Width = value
            End Set
        End Property

        Public Property ColAlignment(pCol As Integer) As AlignmentSettings
            Get
                Return CType(mGrid.Columns(pCol).DefaultCellStyle.Alignment, AlignmentSettings)
            End Get
            Set(value As AlignmentSettings)
                mGrid.Columns(pCol).DefaultCellStyle.Alignment = CType(value, DataGridViewContentAlignment)
            End Set
        End Property

        ''' <summary>Alignment of a column's header cell.</summary>
        Public Property FixedAlignment(pCol As Integer) As AlignmentSettings
            Get
                Return CType(mGrid.Columns(pCol).HeaderCell.Style.Alignment, AlignmentSettings)
            End Get
            Set(value As AlignmentSettings)
                mGrid.Columns(pCol).HeaderCell.Style.Alignment = CType(value, DataGridViewContentAlignment)
            End Set
        End Property

        ''' <summary>Fixed and frozen columns both stay in place on horizontal scroll.</summary>
        Public Property FixedCols As Integer
            Get
                Return mFixedCols
            End Get
            Set(value As Integer)
                ' Here fixed columns are only frozen in place, like FrozenCols; unlike the
                ' library, they are neither drawn as header cells nor kept out of selection and
                ' editing.
                mFixedCols = value
                SetFrozen()
            End Set
        End Property

        Public Property FrozenCols As Integer
            Get
                Return mFrozenCols
            End Get
            Set(value As Integer)
                mFrozenCols = value
                SetFrozen()
            End Set
        End Property

        Private Sub SetFrozen()
            Dim liN = Math.Max(mFixedCols, mFrozenCols)
            For liC = Cols - 1 To 0 Step -1
                mGrid.Columns(liC).Frozen = liC < liN
            Next
        End Sub

        ''' <summary>Fits the widths of columns pc1 to pc2 to their contents.</summary>
        Public Shadows Sub AutoSize(pc1 As Integer, pc2 As Integer)
            For liC = pc1 To Math.Min(pc2, Cols - 1)
                If mGrid.Columns(liC).Visible Then mGrid.AutoResizeColumn(liC, DataGridViewAutoSizeColumnMode.AllCells)
            Next
        End Sub

        ''' <summary>
        ''' A property of the cells r1,c1 to r2,c2. Text reads as the cells joined by tabs, rows by vbCr,
        ''' and is split the same way when set; colours take a Color or an OLE colour number.
        ''' </summary>
        Public Property Cell(pSetting As CellPropertySettings, pr1 As Integer, pc1 As Integer, Optional pr2 As Integer = -1, Optional pc2 As Integer = -1) As Object
            Get
                If pSetting = CellPropertySettings.flexcpText Then
                    Dim lsRows As New List(Of String)
                    For liR = pr1 To If(pr2 < 0, pr1, pr2)
                        Dim lsCells As New List(Of String)
                        For liC = pc1 To If(pc2 < 0, pc1, pc2)
                            lsCells.Add(CStr(Item(liR, liC)))
                        Next
                        lsRows.Add(String.Join(vbTab, lsCells))
                    Next
                    Return String.Join(vbCr, lsRows)
                End If
                Dim lr = CellStyle(pr1, pc1)
                Select Case pSetting
                    Case CellPropertySettings.flexcpAlignment : Return CType(lr.Alignment, AlignmentSettings)
                    Case CellPropertySettings.flexcpBackColor : Return lr.BackColor
                    Case Else : Return lr.ForeColor
                End Select
            End Get
            Set(value As Object)
                Dim lsRows = Split(CStr(If(pSetting = CellPropertySettings.flexcpText, value, "")), vbCr)
                For liR = pr1 To If(pr2 < 0, pr1, pr2)
                    Dim lsCells = Split(lsRows(Math.Min(liR - pr1, lsRows.Length - 1)), vbTab)
                    For liC = pc1 To If(pc2 < 0, pc1, pc2)
                        Select Case pSetting
                            Case CellPropertySettings.flexcpText
                                Item(liR, liC) = If(liC - pc1 < lsCells.Length, lsCells(liC - pc1), "")
                            Case CellPropertySettings.flexcpAlignment
                                CellStyle(liR, liC).Alignment = CType(value, DataGridViewContentAlignment)
                            Case CellPropertySettings.flexcpBackColor
                                CellStyle(liR, liC).BackColor = ToColor(value)
                            Case Else
                                CellStyle(liR, liC).ForeColor = ToColor(value)
                        End Select
                    Next
                Next
            End Set
        End Property

        Private Function CellStyle(pRow As Integer, pCol As Integer) As DataGridViewCellStyle
            Return If(pRow = 0, mGrid.Columns(pCol).HeaderCell.Style, mGrid(pCol, pRow - 1).Style)
        End Function

        Private Shared Function ToColor(pv As Object) As Color
            If TypeOf pv Is Color Then Return DirectCast(pv, Color)
            Return ColorTranslator.FromOle(CInt(pv))
        End Function

        ''' <summary>None: read-only. KbdMouse: a user edits a cell by typing, F2 or a double click.</summary>
        Public Property Editable As EditableSettings
            Get
                Return mEditable
            End Get
            Set(value As EditableSettings)
                mEditable = value
                mGrid.ReadOnly = value = EditableSettings.flexEDNone
            End Set
        End Property

        ''' <summary>The text in the cell editor while a cell is edited.</summary>
        Public Property EditText As String
            Get
                Return If(mGrid.EditingControl IsNot Nothing, mGrid.EditingControl.Text, CStr(Item(mRow, mCol)))
            End Get
            Set(value As String)
                If mGrid.EditingControl IsNot Nothing Then mGrid.EditingControl.Text = value
            End Set
        End Property

        Public Property SelectionMode As SelModeSettings
            Get
                Return mSelMode
            End Get
            Set(value As SelModeSettings)
                mSelMode = value
                mGrid.SelectionMode = If(value = SelModeSettings.flexSelectionFree, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
                mGrid.MultiSelect = value = SelModeSettings.flexSelectionListBox
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return mGrid.RowTemplate.Height
            End Get
            Set(value As Integer)
                If value > 0 Then mGrid.RowTemplate.Height = value
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return Font.Size
            End Get
            Set(value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property

        Public Property ScrollBars As System.Windows.Forms.ScrollBars
            Get
                Return mGrid.ScrollBars
            End Get
            Set(value As System.Windows.Forms.ScrollBars)
                mGrid.ScrollBars = value
            End Set
        End Property

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            mGrid.DefaultCellStyle.BackColor = BackColor
        End Sub

        ''' <summary>Puts the DataGridView's current cell and selection on Row/Col, raising no event.</summary>
        Private Sub SyncCurrent()
            mRow = Math.Min(mRow, Rows - 1)
            mSync = True
            Try
                mGrid.ClearSelection()
                Dim liC = mCol
                If liC >= Cols OrElse (liC >= 0 AndAlso Not mGrid.Columns(liC).Visible) Then liC = -1
                For liI = 0 To Cols - 1
                    If liC >= 0 Then Exit For
                    If mGrid.Columns(liI).Visible Then liC = liI
                Next
                If mRow < 1 OrElse liC < 0 Then
                    mGrid.CurrentCell = Nothing
                Else
                    mGrid.CurrentCell = mGrid(liC, mRow - 1)
                    mGrid.Rows(mRow - 1).Selected = True
                End If
            Finally
                mSync = False
            End Try
        End Sub

        Private Sub RaiseRowColChange()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs())
        End Sub

        Private Sub mGrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles mGrid.CurrentCellChanged
            If mSync OrElse mGrid.CurrentCell Is Nothing Then Exit Sub
            mRow = mGrid.CurrentCell.RowIndex + 1
            mCol = mGrid.CurrentCell.ColumnIndex
            RaiseRowColChange()
        End Sub

        Private Sub mGrid_Click(sender As Object, e As EventArgs) Handles mGrid.Click
            OnClick(e)
        End Sub

        Private Sub mGrid_DoubleClick(sender As Object, e As EventArgs) Handles mGrid.DoubleClick
            OnDoubleClick(e)
        End Sub

        Private Sub mGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles mGrid.CellDoubleClick
            If mEditable <> EditableSettings.flexEDNone AndAlso e.RowIndex >= 0 Then mGrid.BeginEdit(True)
        End Sub

        Private Sub mGrid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles mGrid.CellBeginEdit
            Dim le As New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex)
            RaiseEvent BeforeEdit(Me, le)
            e.Cancel = le.Cancel
        End Sub

        Private Sub mGrid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles mGrid.CellValidating
            If Not mGrid.IsCurrentCellInEditMode Then Exit Sub
            Dim le As New ValidateEditEventArgs(e.RowIndex + 1, e.ColumnIndex)
            RaiseEvent ValidateEdit(Me, le)
            e.Cancel = le.Cancel
            If Not le.Cancel Then mEditValue = EditText
        End Sub

        ' The cell keeps the editor's text as it was after ValidateEdit (a handler may set EditText).
        Private Sub mGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles mGrid.CellEndEdit
            If mEditValue IsNot Nothing Then mGrid(e.ColumnIndex, e.RowIndex).Value = mEditValue
            mEditValue = Nothing
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class
End Namespace
