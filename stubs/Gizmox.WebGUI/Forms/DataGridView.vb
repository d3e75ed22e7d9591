' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): the data grid.
Imports System.Drawing

Namespace Forms

    Public Class DataGridViewCellStyle
        Public Property Alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property SelectionBackColor As Color = Color.Empty
        Public Property SelectionForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property FormatProvider As IFormatProvider
        Public Property NullValue As Object = ""
        Public Property Padding As Padding
        Public Property WrapMode As DataGridViewTriState = DataGridViewTriState.NotSet
    End Class

    Public Class DataGridViewColumnHeaderCell
    End Class

    Public Class DataGridViewColumn

        Public Property Name As String = ""
        Public Property HeaderText As String = ""
        Public Property AutoSizeMode As DataGridViewAutoSizeColumnMode = DataGridViewAutoSizeColumnMode.NotSet
        Public Property DefaultHeaderCellType As Type = GetType(DataGridViewColumnHeaderCell)
        Public Property Frozen As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property Resizable As DataGridViewTriState = DataGridViewTriState.NotSet
        ''' <summary>
        ''' Every column type here starts as Automatic. In Windows Forms only the text box column
        ''' does, while check box, image and combo box columns start as NotSortable.
        ''' </summary>
        Public Property SortMode As DataGridViewColumnSortMode = DataGridViewColumnSortMode.Automatic
        Public Property MinimumWidth As Integer = 5
        Public Property ToolTipText As String = ""
        Public Property Width As Integer = 100
        Public Property Visible As Boolean = True
        Public Property ValueType As Type

        ' Its position in the grid's Columns (-1 when not in a grid).
        Public ReadOnly Property Index As Integer = -1
        Public ReadOnly Property DataGridView As DataGridView

        Public Property DefaultCellStyle As New DataGridViewCellStyle()

        Friend Sub Attach(ByVal grid As DataGridView, ByVal index As Integer)
            _DataGridView = grid
            _Index = index
        End Sub

        Public Overrides Function ToString() As String
            Return Me.GetType().Name & ": " & Name
        End Function
    End Class

    Public Class DataGridViewTextBoxColumn
        Inherits DataGridViewColumn
    End Class

    ' Its cells hold Boolean (or Nothing).
    Public Class DataGridViewCheckBoxColumn
        Inherits DataGridViewColumn
    End Class

    ' Its cells hold a resource handle (or any value standing for the image).
    Public Class DataGridViewImageColumn
        Inherits DataGridViewColumn
    End Class

    Public Class DataGridViewComboBoxColumn
        Inherits DataGridViewColumn

        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
    End Class

    Public Class DataGridViewColumnCollection
        Inherits ItemList(Of DataGridViewColumn)

        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal columnName As String) As DataGridViewColumn
            Get
                Return _items.FirstOrDefault(Function(c) String.Equals(c.Name, columnName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>
        ''' Takes any column, even one already in another grid, which then points at this one.
        ''' Windows Forms throws InvalidOperationException for a column that already belongs to a
        ''' grid.
        ''' </summary>
        Public Function Add(ByVal column As DataGridViewColumn) As Integer
            _items.Add(column)
            column.Attach(_grid, _items.Count - 1)
            Return _items.Count - 1
        End Function

        Public Sub AddRange(ByVal columns As DataGridViewColumn())
            For Each c As DataGridViewColumn In columns
                Add(c)
            Next
        End Sub

        Public Sub Clear()
            For Each c As DataGridViewColumn In _items
                c.Attach(Nothing, -1)
            Next
            _items.Clear()
        End Sub

        Public Function IndexOf(ByVal column As DataGridViewColumn) As Integer
            Return _items.IndexOf(column)
        End Function
    End Class

    ' Values are kept as given (no conversion).
    Public Class DataGridViewCell

        Friend Sub New(ByVal row As DataGridViewRow, ByVal columnIndex As Integer)
            OwningRow = row
            Me.ColumnIndex = columnIndex
        End Sub

        Public Property Value As Object
        Public ReadOnly Property OwningRow As DataGridViewRow
        Public ReadOnly Property ColumnIndex As Integer

        Public ReadOnly Property RowIndex As Integer
            Get
                Return OwningRow.Index
            End Get
        End Property

        Public Property Style As New DataGridViewCellStyle()

        Public Overrides Function ToString() As String
            Return "DataGridViewCell { ColumnIndex=" & ColumnIndex & ", RowIndex=" & RowIndex & " }"
        End Function
    End Class

    Public Class DataGridViewRow
        Private ReadOnly _cells As New List(Of DataGridViewCell)
        Private ReadOnly _cellCollection As DataGridViewCellCollection

        Public Sub New()
            _cellCollection = New DataGridViewCellCollection(Me)
        End Sub

        Public Property Tag As Object
        Public Property Height As Integer = 22
        Public Property Selected As Boolean
        Public ReadOnly Property DataGridView As DataGridView

        Public ReadOnly Property Cells As DataGridViewCellCollection
            Get
                Return _cellCollection
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                If DataGridView Is Nothing Then Return -1
                Return DataGridView.Rows.IndexOf(Me)
            End Get
        End Property

        Public Property DefaultCellStyle As New DataGridViewCellStyle()

        Friend Sub Attach(ByVal grid As DataGridView)
            _DataGridView = grid
        End Sub

        ' One cell per column of the grid, in column order.
        Friend Function CellList() As List(Of DataGridViewCell)
            If DataGridView IsNot Nothing Then
                Dim n As Integer = DataGridView.Columns.Count
                While _cells.Count < n
                    _cells.Add(New DataGridViewCell(Me, _cells.Count))
                End While
                If _cells.Count > n Then _cells.RemoveRange(n, _cells.Count - n)
            End If
            Return _cells
        End Function
    End Class

    Public Class DataGridViewCellCollection
        Implements IEnumerable(Of DataGridViewCell)

        Private ReadOnly _row As DataGridViewRow

        Friend Sub New(ByVal row As DataGridViewRow)
            _row = row
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _row.CellList().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataGridViewCell
            Get
                Return _row.CellList()(index)
            End Get
        End Property

        ' By column Name.
        Default Public ReadOnly Property Item(ByVal columnName As String) As DataGridViewCell
            Get
                Dim g As DataGridView = _row.DataGridView
                Dim col As DataGridViewColumn = If(g Is Nothing, Nothing, g.Columns(columnName))
                If col Is Nothing Then Throw New ArgumentException("Column named " & columnName & " cannot be found.", "columnName")
                Return _row.CellList()(col.Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of DataGridViewCell) Implements IEnumerable(Of DataGridViewCell).GetEnumerator
            Return _row.CellList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class DataGridViewRowCollection
        Inherits ItemList(Of DataGridViewRow)

        Private ReadOnly _grid As DataGridView

        Friend Sub New(ByVal grid As DataGridView)
            _grid = grid
        End Sub

        ' A new row with every cell Nothing; returns its index.
        Public Function Add() As Integer
            Return AddRow(New DataGridViewRow())
        End Function

        ' A new row whose cells take the values in column order (missing trailing cells stay Nothing).
        Public Function Add(ByVal ParamArray values As Object()) As Integer
            Dim row As New DataGridViewRow()
            Dim index As Integer = AddRow(row)
            If values IsNot Nothing Then
                Dim cells = row.CellList()
                For i As Integer = 0 To Math.Min(values.Length, cells.Count) - 1
                    cells(i).Value = values(i)
                Next
            End If
            Return index
        End Function

        ''' <summary>
        ''' A row already in a grid is not rejected here, unlike Windows Forms, which throws
        ''' InvalidOperationException.
        ''' </summary>
        Public Sub Insert(ByVal index As Integer, ByVal row As DataGridViewRow)
            _items.Insert(index, row)
            row.Attach(_grid)
        End Sub

        Public Sub Remove(ByVal row As DataGridViewRow)
            ' A Nothing row is ignored here, while Windows Forms throws ArgumentNullException.
            If row Is Nothing Then Return
            RemoveAt(_items.IndexOf(row))
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            Dim row As DataGridViewRow = _items(index)
            If _grid.CurrentCell IsNot Nothing AndAlso _grid.CurrentCell.OwningRow Is row Then _grid.CurrentCell = Nothing
            _items.RemoveAt(index)
            row.Attach(Nothing)
        End Sub

        Public Sub Clear()
            _grid.CurrentCell = Nothing
            For Each r As DataGridViewRow In _items
                r.Attach(Nothing)
            Next
            _items.Clear()
        End Sub

        Public Function IndexOf(ByVal row As DataGridViewRow) As Integer
            Return _items.IndexOf(row)
        End Function

        Private Function AddRow(ByVal row As DataGridViewRow) As Integer
            row.Height = _grid.RowTemplate.Height
            _items.Add(row)
            row.Attach(_grid)
            Return _items.Count - 1
        End Function
    End Class

    Public Class DataGridViewSelectedRowCollection
        Inherits ItemList(Of DataGridViewRow)

        Public Sub New(ByVal rows As IEnumerable(Of DataGridViewRow))
            _items.AddRange(rows)
        End Sub
    End Class

    Public Class DataGridViewSelectedCellCollection
        Inherits ItemList(Of DataGridViewCell)

        Public Sub New(ByVal cells As IEnumerable(Of DataGridViewCell))
            _items.AddRange(cells)
        End Sub
    End Class

    ' RowIndex is -1 for a column header.
    Public Class DataGridViewCellEventArgs
        Inherits EventArgs

        Public Sub New(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub

        Public ReadOnly Property ColumnIndex As Integer
        Public ReadOnly Property RowIndex As Integer
    End Class

    Public Delegate Sub DataGridViewCellEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    Public Class DataGridViewSortCompareEventArgs
        Inherits System.ComponentModel.HandledEventArgs

        Public Sub New(ByVal cellValue1 As Object, ByVal cellValue2 As Object)
            Me.CellValue1 = cellValue1
            Me.CellValue2 = cellValue2
        End Sub

        Public ReadOnly Property CellValue1 As Object
        Public ReadOnly Property CellValue2 As Object
        Public Property SortResult As Integer
    End Class

    Public Class DataGridView
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private _currentCell As DataGridViewCell

        Public Sub New()
            Columns = New DataGridViewColumnCollection(Me)
            Rows = New DataGridViewRowCollection(Me)
        End Sub

        Public ReadOnly Property Columns As DataGridViewColumnCollection
        Public ReadOnly Property Rows As DataGridViewRowCollection
        Public ReadOnly Property RowTemplate As New DataGridViewRow()

        Public Property CurrentPage As Integer = 1
        Public Property ItemsPerPage As Integer = 20
        Public Property UseInternalPaging As Boolean
        Public Property AllowUserToAddRows As Boolean
        Public Property AllowUserToDeleteRows As Boolean
        Public Property AllowUserToResizeColumns As Boolean = True
        Public Property AllowUserToResizeRows As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property DisableNavigation As Boolean
        Public Property RowHeadersVisible As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property ColumnHeadersHeight As Integer = 23
        Public Property ColumnHeadersHeightSizeMode As DataGridViewColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Public Property RowHeadersWidth As Integer = 41
        Public Property RowHeadersWidthSizeMode As DataGridViewRowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Public Property AutoSizeColumnsMode As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Public Property BackgroundColor As Color = Color.Empty
        Public Property GridColor As Color = Color.Empty
        Public Property CellBorderStyle As DataGridViewCellBorderStyle = DataGridViewCellBorderStyle.Single
        Public Property ScrollBars As ScrollBars = ScrollBars.Both
        Public Property SelectionMode As DataGridViewSelectionMode = DataGridViewSelectionMode.CellSelect

        Public Event CellClick As DataGridViewCellEventHandler
        Public Event CellDoubleClick As DataGridViewCellEventHandler
        Public Event CellEndEdit As DataGridViewCellEventHandler

        Default Public ReadOnly Property Item(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As DataGridViewCell
            Get
                Return Rows(rowIndex).Cells(columnIndex)
            End Get
        End Property

        ' Nothing, or a cell of a row of this grid.
        Public Property CurrentCell As DataGridViewCell
            Get
                If _currentCell IsNot Nothing AndAlso _currentCell.OwningRow.DataGridView IsNot Me Then _currentCell = Nothing
                Return _currentCell
            End Get
            Set(ByVal value As DataGridViewCell)
                If value IsNot Nothing AndAlso value.OwningRow.DataGridView IsNot Me Then
                    Throw New ArgumentException("The cell does not belong to this grid.")
                End If
                _currentCell = value
            End Set
        End Property

        Public ReadOnly Property CurrentRow As DataGridViewRow
            Get
                Dim c As DataGridViewCell = CurrentCell
                Return If(c Is Nothing, Nothing, c.OwningRow)
            End Get
        End Property

        Public ReadOnly Property SelectedRows As DataGridViewSelectedRowCollection
            Get
                Return New DataGridViewSelectedRowCollection(Rows.Where(Function(r) r.Selected))
            End Get
        End Property

        Public Property AlternatingRowsDefaultCellStyle As New DataGridViewCellStyle()
        Public Property ColumnHeadersDefaultCellStyle As New DataGridViewCellStyle()
        Public Property RowsDefaultCellStyle As New DataGridViewCellStyle()
        Public Property RowHeadersDefaultCellStyle As New DataGridViewCellStyle()
        Public Property DefaultCellStyle As New DataGridViewCellStyle()

        ''' <summary>
        ''' Always gives True and commits nothing, since this stub has no edit mode. In Windows
        ''' Forms it commits the edit in progress and can return False when that fails.
        ''' </summary>
        Public Function EndEdit() As Boolean
            Return True
        End Function

        Public Sub ClearSelection()
            For Each r As DataGridViewRow In Rows
                r.Selected = False
            Next
        End Sub

        ''' <summary>
        ''' Empty, so row heights never change here, whereas Windows Forms resizes rows to fit their
        ''' content.
        ''' </summary>
        Public Sub AutoResizeRows()
        End Sub

        Public Overloads Sub Update(ByVal invalidateChildren As Boolean)
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, while Windows Forms holds back the grid's
        ''' layout and setup work until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' Simulated click on a cell: moves CurrentCell (FullRowSelect also selects that row alone), then CellClick.
        ' A header click (rowIndex -1) raises CellClick with RowIndex -1 and moves nothing.
        Public Sub PerformCellClick(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            MoveTo(columnIndex, rowIndex)
            OnCellClick(New DataGridViewCellEventArgs(columnIndex, rowIndex))
        End Sub

        ' A browser double-click sends a click and then the double-click.
        Public Sub PerformCellDoubleClick(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            MoveTo(columnIndex, rowIndex)
            OnCellClick(New DataGridViewCellEventArgs(columnIndex, rowIndex))
            OnCellDoubleClick(New DataGridViewCellEventArgs(columnIndex, rowIndex))
        End Sub

        Public Sub PerformCellEndEdit(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal value As Object)
            MoveTo(columnIndex, rowIndex)
            Me(columnIndex, rowIndex).Value = value
            OnCellEndEdit(New DataGridViewCellEventArgs(columnIndex, rowIndex))
        End Sub

        Protected Overridable Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            RaiseEvent CellClick(Me, e)
        End Sub

        Protected Overridable Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            RaiseEvent CellDoubleClick(Me, e)
        End Sub

        Protected Overridable Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            RaiseEvent CellEndEdit(Me, e)
        End Sub

        Private Sub MoveTo(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            If rowIndex < 0 Then Return
            CurrentCell = Me(columnIndex, rowIndex)
            If SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                ClearSelection()
                Rows(rowIndex).Selected = True
            End If
        End Sub
    End Class

End Namespace
