' Stand-in for ComponentOne C1.Win.C1FlexGrid (C1FlexGrid, RowCollection, Row, ColumnCollection, Column):
' a grid addressed by (row, column) whose row 0 is the fixed caption row, shown by a Windows Forms
' DataGridView inside it (its column headers play the fixed row). Written from the callers in src/.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    ''' <summary>What Clear empties.</summary>
    Public Enum ClearFlags
        ''' <summary>The user data attached to the cells (kept in each cell's Tag); values stay.</summary>
        UserData
    End Enum

    ''' <summary>Typing to find a row. Kept only.</summary>
    Public Enum AutoSearchEnum
        FromCursor
    End Enum

    ''' <summary>What the Tab key does: MoveAcross moves to the next cell.</summary>
    Public Enum KeyActionEnum
        MoveAcross
    End Enum

    ''' <summary>Scrolling behaviour. Kept only.</summary>
    Public Enum ScrollFlags
        AlwaysVisible
    End Enum

    ''' <summary>How rows are selected: ListBox = whole rows, several with Ctrl+click or Shift+click.</summary>
    Public Enum SelectionModeEnum
        ListBox
    End Enum

    ''' <summary>The look the designer asks for. Kept only.</summary>
    Public Enum VisualStyle
        Office2007Blue
    End Enum

    ''' <summary>
    ''' A grid of cells. Rows are numbered from 0 including the fixed rows: with Rows.Fixed = 1, row 0
    ''' holds the column captions and row 1 is the first data row. Only one fixed row can be shown
    ''' (as the header of the DataGridView inside). Double-clicking a cell raises DoubleClick.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_view As New DataGridView
        Private ReadOnly m_rows As RowCollection
        Private ReadOnly m_cols As ColumnCollection
        Private m_fixed As Integer = 1
        Private m_extendLastCol As Boolean
        Private m_selectionMode As SelectionModeEnum = SelectionModeEnum.ListBox
        Private m_keyActionTab As KeyActionEnum = KeyActionEnum.MoveAcross

        Public Sub New()
            With m_view
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = True
                .StandardTab = False
                .ShowCellToolTips = False
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            End With
            AddHandler m_view.CellDoubleClick, AddressOf View_CellDoubleClick
            Controls.Add(m_view)
            m_rows = New RowCollection(Me, Nothing)
            m_cols = New ColumnCollection(Me)
        End Sub

        ''' <summary>The DataGridView that shows the cells.</summary>
        Friend ReadOnly Property View As DataGridView
            Get
                Return m_view
            End Get
        End Property

        ''' <summary>Number of fixed rows at the top (0 or 1), kept here for the row collections.</summary>
        Friend Property FixedRows As Integer
            Get
                Return m_fixed
            End Get
            Set(value As Integer)
                Dim count As Integer = m_view.RowCount + m_fixed
                m_fixed = value
                m_view.ColumnHeadersVisible = (value > 0)
                m_view.RowCount = Math.Max(0, count - value)
            End Set
        End Property

        ''' <summary>
        ''' The value of a cell. In a fixed row it is the column's caption.
        ''' </summary>
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                If row < m_fixed Then Return m_view.Columns(col).HeaderText
                Return m_view.Rows(row - m_fixed).Cells(col).Value
            End Get
            Set(value As Object)
                If row < m_fixed Then
                    m_view.Columns(col).HeaderText = CStr(value)
                Else
                    m_view.Rows(row - m_fixed).Cells(col).Value = value
                End If
            End Set
        End Property

        ''' <summary>All the rows, fixed rows included.</summary>
        Public ReadOnly Property Rows As RowCollection
            Get
                Return m_rows
            End Get
        End Property

        ''' <summary>The columns.</summary>
        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return m_cols
            End Get
        End Property

        ''' <summary>
        ''' The row of the cursor (the row last clicked or moved to), in the grid's numbering; -1 when
        ''' there is none.
        ''' </summary>
        Public ReadOnly Property RowSel As Integer
            Get
                Dim current As Integer = m_view.CurrentCellAddress.Y
                If current < 0 Then Return -1
                Return current + m_fixed
            End Get
        End Property

        ''' <summary>Whether the last visible column stretches to the grid's right edge.</summary>
        Public Property ExtendLastCol As Boolean
            Get
                Return m_extendLastCol
            End Get
            Set(value As Boolean)
                m_extendLastCol = value
                ApplyExtendLastCol()
            End Set
        End Property

        ''' <summary>ListBox: whole rows are selected, several with Ctrl+click.</summary>
        Public Property SelectionMode As SelectionModeEnum
            Get
                Return m_selectionMode
            End Get
            Set(value As SelectionModeEnum)
                m_selectionMode = value
                m_view.MultiSelect = (value = SelectionModeEnum.ListBox)
            End Set
        End Property

        ''' <summary>MoveAcross: Tab moves to the next cell rather than to the next control.</summary>
        Public Property KeyActionTab As KeyActionEnum
            Get
                Return m_keyActionTab
            End Get
            Set(value As KeyActionEnum)
                m_keyActionTab = value
                m_view.StandardTab = (value <> KeyActionEnum.MoveAcross)
            End Set
        End Property

        ''' <summary>Whether a cell too narrow for its text shows the whole text as a tip.</summary>
        Public Property ShowCellLabels As Boolean
            Get
                Return m_view.ShowCellToolTips
            End Get
            Set(value As Boolean)
                m_view.ShowCellToolTips = value
            End Set
        End Property

        ''' <summary>Kept only.</summary>
        Public Property AutoSearch As AutoSearchEnum

        ''' <summary>The designer's saved column layout. Kept only; the columns are set up by code.</summary>
        Public Property ColumnInfo As String

        ''' <summary>Kept only.</summary>
        Public Property ScrollOptions As ScrollFlags

        ''' <summary>Kept only.</summary>
        Public Property VisualStyle As VisualStyle

        ''' <summary>Empties what flags names in every cell.</summary>
        Public Sub Clear(flags As ClearFlags)
            If flags = ClearFlags.UserData Then
                For Each gridRow As DataGridViewRow In m_view.Rows
                    For Each cell As DataGridViewCell In gridRow.Cells
                        cell.Tag = Nothing
                    Next
                Next
            End If
        End Sub

        ''' <summary>Makes each data row as tall as its contents need (text wraps in its column).</summary>
        Public Sub AutoSizeRows()
            m_view.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        End Sub

        ''' <summary>Scrolls so the cell can be seen. The fixed row is always in view.</summary>
        Public Sub ShowCell(row As Integer, col As Integer)
            Dim viewRow As Integer = row - m_fixed
            If viewRow < 0 Then Exit Sub
            If Not m_view.Rows(viewRow).Displayed Then m_view.FirstDisplayedScrollingRowIndex = viewRow
            If Not m_view.Columns(col).Displayed Then m_view.FirstDisplayedScrollingColumnIndex = col
        End Sub

        ''' <summary>Sets the fill mode of the columns after a change of count, visibility or ExtendLastCol.</summary>
        Friend Sub ApplyExtendLastCol()
            Dim last As DataGridViewColumn = Nothing
            For Each column As DataGridViewColumn In m_view.Columns
                If column.Visible Then last = column
            Next
            For Each column As DataGridViewColumn In m_view.Columns
                If m_extendLastCol AndAlso column Is last Then
                    column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Else
                    column.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                End If
            Next
            ' Mono's DataGridView only works out the filling width when it lays out.
            m_view.PerformLayout()
        End Sub

        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 Then OnDoubleClick(EventArgs.Empty)
        End Sub

        ''' <summary>The designer brackets its settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Rows of a grid: either all of them (C1FlexGrid.Rows, fixed rows included) or the selected ones
    ''' in row order (Rows.Selected()). Item(i) is the i-th row of the collection.
    ''' </summary>
    Public Class RowCollection
        Private ReadOnly m_grid As C1FlexGrid
        Private ReadOnly m_selection As List(Of Integer)

        Friend Sub New(grid As C1FlexGrid, selection As List(Of Integer))
            m_grid = grid
            m_selection = selection
        End Sub

        ''' <summary>
        ''' Number of rows. Setting it on the grid's Rows adds empty rows at the end or removes rows from
        ''' the end; a selection's count cannot be set.
        ''' </summary>
        Public Property Count As Integer
            Get
                If m_selection IsNot Nothing Then Return m_selection.Count
                Return m_grid.View.RowCount + m_grid.FixedRows
            End Get
            Set(value As Integer)
                If m_selection IsNot Nothing Then Throw New NotSupportedException("The count of a selection cannot be set.")
                m_grid.View.RowCount = Math.Max(0, value - m_grid.FixedRows)
            End Set
        End Property

        ''' <summary>Number of fixed rows at the top of the grid (0 or 1).</summary>
        Public Property Fixed As Integer
            Get
                Return m_grid.FixedRows
            End Get
            Set(value As Integer)
                m_grid.FixedRows = value
            End Set
        End Property

        ''' <summary>Height of the grid's rows, in pixels.</summary>
        Public Property DefaultSize As Integer
            Get
                Return m_grid.View.RowTemplate.Height
            End Get
            Set(value As Integer)
                m_grid.View.RowTemplate.Height = value
                For Each gridRow As DataGridViewRow In m_grid.View.Rows
                    gridRow.Height = value
                Next
            End Set
        End Property

        ''' <summary>The selected data rows of the grid, top to bottom.</summary>
        Public Function Selected() As RowCollection
            Dim indexes As New List(Of Integer)
            For Each gridRow As DataGridViewRow In m_grid.View.SelectedRows
                indexes.Add(gridRow.Index + m_grid.FixedRows)
            Next
            indexes.Sort()
            Return New RowCollection(m_grid, indexes)
        End Function

        ''' <summary>The index-th row of this collection (for the grid's Rows, grid row index).</summary>
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                If m_selection IsNot Nothing Then Return New Row(m_grid, m_selection(index))
                Return New Row(m_grid, index)
            End Get
        End Property
    End Class

    ''' <summary>One row of a grid.</summary>
    Public Class Row
        Private ReadOnly m_grid As C1FlexGrid
        Private ReadOnly m_index As Integer

        Friend Sub New(grid As C1FlexGrid, index As Integer)
            m_grid = grid
            m_index = index
        End Sub

        ''' <summary>The value of the row's cell in column col.</summary>
        Default Public Property Item(col As Integer) As Object
            Get
                Return m_grid(m_index, col)
            End Get
            Set(value As Object)
                m_grid(m_index, col) = value
            End Set
        End Property
    End Class

    ''' <summary>The columns of a grid.</summary>
    Public Class ColumnCollection
        Private ReadOnly m_grid As C1FlexGrid

        Friend Sub New(grid As C1FlexGrid)
            m_grid = grid
        End Sub

        ''' <summary>Number of columns; setting it adds empty columns at the end or removes from the end.</summary>
        Public Property Count As Integer
            Get
                Return m_grid.View.ColumnCount
            End Get
            Set(value As Integer)
                m_grid.View.ColumnCount = value
                ' A header click does not sort: the rows stay in the order the code put them.
                For Each column As DataGridViewColumn In m_grid.View.Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                m_grid.ApplyExtendLastCol()
            End Set
        End Property

        ''' <summary>The column at index (0-based).</summary>
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return New Column(m_grid, m_grid.View.Columns(index))
            End Get
        End Property
    End Class

    ''' <summary>One column of a grid.</summary>
    Public Class Column
        Private ReadOnly m_grid As C1FlexGrid
        Private ReadOnly m_column As DataGridViewColumn

        Friend Sub New(grid As C1FlexGrid, column As DataGridViewColumn)
            m_grid = grid
            m_column = column
        End Sub

        ''' <summary>The text of the column in the fixed row.</summary>
        Public Property Caption As String
            Get
                Return m_column.HeaderText
            End Get
            Set(value As String)
                m_column.HeaderText = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return m_column.Name
            End Get
            Set(value As String)
                m_column.Name = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_column.Visible
            End Get
            Set(value As Boolean)
                m_column.Visible = value
                m_grid.ApplyExtendLastCol()
            End Set
        End Property

        ''' <summary>The type of the column's values (used to show them).</summary>
        Public Property DataType As Type
            Get
                Return m_column.ValueType
            End Get
            Set(value As Type)
                m_column.ValueType = value
            End Set
        End Property

        ''' <summary>Width in pixels.</summary>
        Public Property Width As Integer
            Get
                Return m_column.Width
            End Get
            Set(value As Integer)
                m_column.Width = value
            End Set
        End Property

        ''' <summary>Whether the user may edit the column's cells.</summary>
        Public Property AllowEditing As Boolean
            Get
                Return Not m_column.ReadOnly
            End Get
            Set(value As Boolean)
                m_column.ReadOnly = Not value
            End Set
        End Property
    End Class

End Namespace
