' Stand-in for 10Tec's iGrid (TenTec.Windows.iGridLib): a control that hands its work on to a
' WinForms DataGridView. The cells hold copies of the values, not a binding. Only the members that
' SqlFrm and its Designer use are here; the look-only settings the Designer makes are kept and have
' no effect. RowHdrMouseDown and RowHdrMouseUp are not raised: SqlFrm's handlers ask Win32's
' GetKeyState, which Mono lacks, and DataGridView's own row header click already does what they do.
Imports System.ComponentModel

Namespace TenTec.Windows.iGridLib

    Public Enum iGBool
        NotSet
        [True]
        [False]
    End Enum

    Public Enum iGActions
        CancelEditing
        ClearSelection
    End Enum

    Public Enum iGRowType
        Normal
        ManualGroupRow
        AutoGroupRow
    End Enum

    Public Enum iGRowHdrGlyph
        None
        Current
        Edit
    End Enum

    Public Enum iGEditResult
        [Default]
        Cancel
        Proceed
    End Enum

    Public Enum iGAutoWidthColMode
        None
        Header
        Cells
        HeaderAndCells
    End Enum

    Public Enum iGSelectionMode
        None
        One
        MultiSimple
        MultiExtended
    End Enum

    Public Class iGCellStyle
        Private m_col As DataGridViewColumn

        ''' <summary>
        ''' The argument is ignored and the style is tied to no column, so a ReadOnly set on it is
        ''' dropped and reads back as NotSet, whereas an iGrid style keeps the values set on it.
        ''' </summary>
        Public Sub New(ByVal bDesignTime As Boolean)
        End Sub

        Friend Sub New(ByVal col As DataGridViewColumn)
            m_col = col
        End Sub

        ''' <summary>
        ''' On a column's style, True makes the column's cells read-only.
        ''' </summary>
        Public Property [ReadOnly]() As iGBool
            Get
                ' False and NotSet both read back as NotSet here, unlike iGrid, where a style
                ' returns whichever value it was given.
                Return If(m_col IsNot Nothing AndAlso m_col.ReadOnly, iGBool.True, iGBool.NotSet)
            End Get
            Set(ByVal value As iGBool)
                If m_col IsNot Nothing Then m_col.ReadOnly = (value = iGBool.True)
            End Set
        End Property
    End Class

    Public Class iGColHdrStyle
        Public Sub New(ByVal bDesignTime As Boolean)
        End Sub
    End Class

    Public Class iGColPattern
        Public Property CellStyle() As iGCellStyle
        Public Property ColHdrStyle() As iGColHdrStyle
        Public Property Width() As Integer = 100
    End Class

    ''' <summary>
    ''' Settings objects of the grid that the Designer fills in.
    ''' </summary>
    Public Class iGSettings
        Public Property Height() As Integer
        Public Property Visible() As Boolean
        Public Property Color() As Color
        Public Property CellStyle() As iGCellStyle
        Public Property ColHdrStyle() As iGColHdrStyle
        Public Property GroupBoxHintText() As String
    End Class

    ''' <summary>
    ''' The grid keeps no sort order of its own, so there is nothing to clear.
    ''' </summary>
    Public Class iGSortObject
        Public Sub Clear()
        End Sub
    End Class

    Public Class iGCol
        Friend ReadOnly Column As DataGridViewColumn

        Friend Sub New(ByVal col As DataGridViewColumn)
            Column = col
        End Sub

        Public ReadOnly Property Key() As String
            Get
                Return Column.Name
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return Column.Index
            End Get
        End Property

        Public ReadOnly Property Visible() As Boolean
            Get
                Return Column.Visible
            End Get
        End Property

        Public ReadOnly Property CellStyle() As iGCellStyle
            Get
                Return New iGCellStyle(Column)
            End Get
        End Property

        ''' <summary>
        ''' The value a new row's cell starts with.
        ''' </summary>
        Public ReadOnly Property DefaultCellValue() As Object
            Get
                Return Column.DefaultCellStyle.NullValue
            End Get
        End Property

        Public Sub AutoWidth(ByVal bVisibleRowsOnly As Boolean)
            Column.DataGridView.AutoResizeColumn(Column.Index, If(bVisibleRowsOnly, DataGridViewAutoSizeColumnMode.DisplayedCells, DataGridViewAutoSizeColumnMode.AllCells))
        End Sub
    End Class

    Public Class iGCell
        Friend ReadOnly Cell As DataGridViewCell

        Friend Sub New(ByVal cell As DataGridViewCell)
            Me.Cell = cell
        End Sub

        Public Property Value() As Object
            Get
                Return Cell.Value
            End Get
            Set(ByVal value As Object)
                Cell.Value = value
            End Set
        End Property

        Public ReadOnly Property RowIndex() As Integer
            Get
                Return Cell.RowIndex
            End Get
        End Property

        Public ReadOnly Property ColIndex() As Integer
            Get
                Return Cell.ColumnIndex
            End Get
        End Property

        Public ReadOnly Property Col() As iGCol
            Get
                Return New iGCol(Cell.OwningColumn)
            End Get
        End Property
    End Class

    Public Class iGRow
        Friend ReadOnly Row As DataGridViewRow

        Friend Sub New(ByVal row As DataGridViewRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return Row.Index
            End Get
        End Property

        Public Property Tag() As Object
            Get
                Return Row.Tag
            End Get
            Set(ByVal value As Object)
                Row.Tag = value
            End Set
        End Property

        ''' <summary>
        ''' The row's own read-only mark, kept on its header cell: a read-only grid does not set it.
        ''' </summary>
        Public Property [ReadOnly]() As iGBool
            Get
                Return If(Row.HeaderCell.Tag Is Nothing, iGBool.NotSet, DirectCast(Row.HeaderCell.Tag, iGBool))
            End Get
            Set(ByVal value As iGBool)
                Row.HeaderCell.Tag = value
                Row.ReadOnly = (value = iGBool.True)
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return Row.Selected
            End Get
            Set(ByVal value As Boolean)
                Row.Selected = value
            End Set
        End Property

        ''' <summary>
        ''' The grid has no group rows: every row is a normal row on level 0.
        ''' </summary>
        Public ReadOnly Property Type() As iGRowType
            Get
                Return iGRowType.Normal
            End Get
        End Property

        Public ReadOnly Property Level() As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property Cells() As iGCellCollection
            Get
                Return New iGCellCollection(Row)
            End Get
        End Property

        Public Sub EnsureVisible()
            ' This scrolls the row to the top even when it is already in view, whereas iGrid's
            ' EnsureVisible scrolls only when the row is out of view.
            Row.DataGridView.FirstDisplayedScrollingRowIndex = Row.Index
        End Sub
    End Class

    Public Class iGCellCollection
        Implements IEnumerable

        Private ReadOnly m_row As DataGridViewRow

        Friend Sub New(ByVal row As DataGridViewRow)
            m_row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As iGCell
            Get
                Return New iGCell(m_row.Cells(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal colKey As String) As iGCell
            Get
                Return New iGCell(m_row.Cells(colKey))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_row.Cells.Cast(Of DataGridViewCell)().Select(Function(c) New iGCell(c)).GetEnumerator()
        End Function
    End Class

    Public Class iGRowCollection
        Implements IEnumerable

        Private ReadOnly m_dgv As DataGridView

        Friend Sub New(ByVal dgv As DataGridView)
            m_dgv = dgv
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_dgv.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As iGRow
            Get
                Return New iGRow(m_dgv.Rows(index))
            End Get
        End Property

        Public Function Insert(ByVal index As Integer) As iGRow
            m_dgv.Rows.Insert(index, 1)
            Return Item(index)
        End Function

        Public Sub RemoveAt(ByVal index As Integer)
            m_dgv.Rows.RemoveAt(index)
        End Sub

        Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
            For i As Integer = 1 To count
                m_dgv.Rows.RemoveAt(index)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) New iGRow(r)).GetEnumerator()
        End Function
    End Class

    Public Class iGColCollection
        Implements IEnumerable

        Private ReadOnly m_dgv As DataGridView

        Friend Sub New(ByVal dgv As DataGridView)
            m_dgv = dgv
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return m_dgv.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As iGCol
            Get
                Return New iGCol(m_dgv.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As iGCol
            Get
                Return New iGCol(m_dgv.Columns(key))
            End Get
        End Property

        ''' <summary>
        ''' The column shown at the given place from the left.
        ''' </summary>
        Public Function FromOrder(ByVal order As Integer) As iGCol
            Return New iGCol(m_dgv.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DisplayIndex = order))
        End Function

        Public Sub AddRange(ByVal patterns() As iGColPattern)
            For Each pattern As iGColPattern In patterns
                ' Only Width is taken from a pattern: its CellStyle and ColHdrStyle are dropped
                ' and the column gets no key, whereas iGrid applies a pattern's styles to the
                ' column it makes.
                m_dgv.Columns.Add(New DataGridViewTextBoxColumn With {.Width = pattern.Width})
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_dgv.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) New iGCol(c)).GetEnumerator()
        End Function
    End Class

#Region "Event arguments"

    Public Class iGCellEventArgs
        Inherits EventArgs

        Public Property RowIndex() As Integer
        Public Property ColIndex() As Integer
    End Class

    Public Class iGCellMouseDownEventArgs
        Inherits iGCellEventArgs

        Public Property Button() As MouseButtons
        Public Property DoDefault() As Boolean = True
    End Class

    Public Class iGCellMouseUpEventArgs
        Inherits iGCellEventArgs

        Public Property Button() As MouseButtons
    End Class

    Public Class iGCellMouseEnterLeaveEventArgs
        Inherits iGCellEventArgs
    End Class

    Public Class iGCellDynamicFormattingEventArgs
        Inherits iGCellEventArgs

        Public Property BackColor() As Color
    End Class

    Public Class iGRowHdrMouseDownEventArgs
        Inherits iGCellEventArgs

        Public Property DoDefault() As Boolean = True
    End Class

    Public Class iGRowHdrMouseUpEventArgs
        Inherits iGCellEventArgs

        Public Property DoDefault() As Boolean = True
    End Class

    Public Class iGCustomDrawRowHdrForegroundEventArgs
        Inherits iGCellEventArgs

        Public Property Graphics() As Graphics
        Public Property GlyphAreaBounds() As Rectangle
        Public Property DoDefault() As Boolean = True
    End Class

    ''' <summary>
    ''' NewText is what was typed, NewValue its value for the column's type; Exception is set when
    ''' the text does not convert. Cancel as the Result keeps the old value.
    ''' </summary>
    Public Class iGBeforeCommitEditEventArgs
        Inherits iGCellEventArgs

        Public Property NewText() As String
        Public Property NewValue() As Object
        Public Property Exception() As Exception
        Public Property Result() As iGEditResult
    End Class

    Public Delegate Sub iGCellMouseDownEventHandler(ByVal sender As Object, ByVal e As iGCellMouseDownEventArgs)
    Public Delegate Sub iGCellMouseUpEventHandler(ByVal sender As Object, ByVal e As iGCellMouseUpEventArgs)
    Public Delegate Sub iGCellMouseEnterLeaveEventHandler(ByVal sender As Object, ByVal e As iGCellMouseEnterLeaveEventArgs)
    Public Delegate Sub iGCellDynamicFormattingEventHandler(ByVal sender As Object, ByVal e As iGCellDynamicFormattingEventArgs)
    Public Delegate Sub iGRowHdrMouseDownEventHandler(ByVal sender As Object, ByVal e As iGRowHdrMouseDownEventArgs)
    Public Delegate Sub iGRowHdrMouseUpEventHandler(ByVal sender As Object, ByVal e As iGRowHdrMouseUpEventArgs)
    Public Delegate Sub iGCustomDrawRowHdrForegroundEventHandler(ByVal sender As Object, ByVal e As iGCustomDrawRowHdrForegroundEventArgs)
    Public Delegate Sub iGBeforeCommitEditEventHandler(ByVal sender As Object, ByVal e As iGBeforeCommitEditEventArgs)

#End Region

    Public Class iGrid
        Inherits Control
        Implements ISupportInitialize

        Private WithEvents m_dgv As New GridView With {
            .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect, .EditMode = DataGridViewEditMode.EditProgrammatically}
        Private m_nCurRow As Integer = -1

        Public Event CellMouseDown As iGCellMouseDownEventHandler
        Public Event CellMouseUp As iGCellMouseUpEventHandler
        Public Event CellMouseEnter As iGCellMouseEnterLeaveEventHandler
        Public Event CellMouseLeave As iGCellMouseEnterLeaveEventHandler
        Public Event CellDynamicFormatting As iGCellDynamicFormattingEventHandler
        Public Event RowHdrMouseDown As iGRowHdrMouseDownEventHandler
        Public Event RowHdrMouseUp As iGRowHdrMouseUpEventHandler
        Public Event CustomDrawRowHdrForeground As iGCustomDrawRowHdrForegroundEventHandler
        Public Event BeforeCommitEdit As iGBeforeCommitEditEventHandler
        Public Event CurCellChanged As EventHandler
        Public Event CurRowChanged As EventHandler

        Public Sub New()
            Controls.Add(m_dgv)
            Cols = New iGColCollection(m_dgv)
            Rows = New iGRowCollection(m_dgv)
            DefaultRow.Height = m_dgv.RowTemplate.Height
        End Sub

        Public ReadOnly Property Cols() As iGColCollection
        Public ReadOnly Property Rows() As iGRowCollection
        Public ReadOnly Property SortObject() As New iGSortObject
        Public ReadOnly Property DefaultRow() As New iGSettings
        Public ReadOnly Property DefaultAutoGroupRow() As New iGSettings
        Public ReadOnly Property DefaultCol() As New iGSettings
        Public ReadOnly Property GroupBox() As New iGSettings
        Public ReadOnly Property Header() As New iGSettings
        Public ReadOnly Property RowHeader() As New iGSettings
        Public ReadOnly Property RowTextCol() As New iGSettings
        Public ReadOnly Property TreeLines() As New iGSettings
        Public ReadOnly Property UIStrings() As New iGSettings
        Public Property AutoWidthColMode() As iGAutoWidthColMode
        Public Property FocusRectColor1() As Color
        Public Property FocusRectColor2() As Color
        Public Property ScrollGroupRows() As Boolean
        Public Property SelCellsBackColor() As Color
        Public Property SelCellsBackColorNoFocus() As Color
        Public Property SelCellsForeColor() As Color
        Public Property SelCellsForeColorNoFocus() As Color
        Public Property SelRowsBackColor() As Color
        Public Property SelRowsBackColorNoFocus() As Color
        Public Property SelRowsForeColor() As Color
        Public Property SelRowsForeColorNoFocus() As Color
        ''' <summary>
        ''' Stored only: the inner DataGridView keeps RowHeaderSelect with several rows or cells
        ''' selectable, whatever mode is set here, unlike iGrid, where this chooses between no,
        ''' single and multiple selection.
        ''' </summary>
        Public Property SelectionMode() As iGSelectionMode
        Public Property SilentValidation() As Boolean
        Public Property TreeCol() As iGCol
        ''' <summary>
        ''' False: the grid selects cells; a row header click selects the whole row.
        ''' </summary>
        Public Property RowMode() As Boolean

        Public Property [ReadOnly]() As Boolean
            Get
                Return m_dgv.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_dgv.ReadOnly = value
            End Set
        End Property

        Public Overrides Property ContextMenuStrip() As ContextMenuStrip
            Get
                Return m_dgv.ContextMenuStrip
            End Get
            Set(ByVal value As ContextMenuStrip)
                m_dgv.ContextMenuStrip = value
            End Set
        End Property

        ''' <summary>
        ''' Shows a table: one column per DataColumn, keyed by its name, and a copy of each row's
        ''' values.
        ''' </summary>
        Public Sub FillWithData(ByVal dt As DataTable)
            m_dgv.Rows.Clear()
            m_dgv.Columns.Clear()
            For Each dc As DataColumn In dt.Columns
                ' Columns are made not sortable, so a header click never sorts, unlike iGrid,
                ' whose column headers sort on click.
                Dim col As New DataGridViewTextBoxColumn With {.Name = dc.ColumnName, .HeaderText = dc.ColumnName, .ValueType = dc.DataType, .SortMode = DataGridViewColumnSortMode.NotSortable}
                m_dgv.Columns.Add(col)
            Next
            For Each dr As DataRow In dt.Rows
                m_dgv.Rows.Add(dr.ItemArray)
            Next
        End Sub

        Public Function GetPreferredRowHeight(ByVal bWithText As Boolean, ByVal bWithImages As Boolean) As Integer
            ' Both arguments are ignored and the height follows only the font, unlike iGrid, which
            ' measures cell text and images as the arguments ask.
            Return Font.Height + 6
        End Function

        Public ReadOnly Property CurRow() As iGRow
            Get
                Return If(m_dgv.CurrentRow Is Nothing, Nothing, New iGRow(m_dgv.CurrentRow))
            End Get
        End Property

        Public ReadOnly Property CurCell() As iGCell
            Get
                Return If(m_dgv.CurrentCell Is Nothing, Nothing, New iGCell(m_dgv.CurrentCell))
            End Get
        End Property

        ''' <summary>
        ''' A negative row or column leaves no current cell.
        ''' </summary>
        Public Sub SetCurCell(ByVal rowIndex As Integer, ByVal colIndex As Integer)
            m_dgv.CurrentCell = If(rowIndex < 0 OrElse colIndex < 0, Nothing, m_dgv(colIndex, rowIndex))
        End Sub

        Public Sub RequestEditCurCell(ByVal ch As Char)
            ' The character is ignored and editing starts with the cell's whole text selected,
            ' whereas iGrid hands the character to the editor as the first key typed.
            m_dgv.BeginEdit(True)
        End Sub

        Public Sub PerformAction(ByVal action As iGActions)
            Select Case action
                Case iGActions.CancelEditing
                    m_dgv.CancelEdit()
                    m_dgv.EndEdit()
                Case iGActions.ClearSelection
                    m_dgv.ClearSelection()
            End Select
        End Sub

        ''' <summary>
        ''' The selected rows, top to bottom.
        ''' </summary>
        Public ReadOnly Property SelectedRows() As List(Of iGRow)
            Get
                Return m_dgv.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index).Select(Function(r) New iGRow(r)).ToList()
            End Get
        End Property

        ''' <summary>
        ''' The selected cells, row by row and left to right.
        ''' </summary>
        Public ReadOnly Property SelectedCells() As List(Of iGCell)
            Get
                Return m_dgv.SelectedCells.Cast(Of DataGridViewCell)().OrderBy(Function(c) c.RowIndex).ThenBy(Function(c) c.OwningColumn.DisplayIndex).Select(Function(c) New iGCell(c)).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Current is an arrow, Edit a pencil-like bar.
        ''' </summary>
        Public Sub DrawRowHdrGlyph(ByVal g As Graphics, ByVal glyph As iGRowHdrGlyph, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            Dim cy As Integer = y + height \ 2
            If glyph = iGRowHdrGlyph.Current Then
                g.FillPolygon(Brushes.Black, New Point() {New Point(x + 2, cy - 4), New Point(x + 6, cy), New Point(x + 2, cy + 4)})
            ElseIf glyph = iGRowHdrGlyph.Edit Then
                g.FillRectangle(Brushes.Black, x + 2, cy - 1, Math.Max(width - 4, 1), 3)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "DataGridView events raised as the grid's own"

        ''' <summary>
        ''' The DataGridView of the grid: a mouse down on a cell is raised as the grid's CellMouseDown
        ''' before the DataGridView acts on it, and a handler's DoDefault = False leaves the current
        ''' cell and the selection as they are.
        ''' </summary>
        Private Class GridView
            Inherits DataGridView

            Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
                Dim hit As HitTestInfo = HitTest(e.X, e.Y)
                If hit.Type = DataGridViewHitTestType.Cell Then
                    Dim args As New iGCellMouseDownEventArgs With {.RowIndex = hit.RowIndex, .ColIndex = hit.ColumnIndex, .Button = e.Button}
                    DirectCast(Parent, iGrid).RaiseCellMouseDown(args)
                    If Not args.DoDefault Then Return
                End If
                MyBase.OnMouseDown(e)
            End Sub
        End Class

        Private Sub RaiseCellMouseDown(ByVal e As iGCellMouseDownEventArgs)
            RaiseEvent CellMouseDown(Me, e)
        End Sub

        Private Sub OnDgvCellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles m_dgv.CellMouseUp
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                RaiseEvent CellMouseUp(Me, New iGCellMouseUpEventArgs With {.RowIndex = e.RowIndex, .ColIndex = e.ColumnIndex, .Button = e.Button})
            End If
        End Sub

        Private Sub OnDgvCellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles m_dgv.CellMouseEnter
            ' DataGridView raises this for header cells too, with -1 as the row or column index,
            ' and it is passed on as is, whereas iGrid's cell events concern grid cells only.
            RaiseEvent CellMouseEnter(Me, New iGCellMouseEnterLeaveEventArgs With {.RowIndex = e.RowIndex, .ColIndex = e.ColumnIndex})
        End Sub

        Private Sub OnDgvCellMouseLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles m_dgv.CellMouseLeave
            RaiseEvent CellMouseLeave(Me, New iGCellMouseEnterLeaveEventArgs With {.RowIndex = e.RowIndex, .ColIndex = e.ColumnIndex})
        End Sub

        Private Sub OnDgvCellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles m_dgv.CellFormatting
            If e.RowIndex < 0 Then Return
            Dim args As New iGCellDynamicFormattingEventArgs With {.RowIndex = e.RowIndex, .ColIndex = e.ColumnIndex, .BackColor = e.CellStyle.BackColor}
            RaiseEvent CellDynamicFormatting(Me, args)
            e.CellStyle.BackColor = args.BackColor
        End Sub

        Private Sub OnDgvRowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles m_dgv.RowPostPaint
            Dim bounds As New Rectangle(e.RowBounds.X, e.RowBounds.Y, m_dgv.RowHeadersWidth, e.RowBounds.Height)
            ' Raised after DataGridView has drawn the whole row, so a handler's DoDefault = False
            ' does not stop the default header drawing, unlike iGrid; ColIndex is left at 0.
            RaiseEvent CustomDrawRowHdrForeground(Me, New iGCustomDrawRowHdrForegroundEventArgs With {.RowIndex = e.RowIndex, .Graphics = e.Graphics, .GlyphAreaBounds = bounds})
        End Sub

        Private Sub OnDgvKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_dgv.KeyDown
            OnKeyDown(e)
        End Sub

        Private Sub OnDgvCurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_dgv.CurrentCellChanged
            RaiseEvent CurCellChanged(Me, EventArgs.Empty)
            Dim nRow As Integer = If(m_dgv.CurrentCell Is Nothing, -1, m_dgv.CurrentCell.RowIndex)
            If nRow <> m_nCurRow Then
                m_nCurRow = nRow
                RaiseEvent CurRowChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' The typed text is converted to the column's type before the handlers see it.
        ''' </summary>
        Private Sub OnDgvCellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles m_dgv.CellValidating
            If Not m_dgv.IsCurrentCellInEditMode Then Return
            Dim args As New iGBeforeCommitEditEventArgs With {.RowIndex = e.RowIndex, .ColIndex = e.ColumnIndex, .NewText = CStr(e.FormattedValue)}
            Try
                Dim t As Type = m_dgv.Columns(e.ColumnIndex).ValueType
                args.NewValue = If(t Is Nothing OrElse t Is GetType(String), args.NewText, TypeDescriptor.GetConverter(t).ConvertFromString(args.NewText))
            Catch ex As Exception
                args.Exception = ex
            End Try
            ' A handler's change to NewValue is not written back and the cell takes the typed
            ' text, whereas iGrid stores the NewValue the handler leaves.
            RaiseEvent BeforeCommitEdit(Me, args)
            If args.Result = iGEditResult.Cancel Then
                m_dgv.CancelEdit()
            End If
        End Sub

#End Region

    End Class

End Namespace
