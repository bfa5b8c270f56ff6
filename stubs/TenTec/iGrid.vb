' Stand-in for TenTec iGrid (TenTec.Windows.iGridLib): the grid control LrcSync uses for its lists,
' built on a Windows Forms DataGridView. Columns are found by key without regard to case.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles

Namespace TenTec.Windows.iGridLib

    Public Enum iGBool
        NotSet
        [True]
        [False]
    End Enum

    ' Values match DataGridViewContentAlignment.
    Public Enum iGContentAlignment
        NotSet = 0
        MiddleLeft = 16
        MiddleCenter = 32
    End Enum

    Public Enum iGBorderStyle
        None
        FixedSingle
    End Enum

    Public Enum iGGridLinesMode
        Both
        None
    End Enum

    Public Enum iGSortOrder
        Ascending
        Descending
    End Enum

    Public Enum iGSortType
        ByValue
        None
    End Enum

    Public Enum iGRowResizeMode
        [Default]
        None
    End Enum

    Public Enum iGSelectionMode
        One
        MultiExtended
    End Enum

    <Flags>
    Public Enum iGCellTypeFlags
        None = 0
        EllipsisButton = 1
        DoubleClickExecuteEllipsisButtonClick = 2
    End Enum

    Public Enum iGActions
        DeselectAll
        PrevRow
        NextRow
        AutoExpandRowsWithTextMore
    End Enum

    ' The cell an event is about; the event classes below add what their handlers read.
    Public Class iGCellEventArgs
        Inherits EventArgs
        Public ReadOnly RowIndex As Integer
        Public ReadOnly ColIndex As Integer
        Public Sub New(rowIndex As Integer, colIndex As Integer)
            Me.RowIndex = rowIndex
            Me.ColIndex = colIndex
        End Sub
    End Class

    Public Class iGRequestEditEventArgs
        Inherits iGCellEventArgs
        Public DoDefault As Boolean = True
        Public Sub New(rowIndex As Integer, colIndex As Integer)
            MyBase.New(rowIndex, colIndex)
        End Sub
    End Class

    Public Class iGAfterCommitEditEventArgs
        Inherits iGCellEventArgs
        Public Sub New(rowIndex As Integer, colIndex As Integer)
            MyBase.New(rowIndex, colIndex)
        End Sub
    End Class

    Public Class iGCellMouseDownEventArgs
        Inherits iGCellEventArgs
        Public ReadOnly Button As MouseButtons
        Public Sub New(rowIndex As Integer, colIndex As Integer, button As MouseButtons)
            MyBase.New(rowIndex, colIndex)
            Me.Button = button
        End Sub
    End Class

    Public Class iGCellDoubleClickEventArgs
        Inherits iGCellEventArgs
        Public Sub New(rowIndex As Integer, colIndex As Integer)
            MyBase.New(rowIndex, colIndex)
        End Sub
    End Class

    Public Class iGEllipsisButtonClickEventArgs
        Inherits iGCellEventArgs
        Public Sub New(rowIndex As Integer, colIndex As Integer)
            MyBase.New(rowIndex, colIndex)
        End Sub
    End Class

    Public Class iGColHdrClickEventArgs
        Inherits EventArgs
        Public ReadOnly ColIndex As Integer
        Public DoDefault As Boolean = True
        Public Sub New(colIndex As Integer)
            Me.ColIndex = colIndex
        End Sub
    End Class

    ' Cell style of a column (or a designer default). When it belongs to a column its values are
    ' applied to that column's cells.
    Public Class iGCellStyle
        Friend Col As iGCol
        Private _textAlign As iGContentAlignment
        Private _backColor As Color = Color.Empty
        Public Property [ReadOnly] As iGBool
        Public Property ImageAlign As iGContentAlignment = iGContentAlignment.MiddleCenter

        Public Property TextAlign As iGContentAlignment
            Get
                Return _textAlign
            End Get
            Set(value As iGContentAlignment)
                _textAlign = value
                If Col IsNot Nothing Then Col.ApplyStyle()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                If Col IsNot Nothing Then Col.ApplyStyle()
            End Set
        End Property
    End Class

    ' Designer-only header style; it has no visible effect here.
    Public Class iGColHdrStyle
    End Class

    Public Class iGDefaultCol
        Public Property CellStyle As iGCellStyle
        Public Property ColHdrStyle As iGColHdrStyle
    End Class

    Public Class iGDefaultAutoGroupRow
        Public Property Height As Integer
    End Class

    Public Class iGDefaultRow
        Private ReadOnly _grid As iGrid
        Public Property NormalCellHeight As Integer
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub
        ' Height of rows added from now on. Rows already there at the old height take the new one;
        ' rows fitted to their text keep theirs unless it is lower.
        Public Property Height As Integer
            Get
                Return _grid.RowTemplate.Height
            End Get
            Set(value As Integer)
                Dim old As Integer = _grid.RowTemplate.Height
                _grid.RowTemplate.Height = value
                For Each r As DataGridViewRow In _grid.BaseRows
                    If r.Height = old OrElse r.Height < value Then r.Height = value
                Next
            End Set
        End Property
    End Class

    Public Class iGHeader
        Private ReadOnly _grid As iGrid
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub
        Public Property Height As Integer
            Get
                Return _grid.ColumnHeadersHeight
            End Get
            Set(value As Integer)
                _grid.ColumnHeadersHeight = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _grid.ColumnHeadersVisible
            End Get
            Set(value As Boolean)
                _grid.ColumnHeadersVisible = value
            End Set
        End Property
    End Class

    Public Class iGRowHeader
        Private ReadOnly _grid As iGrid
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub
        Public Property Width As Integer
            Get
                Return _grid.RowHeadersWidth
            End Get
            Set(value As Integer)
                _grid.RowHeadersWidth = Math.Max(4, value)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _grid.RowHeadersVisible
            End Get
            Set(value As Boolean)
                _grid.RowHeadersVisible = value
            End Set
        End Property
    End Class

    Public Class iGGridLines
        Private ReadOnly _grid As iGrid
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub
        Public Property Mode As iGGridLinesMode
            Get
                Return If(_grid.CellBorderStyle = DataGridViewCellBorderStyle.None, iGGridLinesMode.None, iGGridLinesMode.Both)
            End Get
            Set(value As iGGridLinesMode)
                _grid.CellBorderStyle = If(value = iGGridLinesMode.None, DataGridViewCellBorderStyle.None, DataGridViewCellBorderStyle.Single)
            End Set
        End Property
    End Class

    ' The row text column: when visible, a row's RowTextCell is drawn in a strip under its cells.
    Public Class iGRowTextCol
        Private ReadOnly _grid As iGrid
        Private _visible As Boolean
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class iGCol
        Friend ReadOnly C As DataGridViewColumn
        Private _includeInSelect As Boolean = True
        Public ReadOnly Property CellStyle As New iGCellStyle()
        ''' <summary>
        ''' AllowGrouping and AllowMoving are only stored here: this grid has no grouping, and its
        ''' columns cannot be dragged to a new place, whereas in iGrid these flags control grouping
        ''' by the column and moving it with the mouse.
        ''' </summary>
        Public Property AllowGrouping As Boolean = True
        Public Property AllowMoving As Boolean = True
        Public Property SortOrder As iGSortOrder = iGSortOrder.Ascending
        Public Property SortType As iGSortType = iGSortType.ByValue

        Friend Sub New(c As DataGridViewColumn)
            Me.C = c
            c.Tag = Me
            CellStyle.Col = Me
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return C.Index
            End Get
        End Property

        Public Property Key As String
            Get
                Return C.Name
            End Get
            Set(value As String)
                C.Name = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return C.HeaderText
            End Get
            Set(value As String)
                C.HeaderText = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return C.Width
            End Get
            Set(value As Integer)
                C.Width = Math.Max(C.MinimumWidth, value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return C.Visible
            End Get
            Set(value As Boolean)
                C.Visible = value
            End Set
        End Property

        Public Property AllowSizing As Boolean
            Get
                Return C.Resizable <> DataGridViewTriState.False
            End Get
            Set(value As Boolean)
                C.Resizable = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property

        ' False: the column's cells are not highlighted when their row is selected.
        Public Property IncludeInSelect As Boolean
            Get
                Return _includeInSelect
            End Get
            Set(value As Boolean)
                _includeInSelect = value
                ApplyStyle()
            End Set
        End Property

        ' Widens or narrows the column to fit its header and cell texts.
        Public Sub AutoWidth()
            Dim grid As DataGridView = C.DataGridView
            If grid Is Nothing Then Return
            Dim w As Integer = TextRenderer.MeasureText(C.HeaderText, grid.ColumnHeadersDefaultCellStyle.Font).Width
            For Each r As DataGridViewRow In grid.Rows
                Dim v As Object = r.Cells(C.Index).Value
                If v IsNot Nothing AndAlso Not IsDBNull(v) Then
                    w = Math.Max(w, TextRenderer.MeasureText(v.ToString(), grid.Font).Width)
                End If
            Next
            Width = w + 12
        End Sub

        Friend Sub ApplyStyle()
            Dim s As DataGridViewCellStyle = C.DefaultCellStyle
            If CellStyle.TextAlign <> iGContentAlignment.NotSet Then s.Alignment = CType(CellStyle.TextAlign, DataGridViewContentAlignment)
            s.BackColor = CellStyle.BackColor
            If _includeInSelect Then
                s.SelectionBackColor = Color.Empty
                s.SelectionForeColor = Color.Empty
            Else
                s.SelectionBackColor = If(CellStyle.BackColor.IsEmpty, SystemColors.Window, CellStyle.BackColor)
                s.SelectionForeColor = SystemColors.WindowText
            End If
        End Sub
    End Class

    Public Class iGColCollection
        Private ReadOnly _grid As iGrid
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(key As Object) As iGCol
            Get
                Return iGrid.ColOf(_grid.Columns(_grid.ColIndex(key)))
            End Get
        End Property

        Public Function Add() As iGCol
            Return Add("", "")
        End Function

        Public Function Add(key As String, text As String) As iGCol
            Dim c As New DataGridViewTextBoxColumn()
            c.SortMode = DataGridViewColumnSortMode.Programmatic
            Dim col As New iGCol(c)
            c.Name = key
            c.HeaderText = text
            _grid.Columns.Add(c)
            Return col
        End Function

        Public Sub AddRange(count As Integer)
            For i As Integer = 1 To count
                Add()
            Next
        End Sub

        Public Sub Clear()
            _grid.Columns.Clear()
        End Sub

        Public Function KeyExists(key As String) As Boolean
            Return _grid.FindCol(key) >= 0
        End Function
    End Class

    Public Class iGCell
        Private ReadOnly _grid As iGrid
        Friend ReadOnly C As DataGridViewCell      ' Nothing for a row text cell
        Private _value As Object
        Private _imageIndex As Integer = -1
        Private _typeFlags As iGCellTypeFlags
        Public Property [ReadOnly] As iGBool

        Friend Sub New(grid As iGrid, c As DataGridViewCell)
            _grid = grid
            Me.C = c
            If c IsNot Nothing Then c.Tag = Me
        End Sub

        Public Property Value As Object
            Get
                If C Is Nothing Then Return _value
                Return C.Value
            End Get
            Set(value As Object)
                If C Is Nothing Then
                    _value = value
                    _grid.Invalidate()
                Else
                    C.Value = value
                End If
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim v As Object = Value
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                Return v.ToString()
            End Get
        End Property

        Public Property BackColor As Color
            Get
                Return C.Style.BackColor
            End Get
            Set(value As Color)
                C.Style.BackColor = value
            End Set
        End Property

        ' Index of the image (from the grid's ImageList) drawn in the cell.
        Public Property ImageIndex As Integer
            Get
                Return _imageIndex
            End Get
            Set(value As Integer)
                _imageIndex = value
                _grid.RepaintCell(C)
            End Set
        End Property

        Public Property TypeFlags As iGCellTypeFlags
            Get
                Return _typeFlags
            End Get
            Set(value As iGCellTypeFlags)
                _typeFlags = value
                _grid.RepaintCell(C)
            End Set
        End Property
    End Class

    Public Class iGRow
        Private ReadOnly _grid As iGrid
        Friend ReadOnly R As DataGridViewRow
        Private _rowTextCell As iGCell

        Friend Sub New(grid As iGrid, r As DataGridViewRow)
            _grid = grid
            Me.R = r
            r.Tag = Me
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return R.Index
            End Get
        End Property

        Public ReadOnly Property Cells(key As Object) As iGCell
            Get
                Return _grid.CellOf(R.Cells(_grid.ColIndex(key)))
            End Get
        End Property

        Public ReadOnly Property RowTextCell As iGCell
            Get
                If _rowTextCell Is Nothing Then _rowTextCell = New iGCell(_grid, Nothing)
                Return _rowTextCell
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Return R.Selected
            End Get
            Set(value As Boolean)
                R.Selected = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return R.Visible
            End Get
            Set(value As Boolean)
                If Not value AndAlso _grid.CurrentCell IsNot Nothing AndAlso _grid.CurrentCell.RowIndex = R.Index Then
                    _grid.CurrentCell = Nothing
                End If
                R.Visible = value
            End Set
        End Property

        Public Sub EnsureVisible()
            _grid.EnsureRowVisible(R)
        End Sub

        ' Sets the row's height to fit its (wrapped) cell texts and its row text.
        Public Sub AutoHeight()
            _grid.AutoHeightRow(Me)
        End Sub
    End Class

    Public Class iGRowCollection
        Implements IEnumerable

        Private ReadOnly _grid As iGrid
        Friend Sub New(grid As iGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.BaseRows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As iGRow
            Get
                Return iGrid.RowOf(_grid, _grid.BaseRows(index))
            End Get
        End Property

        Public Function Add() As iGRow
            Dim i As Integer
            _grid.KeepCurrent(Sub() i = _grid.BaseRows.Add())
            Return Item(i)
        End Function

        Public Function Insert(index As Integer) As iGRow
            _grid.KeepCurrent(Sub() _grid.BaseRows.Insert(index, 1))
            Return Item(index)
        End Function

        Public Sub AddRange(count As Integer)
            _grid.KeepCurrent(Sub() _grid.BaseRows.Add(count))
        End Sub

        Public Sub RemoveAt(index As Integer)
            _grid.BaseRows.RemoveAt(index)
        End Sub

        Public Sub Clear()
            _grid.BaseRows.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of iGRow)
            For i As Integer = 0 To Count - 1
                list.Add(Item(i))
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class iGrid
        Inherits DataGridView

        Private Const EllipsisWidth As Integer = 20

        Private ReadOnly _cols As iGColCollection
        Private ReadOnly _rows As iGRowCollection
        Private _rowMode As Boolean
        Private _updating As Integer
        Private _quiet As Integer
        Private _selPending As Boolean
        Private _lastCurRow As DataGridViewRow
        Private _editOld As Object
        Private _inMouse As Boolean
        Private _dblClickEdit As Boolean
        Private _sortCol As Integer = -1
        Private _sortDesc As Boolean

        ''' <summary>
        ''' DefaultCol and DefaultAutoGroupRow are only stored here, so columns added later take no
        ''' settings from DefaultCol, unlike iGrid, where DefaultCol is the template that new
        ''' columns are created from.
        ''' </summary>
        Public ReadOnly Property DefaultCol As New iGDefaultCol()
        Public ReadOnly Property DefaultAutoGroupRow As New iGDefaultAutoGroupRow()
        Public ReadOnly Property DefaultRow As iGDefaultRow
        Public ReadOnly Property Header As iGHeader
        Public ReadOnly Property RowHeader As iGRowHeader
        Public ReadOnly Property GridLines As iGGridLines
        Public ReadOnly Property RowTextCol As iGRowTextCol
        Public Property RowTextStartColNear As Integer
        Public Property ImageList As ImageList
        Public Property ShowControlsInAllCells As Boolean
        ''' <summary>
        ''' SelCellsForeColor, SelRowsBackColorNoFocus and SelCellsForeColorNoFocus are stored but
        ''' never read by painting, so selected cells keep the DataGridView's colours whether or not
        ''' the grid has focus; iGrid draws its selection with these colours.
        ''' </summary>
        Public Property SelCellsForeColor As Color
        Public Property SelRowsBackColorNoFocus As Color
        Public Property SelCellsForeColorNoFocus As Color

        Public Event RequestEdit(sender As Object, e As iGRequestEditEventArgs)
        Public Event AfterCommitEdit(sender As Object, e As iGAfterCommitEditEventArgs)
        Public Shadows Event CellMouseDown(sender As Object, e As iGCellMouseDownEventArgs)
        Public Shadows Event CellDoubleClick(sender As Object, e As iGCellDoubleClickEventArgs)
        Public Event CellEllipsisButtonClick(sender As Object, e As iGEllipsisButtonClickEventArgs)
        Public Event ColHdrClick(sender As Object, e As iGColHdrClickEventArgs)
        Public Event CurRowChanged As EventHandler

        Public Sub New()
            _cols = New iGColCollection(Me)
            _rows = New iGRowCollection(Me)
            DefaultRow = New iGDefaultRow(Me)
            Header = New iGHeader(Me)
            RowHeader = New iGRowHeader(Me)
            GridLines = New iGGridLines(Me)
            RowTextCol = New iGRowTextCol(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            RowHeadersVisible = False
            MultiSelect = False
            BackgroundColor = SystemColors.Window
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            MyBase.SelectionMode = DataGridViewSelectionMode.CellSelect
            DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DefaultCellStyle.DataSourceNullValue = Nothing
            ' Mono's grid ignores current cell and selection until its handle exists.
            CreateHandle()
        End Sub

        Public ReadOnly Property Cols As iGColCollection
            Get
                Return _cols
            End Get
        End Property

        Public Shadows ReadOnly Property Rows As iGRowCollection
            Get
                Return _rows
            End Get
        End Property

        Friend ReadOnly Property BaseRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        Public ReadOnly Property Cells(rowIndex As Integer, key As Object) As iGCell
            Get
                Return _rows(rowIndex).Cells(key)
            End Get
        End Property

        ' True: a click selects whole rows; False: single cells.
        Public Property RowMode As Boolean
            Get
                Return _rowMode
            End Get
            Set(value As Boolean)
                _rowMode = value
                MyBase.SelectionMode = If(value, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        Public Shadows Property SelectionMode As iGSelectionMode
            Get
                Return If(MultiSelect, iGSelectionMode.MultiExtended, iGSelectionMode.One)
            End Get
            Set(value As iGSelectionMode)
                MultiSelect = (value = iGSelectionMode.MultiExtended)
            End Set
        End Property

        Public Property RowResizeMode As iGRowResizeMode
            Get
                Return If(AllowUserToResizeRows, iGRowResizeMode.Default, iGRowResizeMode.None)
            End Get
            Set(value As iGRowResizeMode)
                AllowUserToResizeRows = (value <> iGRowResizeMode.None)
            End Set
        End Property

        Public Shadows Property BorderStyle As iGBorderStyle
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, iGBorderStyle.None, iGBorderStyle.FixedSingle)
            End Get
            Set(value As iGBorderStyle)
                MyBase.BorderStyle = If(value = iGBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property SelRowsBackColor As Color
            Get
                Return DefaultCellStyle.SelectionBackColor
            End Get
            Set(value As Color)
                If Not value.IsEmpty Then DefaultCellStyle.SelectionBackColor = value
            End Set
        End Property

        ' The selected rows, in row order.
        Public Shadows ReadOnly Property SelectedRows As List(Of iGRow)
            Get
                Dim list As New List(Of iGRow)
                For Each r As DataGridViewRow In MyBase.Rows
                    If r.Selected Then list.Add(RowOf(Me, r))
                Next
                Return list
            End Get
        End Property

        Public Property CurRow As iGRow
            Get
                If CurrentCell Is Nothing Then Return Nothing
                Return RowOf(Me, MyBase.Rows(CurrentCell.RowIndex))
            End Get
            Set(value As iGRow)
                SetCurCell(If(value Is Nothing, -1, value.Index), -1)
            End Set
        End Property

        Public Sub SetCurRow(rowIndex As Integer)
            SetCurCell(rowIndex, -1)
        End Sub

        ' Makes the cell current (colIndex -1 keeps the current column) and selects it, or its row
        ' in row mode, alone. rowIndex -1 leaves no current cell.
        Public Sub SetCurCell(rowIndex As Integer, colIndex As Integer)
            _quiet += 1
            Try
                If rowIndex < 0 Then
                    CurrentCell = Nothing
                Else
                    Dim c As Integer = colIndex
                    If c < 0 OrElse Not Columns(c).Visible Then
                        c = If(CurrentCell IsNot Nothing, CurrentCell.ColumnIndex, -1)
                        If c < 0 OrElse Not Columns(c).Visible Then
                            c = -1
                            For Each col As DataGridViewColumn In Columns
                                If col.Visible Then c = col.Index : Exit For
                            Next
                            If c < 0 Then Return
                        End If
                    End If
                    CurrentCell = MyBase.Rows(rowIndex).Cells(c)
                    ClearSelection()
                    If _rowMode Then MyBase.Rows(rowIndex).Selected = True Else CurrentCell.Selected = True
                End If
            Finally
                _quiet -= 1
                If _quiet = 0 Then FlushEvents()
            End Try
        End Sub

        Public Sub PerformAction(action As iGActions)
            Select Case action
                Case iGActions.DeselectAll
                    ClearSelection()
                Case iGActions.PrevRow, iGActions.NextRow
                    Dim stepBy As Integer = If(action = iGActions.NextRow, 1, -1)
                    Dim i As Integer = If(CurrentCell Is Nothing, If(stepBy > 0, -1, MyBase.Rows.Count), CurrentCell.RowIndex) + stepBy
                    While i >= 0 AndAlso i < MyBase.Rows.Count AndAlso Not MyBase.Rows(i).Visible
                        i += stepBy
                    End While
                    If i >= 0 AndAlso i < MyBase.Rows.Count Then
                        SetCurCell(i, -1)
                        EnsureRowVisible(MyBase.Rows(i))
                    End If
                Case iGActions.AutoExpandRowsWithTextMore
                    For i As Integer = 0 To MyBase.Rows.Count - 1
                        AutoHeightRow(_rows(i))
                    Next
            End Select
        End Sub

        ' Height of a row that shows one line of text in the grid's font.
        Public Function GetPreferredRowHeight(includeCells As Boolean, includeRowText As Boolean) As Integer
            ' Both arguments are ignored here, and the result is always one line of "Ag" in the
            ' grid's font plus 6 pixels; in iGrid, the arguments choose whether the cell part and
            ' the row text part are counted.
            Return TextRenderer.MeasureText("Ag", Font).Height + 6
        End Function

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            If _updating > 0 Then _updating -= 1
            If _updating = 0 Then Invalidate()
        End Sub

        Public Property Redraw As Boolean
            Get
                Return _updating = 0
            End Get
            Set(value As Boolean)
                If value Then EndUpdate() Else BeginUpdate()
            End Set
        End Property

        ' ---- helpers shared with the row, column and cell objects ----

        Friend Shared Function RowOf(grid As iGrid, r As DataGridViewRow) As iGRow
            Dim row As iGRow = TryCast(r.Tag, iGRow)
            If row Is Nothing Then row = New iGRow(grid, r)
            Return row
        End Function

        Friend Shared Function ColOf(c As DataGridViewColumn) As iGCol
            Dim col As iGCol = TryCast(c.Tag, iGCol)
            If col Is Nothing Then col = New iGCol(c)
            Return col
        End Function

        Friend Function CellOf(c As DataGridViewCell) As iGCell
            Dim cell As iGCell = TryCast(c.Tag, iGCell)
            If cell Is Nothing Then cell = New iGCell(Me, c)
            Return cell
        End Function

        Friend Function FindCol(key As String) As Integer
            For Each c As DataGridViewColumn In Columns
                If String.Equals(c.Name, key, StringComparison.OrdinalIgnoreCase) Then Return c.Index
            Next
            Return -1
        End Function

        ' A column index from a key (any case) or an index.
        Friend Function ColIndex(key As Object) As Integer
            If TypeOf key Is String Then
                Dim i As Integer = FindCol(CStr(key))
                If i < 0 Then Throw New ArgumentException("No column with the key '" & CStr(key) & "'.")
                Return i
            End If
            Return CInt(key)
        End Function

        Friend Sub RepaintCell(c As DataGridViewCell)
            If c IsNot Nothing AndAlso c.RowIndex >= 0 AndAlso c.ColumnIndex >= 0 Then InvalidateCell(c.ColumnIndex, c.RowIndex)
        End Sub

        Friend Sub EnsureRowVisible(r As DataGridViewRow)
            If r.Index < 0 OrElse Not r.Visible OrElse r.Displayed Then Return
            FirstDisplayedScrollingRowIndex = r.Index
        End Sub

        Private Function RowTextHeight(row As iGRow) As Integer
            If Not RowTextCol.Visible OrElse row.RowTextCell.Text = "" Then Return 0
            Return TextRenderer.MeasureText("Ag", Font).Height + 4
        End Function

        Friend Sub AutoHeightRow(row As iGRow)
            Dim h As Integer = RowTemplate.Height
            For Each c As DataGridViewColumn In Columns
                If Not c.Visible Then Continue For
                Dim v As Object = row.R.Cells(c.Index).Value
                If v Is Nothing OrElse IsDBNull(v) OrElse v.ToString() = "" Then Continue For
                Dim sz As Size = TextRenderer.MeasureText(v.ToString(), Font, New Size(Math.Max(1, c.Width - 6), 0), TextFormatFlags.WordBreak)
                h = Math.Max(h, sz.Height + 6)
            Next
            Dim extra As Integer = RowTextHeight(row)
            row.R.DefaultCellStyle.Padding = New Padding(0, 0, 0, extra)
            row.R.Height = h + extra
        End Sub

        ' Runs an action after which the DataGridView may move the current cell on its own (it makes
        ' the first added row current, and rebinding resets it); the current cell and selection are
        ' put back as they were.
        Friend Sub KeepCurrent(action As Action, Optional keepSelection As Boolean = False)
            Dim cur As DataGridViewCell = CurrentCell
            Dim sel As List(Of DataGridViewCell) = If(keepSelection, SelectedCells.Cast(Of DataGridViewCell)().ToList(), Nothing)
            Dim wasPending As Boolean = _selPending
            _quiet += 1
            Try
                action()
                If CurrentCell IsNot cur Then
                    Dim auto As DataGridViewCell = CurrentCell
                    CurrentCell = If(cur IsNot Nothing AndAlso cur.RowIndex >= 0, cur, Nothing)
                    If auto IsNot Nothing AndAlso auto.RowIndex >= 0 Then
                        MyBase.Rows(auto.RowIndex).Selected = False
                        auto.Selected = False
                    End If
                    If sel IsNot Nothing Then
                        For Each c As DataGridViewCell In sel
                            If c.RowIndex >= 0 AndAlso c.ColumnIndex >= 0 Then c.Selected = True
                        Next
                    End If
                    _selPending = wasPending
                End If
            Finally
                _quiet -= 1
            End Try
            If _quiet = 0 Then FlushEvents()
        End Sub

        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            KeepCurrent(Sub() MyBase.OnBindingContextChanged(e), True)
        End Sub

        Private Sub FlushEvents()
            If _selPending Then
                _selPending = False
                MyBase.OnSelectionChanged(EventArgs.Empty)
            End If
            CheckCurRow()
        End Sub

        Private Sub CheckCurRow()
            If IsDisposed Then Return
            Dim r As DataGridViewRow = If(CurrentCell Is Nothing, Nothing, MyBase.Rows(CurrentCell.RowIndex))
            If r IsNot _lastCurRow Then
                _lastCurRow = r
                RaiseEvent CurRowChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ' ---- DataGridView events turned into the grid's own ----

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            If _quiet > 0 Then
                _selPending = True
            Else
                MyBase.OnSelectionChanged(e)
            End If
        End Sub

        ' A click or key moves the current cell before it updates the selection, so CurRowChanged
        ' waits until that input has been handled.
        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _quiet > 0 Then Return
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf CheckCurRow)) Else CheckCurRow()
        End Sub

        ' A mouse click only selects; a double-click, typing or F2 starts an edit.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _inMouse = True
            If CanFocus AndAlso Not ContainsFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _inMouse = False
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim cell As iGCell = CellOf(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex))
            Dim ro As iGBool = cell.ReadOnly
            If ro = iGBool.NotSet Then ro = ColOf(Columns(e.ColumnIndex)).CellStyle.ReadOnly
            If _inMouse AndAlso Not _dblClickEdit Then
                e.Cancel = True
            ElseIf ro = iGBool.True Then
                e.Cancel = True
            Else
                Dim args As New iGRequestEditEventArgs(e.RowIndex, e.ColumnIndex)
                RaiseEvent RequestEdit(Me, args)
                e.Cancel = Not args.DoDefault
            End If
            If Not e.Cancel Then _editOld = cell.Value
            MyBase.OnCellBeginEdit(e)
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            Dim v As Object = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If Convert.ToString(v) <> Convert.ToString(_editOld) Then
                RaiseEvent AfterCommitEdit(Me, New iGAfterCommitEditEventArgs(e.RowIndex, e.ColumnIndex))
            End If
            _editOld = Nothing
        End Sub

        Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                RaiseEvent CellMouseDown(Me, New iGCellMouseDownEventArgs(e.RowIndex, e.ColumnIndex, e.Button))
            End If
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Return
            Dim cell As iGCell = TryCast(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, iGCell)
            If cell Is Nothing OrElse (cell.TypeFlags And iGCellTypeFlags.EllipsisButton) = 0 Then Return
            If e.X >= Columns(e.ColumnIndex).Width - EllipsisWidth Then RaiseEllipsis(e.RowIndex, e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim cell As iGCell = TryCast(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, iGCell)
            If cell IsNot Nothing AndAlso (cell.TypeFlags And iGCellTypeFlags.DoubleClickExecuteEllipsisButtonClick) <> 0 Then
                RaiseEllipsis(e.RowIndex, e.ColumnIndex)
                Return
            End If
            RaiseEvent CellDoubleClick(Me, New iGCellDoubleClickEventArgs(e.RowIndex, e.ColumnIndex))
            If CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso CurrentCell.ColumnIndex = e.ColumnIndex AndAlso Not IsCurrentCellInEditMode Then
                _dblClickEdit = True
                Try
                    BeginEdit(True)
                Finally
                    _dblClickEdit = False
                End Try
            End If
        End Sub

        ' The button's action replaces editing, so an edit the click began is dropped first.
        Private Sub RaiseEllipsis(rowIndex As Integer, colIndex As Integer)
            If IsCurrentCellInEditMode Then
                CancelEdit()
                EndEdit()
            End If
            RaiseEvent CellEllipsisButtonClick(Me, New iGEllipsisButtonClickEventArgs(rowIndex, colIndex))
        End Sub

        ' Header click: raises ColHdrClick, then sorts by the column unless DoDefault was cleared.
        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 Then Return
            Dim args As New iGColHdrClickEventArgs(e.ColumnIndex)
            RaiseEvent ColHdrClick(Me, args)
            If args.DoDefault Then SortByCol(e.ColumnIndex)
        End Sub

        Private Sub SortByCol(colIndex As Integer)
            Dim col As iGCol = ColOf(Columns(colIndex))
            If col.SortType = iGSortType.None Then Return
            If colIndex = _sortCol Then
                _sortDesc = Not _sortDesc
            Else
                _sortDesc = (col.SortOrder = iGSortOrder.Descending)
            End If
            If _sortCol >= 0 AndAlso _sortCol < Columns.Count Then Columns(_sortCol).HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None
            _sortCol = colIndex
            EndEdit()
            Dim cur As DataGridViewCell = CurrentCell
            Sort(New RowComparer(colIndex, _sortDesc))
            If cur IsNot Nothing AndAlso CurrentCell Is Nothing Then
                _quiet += 1
                Try
                    CurrentCell = cur
                Finally
                    _quiet -= 1
                End Try
            End If
            Columns(colIndex).HeaderCell.SortGlyphDirection = If(_sortDesc, System.Windows.Forms.SortOrder.Descending, System.Windows.Forms.SortOrder.Ascending)
        End Sub

        Private Class RowComparer
            Implements IComparer
            Private ReadOnly _col As Integer
            Private ReadOnly _desc As Boolean
            Public Sub New(col As Integer, desc As Boolean)
                _col = col
                _desc = desc
            End Sub
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
                Dim a As Object = CType(x, DataGridViewRow).Cells(_col).Value
                Dim b As Object = CType(y, DataGridViewRow).Cells(_col).Value
                Dim res As Integer
                If IsNumber(a) AndAlso IsNumber(b) Then
                    res = Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
                Else
                    res = String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase)
                End If
                If res = 0 Then res = CType(x, DataGridViewRow).Index.CompareTo(CType(y, DataGridViewRow).Index)
                Return If(_desc, -res, res)
            End Function
            Private Shared Function IsNumber(v As Object) As Boolean
                Return TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal
            End Function
        End Class

        ' ---- painting: images, ellipsis buttons and row text ----

        ' Mono's grid keeps the font its cell styles had when it was created, and draws no text in a
        ' header lower than that text.
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            DefaultCellStyle.Font = Font
            ColumnHeadersDefaultCellStyle.Font = Font
            ColumnHeadersHeight = Math.Max(ColumnHeadersHeight, GetPreferredRowHeight(True, True))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _updating > 0 Then Return
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim cell As iGCell = TryCast(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, iGCell)
            If cell Is Nothing Then Return
            Dim showImage As Boolean = cell.ImageIndex >= 0 AndAlso ImageList IsNot Nothing AndAlso cell.ImageIndex < ImageList.Images.Count
            Dim showButton As Boolean = (cell.TypeFlags And iGCellTypeFlags.EllipsisButton) <> 0 AndAlso
                (ShowControlsInAllCells OrElse (CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso CurrentCell.ColumnIndex = e.ColumnIndex))
            If Not showImage AndAlso Not showButton Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim b As Rectangle = e.CellBounds
            If showImage Then
                Dim img As Image = ImageList.Images(cell.ImageIndex)
                Dim x As Integer = b.X + 2
                If ColOf(Columns(e.ColumnIndex)).CellStyle.ImageAlign = iGContentAlignment.MiddleCenter Then x = b.X + (b.Width - img.Width) \ 2
                e.Graphics.DrawImage(img, x, b.Y + (b.Height - img.Height) \ 2, img.Width, img.Height)
            End If
            If showButton Then
                Dim r As New Rectangle(b.Right - EllipsisWidth - 1, b.Y + 1, EllipsisWidth, b.Height - 3)
                ButtonRenderer.DrawButton(e.Graphics, r, "...", Font, False, PushButtonState.Normal)
            End If
            e.Handled = True
        End Sub

        Protected Overrides Sub OnRowPostPaint(e As DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            Dim row As iGRow = TryCast(MyBase.Rows(e.RowIndex).Tag, iGRow)
            If row Is Nothing Then Return
            Dim h As Integer = RowTextHeight(row)
            If h = 0 Then Return
            Dim left As Integer = e.RowBounds.X + If(RowHeadersVisible, RowHeadersWidth, 0)
            If RowTextStartColNear > 0 AndAlso RowTextStartColNear < Columns.Count Then
                left = Math.Max(left, GetColumnDisplayRectangle(RowTextStartColNear, False).X)
            End If
            Dim r As New Rectangle(left, e.RowBounds.Bottom - h - 1, e.RowBounds.Right - left, h)
            Dim fore As Color = If(MyBase.Rows(e.RowIndex).Selected, DefaultCellStyle.SelectionForeColor, DefaultCellStyle.ForeColor)
            If fore.IsEmpty Then fore = ForeColor
            TextRenderer.DrawText(e.Graphics, row.RowTextCell.Text, Font, r, fore, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

End Namespace
