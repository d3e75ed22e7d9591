' Extension methods for Gizmox WebGUI grids, combo boxes, list views and panels, and for
' DataTables, dictionaries, arrays, streams and strings. The module holds no fields, so the only
' state shared between calls lives on the controls themselves. SkipSelectedValueChanged keeps the
' last handled value in a combo's Tag, and DisableItAWhile and ShowToast start background threads
' that change a control's visibility later. Several helpers build on one another:
' MoveRowAndSelectWithPagging calls MoveRowAndSelect, which calls MoveRow; AddColumn fills through
' SetValue; FileToByteArray reads through AsByteArray; MidToList cuts with TryMid. The
' "Key"/"Value" defaults of SetDataSource match the columns SetStructure creates and the "Key"
' that the parameterless GetSelectedItem reads.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports System.IO
Imports System.Runtime.CompilerServices
Namespace Global.EnsinoBasico

Public Module UiExtensions

#Region "Cast Classes"
    ''' <summary>
    ''' Returns the last data row. When AllowUserToAddRows is on, the final row is the blank new-row
    ''' placeholder, so the index steps back one more. For example, 5 rows with the placeholder give
    ''' index 3. The grid must hold at least one data row, or the index is negative.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function LastRow(ByVal grid As Gizmox.WebGUI.Forms.DataGridView) As Gizmox.WebGUI.Forms.DataGridViewRow
        Dim intLastRowIndex = grid.Rows.Count - 1

        If grid.AllowUserToAddRows Then
            intLastRowIndex -= 1
        End If

        Return grid.Rows(intLastRowIndex)
    End Function

    ''' <summary>
    ''' Turns on internal paging and sets ItemsPerPage to the number of rows that fit below the
    ''' headers, with 26 pixels held back. The count starts at 1 and grows for each row that stays
    ''' under the limit. For example, a 226-pixel grid with 20-pixel headers leaves 180; with
    ''' 20-pixel rows, rows one to eight stay under it and the ninth reaches it, so 9 items per
    ''' page. If every row fits, the count is the row count plus one.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetAutoItensPerPage(ByVal grid As Gizmox.WebGUI.Forms.DataGridView)
        Dim intHeightRowAtual As Integer = 0
        Dim intControleView As Integer = 1
        Dim gridHeight = grid.Height - grid.ColumnHeadersHeight - 26
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In grid.Rows
            intHeightRowAtual += row.Height
            If intHeightRowAtual >= gridHeight Then
                Exit For
            End If
            intControleView += 1
        Next
        grid.UseInternalPaging = True
        grid.ItemsPerPage = intControleView
    End Sub

    ''' <summary>
    ''' Disposes descendants depth-first, so grandchildren go before their parent. Each child is
    ''' unregistered from client actions before it is disposed. A failure on one child is swallowed
    ''' and the loop continues; any other failure skips the final Clear and Update.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub DisposeChildren(ByRef control As Control)
        Try
            For Each c As Control In control.Controls
                If c.HasChildren Then
                    c.DisposeChildren()
                End If
                Try
                    c.UnregisterClientAction()
                    c.Dispose()
                    c = Nothing
                Catch
                End Try
            Next
            control.Controls.Clear()
            control.Update()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 for an empty list, otherwise the largest value. It sorts the caller's list in
    ''' place, so the list's order changes as a side effect.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetMax(list As List(Of Integer)) As Integer
        If list.Count = 0 Then
            Return 0
        End If

        list.Sort()
        Return list(list.Count - 1)
    End Function

    ''' <summary>
    ''' Numeric comparer for a SortCompare event. If either cell does not parse as an Integer, it
    ''' returns with e.Handled left unset and SortResult untouched. This way text such as "10" sorts
    ''' after "9" rather than before it.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SortCompareInt(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs)
        Dim valor1 As Integer
        Dim valor2 As Integer

        If Not Integer.TryParse(Convert.ToString(e.CellValue1), valor1) Then
            Exit Sub
        End If

        If Not Integer.TryParse(Convert.ToString(e.CellValue2), valor2) Then
            Exit Sub
        End If

        If valor1 = valor2 Then
            e.SortResult = 0
        End If

        If valor1 > valor2 Then
            e.SortResult = 1
        End If

        If valor1 < valor2 Then
            e.SortResult = -1
        End If

        e.Handled = True
    End Sub

    ''' <summary>
    ''' Copies the array into an ArrayList, removes only the first element equal to value, and
    ''' builds the result with value's runtime type. value must therefore not be Nothing, and the
    ''' element type follows value rather than the source array.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Remove(Of T)(array As Array, value As T) As T()
        Dim tmpArray As ArrayList = New ArrayList(array)
        tmpArray.Remove(value)
        Return tmpArray.ToArray(value.GetType())
    End Function

    ''' <summary>
    ''' Removes one occurrence per entry of value, reassigning the caller's array on each pass.
    ''' Listing a value twice removes two copies.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub RemoveAll(Of T)(ByRef array As Array, value As T())
        For Each v In value
            array = array.Remove(Of T)(v)
        Next
    End Sub

    ''' <summary>
    ''' Collects the matching items first and then removes each one. An element that appears three
    ''' times matches three times, so all three copies go.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub RemoveAll(Of T)(ByRef array As T(), predicate As Func(Of T, Boolean))
        RemoveAll(array, array.Where(predicate).ToArray())
    End Sub

#End Region

#Region "Manipulação de DataGrids"

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub ClearRows(ByRef lv As ListView)
        lv.Items.Clear()
        lv.Update()
    End Sub

    ''' <summary>
    ''' Shallow copy: the new list holds the same item references.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Clone(Of T)(list As List(Of T)) As List(Of T)
        Return New List(Of T)(list.ToArray())
    End Function

    ''' <summary>
    ''' Builds a new dictionary with the default key comparer, whatever comparer the source used.
    ''' Values are shared, not cloned.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Clone(Of TKey, TValue)(dic As Dictionary(Of TKey, TValue)) As Dictionary(Of TKey, TValue)
        Dim result As New Dictionary(Of TKey, TValue)
        For Each item In dic
            result(item.Key) = item.Value
        Next
        Return result
    End Function

    ''' <summary>
    ''' CurrentCell is cleared first so the grid does not keep a current cell on the row being
    ''' removed. Destino is an index into the rows left after removal. For example, moving 0 to 2 in
    ''' A,B,C,D removes A to give B,C,D, then inserts it to give B,C,A,D.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub MoveRow(DGV As DataGridView, Origem As Integer, Destino As Integer)
        DGV.CurrentCell = Nothing
        Dim row As DataGridViewRow = DGV.Rows(Origem)
        DGV.Rows.RemoveAt(Origem)
        DGV.Rows.Insert(Destino, row)
    End Sub

    ''' <summary>
    ''' After the move, the first cell of the moved row becomes current and its row is selected.
    ''' Destino must therefore be a valid index after the move.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub MoveRowAndSelect(DGV As DataGridView, Origem As Integer, Destino As Integer)
        MoveRow(DGV, Origem, Destino)
        DGV.CurrentCell = DGV.Rows(Destino).Cells(0)
        DGV.CurrentRow.Selected = True
    End Sub

    ''' <summary>
    ''' Always returns to page 1, whichever page the moved row ends up on.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub MoveRowAndSelectWithPagging(DGV As DataGridView, Origem As Integer, Destino As Integer)
        MoveRowAndSelect(DGV, Origem, Destino)
        DGV.CurrentPage = 1
    End Sub


    ''' <summary>
    ''' Each row's Tag is converted to T as it is added. A Tag that cannot convert throws.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetTags(Of T)(rows As DataGridViewRowCollection) As List(Of T)
        Dim tags As New List(Of T)

        For Each row As DataGridViewRow In rows
            tags.Add(row.Tag)
        Next

        Return tags
    End Function

    ''' <summary>
    ''' Adds one tag per selected cell, so a row with three selected cells contributes its tag three
    ''' times.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetTags(Of T)(cells As DataGridViewSelectedCellCollection) As List(Of T)
        Dim tags As New List(Of T)

        For Each cell As DataGridViewCell In cells
            Dim row = cell.OwningRow
            tags.Add(row.Tag)
        Next

        Return tags
    End Function

#End Region

#Region "Manipulação de Valores"


    ''' <summary>
    ''' Rewinds the stream to position 0 and copies it in 8192-byte reads until the byte count
    ''' reaches Length. The stream must be seekable and report its length. The buffer declared with
    ''' upper bound size holds 8193 bytes, and only the first 8192 are used per read.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function AsByteArray(ByRef stream As Stream) As Byte()
        Using ms As New System.IO.MemoryStream()
            Dim size = 8192
            Dim buff(size) As Byte
            Dim readed = 0
            stream.Position = 0
            While readed < stream.Length
                Dim red As Integer = stream.Read(buff, 0, size)
                ms.Write(buff, 0, red)
                readed += red
            End While
            Return ms.ToArray()

        End Using
    End Function

    ''' <summary>
    ''' True when val equals any of the given values, using the default equality.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsIn(Of T)(val As T, ParamArray values As T()) As Boolean
        Return values.Contains(val)
    End Function

    ''' <summary>
    ''' True when the list shares at least one element with values.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsIn(Of T)(val As List(Of T), ParamArray values As T()) As Boolean
        Return val.Intersect(values).Count() > 0
    End Function

    ''' <summary>
    ''' Inclusive at both ends, so 5.IsBetween(5, 10) is True. The overloads below apply the same
    ''' rule to Double, Long and DateTime.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsBetween(ByVal [int] As Integer, ByVal min As Integer, ByVal max As Integer) As Boolean
        Return [int] >= min AndAlso [int] <= max
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsBetween(ByVal [int] As Double, ByVal min As Double, ByVal max As Double) As Boolean
        Return [int] >= min AndAlso [int] <= max
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsBetween(ByVal [int] As Long, ByVal min As Long, ByVal max As Long) As Boolean
        Return [int] >= min AndAlso [int] <= max
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsBetween(ByVal [int] As DateTime, ByVal min As DateTime, ByVal max As DateTime) As Boolean
        Return [int] >= min AndAlso [int] <= max
    End Function

    ''' <summary>
    ''' True when list and values share any element, not only when all are present.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Contains(Of T)(list As IEnumerable(Of T), ParamArray values As T()) As Boolean
        Return list.Intersect(values).Count() > 0
    End Function

    ''' <summary>
    ''' Intersect yields distinct elements, so duplicates in values make this False. For example,
    ''' {1} checked against 1,1 gives 1 against 2.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ContainsAll(Of T)(list As IEnumerable(Of T), ParamArray values As T()) As Boolean
        Return list.Intersect(values).Count() = values.Count()
    End Function

#End Region

#Region "Manipulação de Datatables"
    ''' <summary>
    ''' Adds a column of type T and writes value into every existing row. AcceptChanges runs before
    ''' the fill, and SetValue accepts again afterwards, so the rows end up unchanged in state.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub AddColumn(Of T)(ByRef dt As DataTable, columnName As String, value As T)
        dt.Columns.Add(columnName, GetType(T))
        dt.AcceptChanges()
        dt.SetValue(columnName, value)
    End Sub

    ''' <summary>
    ''' Writes value into the column on every row and then accepts changes, so RowState shows no
    ''' pending edits. A Nothing table is ignored.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetValue(ByRef dt As DataTable, column As String, value As Object)
        If dt Is Nothing Then
            Return
        End If

        For Each dr As DataRow In dt.Rows
            dr(column) = value
        Next

        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Same as the overload above, but only rows matched by the DataTable.Select filter expression
    ''' are written.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetValue(ByRef dt As DataTable, column As String, value As Object, filter As String)
        If dt Is Nothing Then
            Return
        End If

        For Each dr As DataRow In dt.Select(filter)
            dr(column) = value
        Next

        dt.AcceptChanges()
    End Sub
#End Region

#Region "Manipulação de CellSelect, Control"

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetPage(ByRef dg As DataGridView, line As Integer)
        If Not dg.UseInternalPaging Then
            Return
        End If

        dg.CurrentPage = (line \ dg.ItemsPerPage) + 1
        dg.Update()
    End Sub

    ''' <summary>
    ''' Makes the cell current only when the grid has rows and columns and the indexes do not exceed
    ''' the last ones. Otherwise it does nothing. The grid indexer takes the column first.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub CellSelect(ByRef dg As DataGridView, column As Integer, row As Integer)
        Dim lastRow = dg.Rows.Count - 1
        Dim lastColumn = dg.Columns.Count - 1

        If lastRow < 0 Then
            Exit Sub
        End If

        If lastColumn < 0 Then
            Exit Sub
        End If

        If column > lastColumn Then
            Exit Sub
        End If

        If row > lastRow Then
            Exit Sub
        End If

        dg.CurrentCell = dg(column, row)
    End Sub

    ''' <summary>
    ''' Treats a Nothing table as having no rows.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function HasRows(ByVal dt As DataTable) As Boolean
        If dt Is Nothing Then
            Return False
        End If
        Return dt.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Strips every character that occurs in the mask, placeholders included, from the text and
    ''' then trims it. For example, a mask of 00/00/0000 with "  /  /    " leaves only spaces, so
    ''' the box counts as empty.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function IsEmpty(masked As MaskedTextBox) As Boolean
        Dim val As String = masked.Text
        For Each s As Char In masked.Mask
            val = Replace(val, s.ToString(), "")
        Next

        Return Trim(val) = ""
    End Function

#End Region

    ''' <summary>
    ''' Returns True when a SelectedValueChanged handler is expected to do nothing: the combo is
    ''' disabled, nothing is selected, or the value is not a T. Otherwise it compares the value with
    ''' the one saved in Tag and saves the current one there. For example, picking 5 with an empty
    ''' Tag returns False and stores 5; a second event still on 5 returns True. With canRepeatEvent,
    ''' or no Tag, the sentinel string "-100" is compared instead, so the event is handled. The
    ''' method takes over the combo's Tag.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function SkipSelectedValueChanged(Of T)(ByRef combo As Gizmox.WebGUI.Forms.ComboBox, Optional canRepeatEvent As Boolean = False) As Boolean
        If Not combo.Enabled Then : Return True : End If
        If combo.SelectedItem Is Nothing Then : Return True : End If
        If Not TypeOf combo.SelectedValue Is T Then : Return True : End If

        Dim tag = combo.Tag

        If Not (tag IsNot Nothing AndAlso Not canRepeatEvent) Then : tag = "-100" : End If

        Dim ignore = Object.Equals(combo.SelectedValue, tag)

        combo.Tag = combo.SelectedValue

        Return ignore
    End Function


    <System.Runtime.CompilerServices.Extension()> _
    Public Function LastDisplayedRowIndex(dgv As DataGridView) As Integer
        Dim maxRow As Integer, pageIndex As Integer

        maxRow = dgv.Rows.Count - 1
        ' The last row of the current page, capped at the last row. For example, at 10 per page on
        ' page 2 this returns 19, or 14 with 15 rows.
        pageIndex = dgv.ItemsPerPage * dgv.CurrentPage - 1

        Return Math.Min(maxRow, pageIndex)
    End Function

    ''' <summary>
    ''' True when the click is not on a valid data row, such as a header click with RowIndex -1,
    ''' when there is no current row, or when the grid is empty.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function SkipCellClick(dg As DataGridView, e As DataGridViewCellEventArgs) As Boolean
        Dim rowIsInvalid As Boolean = Not e.RowIndex.IsBetween(0, dg.Rows.Count - 1)
        Dim currentRowIsNull As Boolean = dg.CurrentRow Is Nothing
        Dim hasNoRows As Boolean = dg.Rows.Count = 0

        Return (rowIsInvalid OrElse currentRowIsNull) OrElse hasNoRows
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the table: columns are dropped and rows cleared through the Clear
    ''' extension below. Each column gets a read-only, non-sortable, centered text column named
    ''' "dgt" plus the column name without spaces. The grid width is split evenly and rounded when
    ''' assigned, so 500 over 3 columns gives 167 each. Rows are added from ItemArray, which keeps
    ''' the table's column order.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub ToDataGrid(ByVal dt As DataTable, ByRef grid As DataGridView)
        grid.Columns.Clear()
        grid.Clear()

        Dim columnsWidth = grid.Width / dt.Columns.Count

        For Each col In dt.Columns
            Dim scol = CType(col, DataColumn)

            Dim dgt As New DataGridViewTextBoxColumn
            dgt.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            dgt.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
            dgt.Frozen = False
            dgt.HeaderText = scol.ColumnName
            dgt.Name = "dgt" & Replace(scol.ColumnName, " ", "")
            dgt.ReadOnly = True
            dgt.Resizable = DataGridViewTriState.[False]
            dgt.SortMode = DataGridViewColumnSortMode.NotSortable
            dgt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgt.Width = columnsWidth

            grid.Columns.Add(dgt)
        Next
        grid.Update()

        For Each dr As DataRow In dt.Rows
            grid.Rows.Add(dr.ItemArray)
        Next
    End Sub

    ''' <summary>
    ''' Hides the control at once and shows it again after timeout milliseconds (5000 by default). A
    ''' separate thread does the waiting so the caller is not blocked. Both arguments travel in one
    ''' object array because the thread start takes a single parameter.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub DisableItAWhile(ByRef ctrl As Control, Optional timeout As Integer = 5000)
        Dim thread As New Threading.Thread(AddressOf DisableItAWhile_Run)
        thread.Start(New Object() {ctrl, timeout})
    End Sub

    Private Sub DisableItAWhile_Run(args As Object())
        Dim ctrl = CType(args(0), Control)
        Dim timeout As Integer = CType(args(1), Integer)

        ctrl.Visible = False

        ctrl.Update()

        Threading.Thread.Sleep(timeout)

        ctrl.Visible = True

        ctrl.Update()
    End Sub

    ''' <summary>
    ''' Gives the listed column indexes equal shares of the width that the other visible columns
    ''' leave free. For example, a 600-pixel grid with fixed visible columns of 100 and 150 leaves
    ''' 350, so two auto columns get 175 each. Hidden columns are neither subtracted nor resized. An
    ''' empty list changes nothing.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetColumnsAutoSize(ByRef dgv As DataGridView, ParamArray columns As Integer())

        If columns.Count = 0 Then
            Return
        End If

        Dim width As Integer = dgv.Width


        For Each column As DataGridViewColumn In dgv.Columns 'Remover da width os que não serão auto-ajustados
            If Not column.Visible Then
                Continue For
            End If

            If columns.Contains(column.Index) Then
                Continue For
            End If

            width -= column.Width

        Next

        Dim autoSize As Integer = width / columns.Count 'Quantia a ser distribuida para cada coluna definida no autoSize

        For Each column As DataGridViewColumn In dgv.Columns

            If Not column.Visible Then
                Continue For
            End If

            If Not columns.Contains(column.Index) Then
                Continue For
            End If

            column.Width = autoSize

        Next
        dgv.Update(True)
    End Sub

#Region "Manipulação de ComboBoxs"

    ''' <summary>
    ''' Ajusta o width da combo baseado no width do registro com maior quantidade de caracteres
    ''' </summary>
    ''' <param name="maxWidth"></param>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub TrySetAutoDropDownWidth(cmb As ComboBox, maxWidth As Integer)
        ' Works only when the data source is a DataTable or a DataView. Any other source leaves
        ' DropDownWidth unchanged.
        Dim dt As DataTable = TryCast(cmb.DataSource, DataTable)

        If dt Is Nothing Then
            dt = TryCast(cmb.DataSource, DataView)?.ToTable
        End If

        If dt Is Nothing Then
            Return
        End If

        Dim columnWidth As Integer = 0

        ' Finds the longest trimmed display text and stops scanning once a length of 170 is
        ' reached.
        For Each r As DataRow In dt.Rows
            Dim s As String = r(cmb.DisplayMember).ToString().Trim()

            If s.Length > columnWidth Then
                columnWidth = s.Length
            End If

            If columnWidth >= 170 Then
                Exit For
            End If
        Next

        ' Each character counts as 6 pixels, capped at maxWidth, and the drop-down is never
        ' narrower than the combo. For example, 40 characters give 240; with maxWidth 200 that
        ' becomes 200; a 150-wide combo then gets 200, while a 250-wide combo keeps 250.
        Dim w As Integer = columnWidth * 6

        If w > maxWidth Then
            w = maxWidth
        End If

        If w <= cmb.Width Then
            cmb.DropDownWidth = cmb.Width
        Else
            cmb.DropDownWidth = w
        End If

    End Sub

    ''' <summary>
    ''' Ends any edit and clears the selection before removing the rows, so no editing cell is left
    ''' on a removed row.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Clear(grid As DataGridView)
        grid.EndEdit()
        grid.ClearSelection()
        grid.Rows.Clear()
        grid.Update()
    End Sub
#End Region

#Region "Manipulação de CheckList"

    ''' <summary>
    ''' For example, 2 gives "2.º Período".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToStringPeriodo(ByVal s As Int32) As String
        Return CStr(s) + ".º Período"
    End Function

#End Region

#Region "Manipular ComboBoxs"

    ''' <summary>
    ''' Defaults to binding a "Key" value and a "Value" display, which are the columns SetStructure
    ''' creates. The data source is assigned before the member names. The two overloads below do the
    ''' same for grid combo columns and checked list boxes.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetDataSource(cmb As ComboBox, source As Object, Optional value As String = "Key", Optional display As String = "Value")
        cmb.DataSource = source
        cmb.DisplayMember = display
        cmb.ValueMember = value
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetDataSource(cmb As DataGridViewComboBoxColumn, source As Object, Optional value As String = "Key", Optional display As String = "Value")
        cmb.DataSource = source
        cmb.DisplayMember = display
        cmb.ValueMember = value
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetDataSource(ByRef chklst As CheckedListBox, source As Object, Optional value As String = "Key", Optional display As String = "Value")
        chklst.DataSource = source
        chklst.DisplayMember = display
        chklst.ValueMember = value
    End Sub

    ''' <summary>
    ''' String form: reads the named column of the selected row and returns "" when it cannot.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSelectedItem(cmb As ComboBox, column As String) As String
        Return GetSelectedItem(Of String)(cmb, column, "")
    End Function


    ''' <summary>
    ''' Integer form: reads the "Key" column and returns 0 when it cannot.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSelectedItem(cmb As ComboBox) As Integer
        Return GetSelectedItem(Of Integer)(cmb, "Key", 0)
    End Function


    ''' <summary>
    ''' Accepts a selected DataRow or DataRowView. Any other item, or any exception such as a
    ''' missing column or a DBNull that cannot become T, returns ifnot.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSelectedItem(Of T)(cmb As ComboBox, column As String, ifnot As T) As T
        Try
            Dim drv = TryCast(cmb.SelectedItem, DataRow)
            If drv IsNot Nothing Then
                Return drv(column)
            End If
            Dim rowView = TryCast(cmb.SelectedItem, DataRowView)
            If rowView IsNot Nothing Then
                Return rowView(column)
            End If
        Catch
        End Try

        Return ifnot
    End Function


    ''' <summary>
    ''' Finds the source row whose ValueMember equals this grid row's cell in the combo column and
    ''' returns the requested column from it. ifnot is returned when the source is not a DataTable
    ''' or DataView, the cell is empty or DBNull, or nothing matches.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSelectedItem(Of T)(row As DataGridViewRow, cmb As DataGridViewComboBoxColumn, column As String, ifnot As T) As T
        Dim dt As DataTable = TryCast(cmb.DataSource, DataTable)

        If dt Is Nothing Then
            dt = TryCast(cmb.DataSource, DataView)?.ToTable()
        End If

        If dt Is Nothing Then
            Return ifnot
        End If

        Dim val = row.Cells(cmb.Index).Value
        If val Is Nothing OrElse IsDBNull(val) Then
            Return ifnot
        End If
        ' This builds a DataTable.Select filter such as Id = 5. String value columns get quotes,
        ' as in Nome = 'x', with any apostrophe doubled. Only the first matching row is used.
        Dim format As String = "{0} = {1}"

        If dt.Columns(cmb.ValueMember).DataType Is GetType(String) Then
            format = "{0} = '{1}'"
            val = val.ToString().Replace("'", "''")
        End If

        Dim dr() As DataRow = dt.Select(format.FormatWith(cmb.ValueMember, val))

        If dr.Length = 0 Then
            Return ifnot
        End If

        Return dr(0)(column)

    End Function

#End Region

#Region "Exportar Datagrid Para Excel"

    ''' <summary>
    ''' Writes the table in Excel form to a fresh temporary file and returns its path. Any failure
    ''' returns "". Only bytes up to the stream's position after ToExcelStream are written, and
    ''' FileMode.Create overwrites the empty file that GetTempFileName made.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ExportToExcel(dt As DataTable) As String
        Try
            Dim path = My.Computer.FileSystem.GetTempFileName()

            Using ms As New System.IO.MemoryStream()
                dt.ToExcelStream(ms)
                Using fs As New System.IO.FileStream(path, System.IO.FileMode.Create)
                    fs.Write(ms.GetBuffer(), 0, ms.Position)
                    fs.Flush()
                End Using
            End Using

            Return path
        Catch
            Return ""
        End Try
    End Function

#End Region

#Region "Conversions"

    ''' <summary>
    ''' Copies the grid into a new table using column Names, and hidden columns are skipped when
    ''' hiddenColumnsToo is False. Repeated names get a count suffix, so a second "Nome" becomes
    ''' "Nome_2" and a third "Nome_3". A column without a ValueType becomes String. Cell values are
    ''' added in cell order, skipping the same hidden columns, so they line up with the table's
    ''' columns.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToDataTable(dgv As DataGridView, Optional hiddenColumnsToo As Boolean = True) As DataTable
        Dim dt As DataTable = New DataTable()
        Dim columnsCounter As New Dictionary(Of String, Integer)()


        For Each column As DataGridViewColumn In dgv.Columns
            If Not hiddenColumnsToo AndAlso Not column.Visible Then
                Continue For
            End If

            Dim colName = column.Name
            If columnsCounter.ContainsKey(colName) Then
                columnsCounter(colName) += 1
            Else
                columnsCounter(colName) = 1
            End If

            If columnsCounter(colName) > 1 Then
                colName += "_" & columnsCounter(colName)
            End If

            dt.Columns.Add(colName, If(column.ValueType Is Nothing, GetType(String), column.ValueType))
        Next
        dt.AcceptChanges()

        For Each row As DataGridViewRow In dgv.Rows
            Dim dr = New List(Of Object)
            For Each cell As DataGridViewCell In row.Cells
                If Not hiddenColumnsToo AndAlso Not dgv.Columns(cell.ColumnIndex).Visible Then
                    Continue For
                End If
                dr.Add(cell.Value)
            Next
            dt.Rows.Add(dr.ToArray())
        Next
        dt.AcceptChanges()

        Return dt
    End Function

    ''' <summary>
    ''' Same as ToDataTable, but the table's column names come from HeaderText, with the same
    ''' suffixing of repeats.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToDataTableByHeaderText(dgv As DataGridView, Optional hiddenColumnsToo As Boolean = True) As DataTable
        Dim dt As DataTable = New DataTable()
        Dim columnsCounter As New Dictionary(Of String, Integer)()


        For Each column As DataGridViewColumn In dgv.Columns
            If Not hiddenColumnsToo AndAlso Not column.Visible Then
                Continue For
            End If

            Dim colName = column.HeaderText
            If columnsCounter.ContainsKey(colName) Then
                columnsCounter(colName) += 1
            Else
                columnsCounter(colName) = 1
            End If

            If columnsCounter(colName) > 1 Then
                colName += "_" & columnsCounter(colName)
            End If

            dt.Columns.Add(colName, If(column.ValueType Is Nothing, GetType(String), column.ValueType))
        Next
        dt.AcceptChanges()

        For Each row As DataGridViewRow In dgv.Rows
            Dim dr = New List(Of Object)
            For Each cell As DataGridViewCell In row.Cells
                If Not hiddenColumnsToo AndAlso Not dgv.Columns(cell.ColumnIndex).Visible Then
                    Continue For
                End If
                dr.Add(cell.Value)
            Next
            dt.Rows.Add(dr.ToArray())
        Next
        dt.AcceptChanges()

        Return dt
    End Function

    ''' <summary>
    ''' Builds an all-String table from the column header texts, suffixing repeats as above. Each
    ''' item becomes one row of its sub-item texts in order.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Public Function ToDataTable(lstv As ListView) As DataTable
        Dim dt As DataTable = New DataTable()
        Dim columnsCounter As New Dictionary(Of String, Integer)()


        For Each column As ColumnHeader In lstv.Columns
            Dim colName = column.Text
            If columnsCounter.ContainsKey(colName) Then
                columnsCounter(colName) += 1
            Else
                columnsCounter(colName) = 1
            End If

            If columnsCounter(colName) > 1 Then
                colName += "_" & columnsCounter(colName)
            End If

            dt.Columns.Add(colName, GetType(String))
        Next
        dt.AcceptChanges()

        For Each item As ListViewItem In lstv.Items
            Dim dr = New List(Of String)
            For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
                dr.Add(subitem.Text)
            Next
            dt.Rows.Add(dr.ToArray())
        Next
        dt.AcceptChanges()

        Return dt
    End Function

    ''' <summary>
    ''' Returns the item's panel as T when the item is a ListViewPanelItem and the panel is a T,
    ''' otherwise Nothing.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As Control)(item As ListViewItem) As T
        Dim c = TryCast(item, ListViewPanelItem)
        If c Is Nothing Then
            Return Nothing
        End If
        Return TryCast(c.Panel, T)
    End Function

#End Region

#Region "Manipulação de Dictionary"

    ''' <summary>
    ''' Copies the extra dictionaries in order and then dic itself, so later entries win and dic
    ''' wins over all. For example, {a:1}, {a:2} with dic {a:3} gives a=3. The inputs are not
    ''' changed.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Union(Of TKey, TValue)(dic As Dictionary(Of TKey, TValue), ParamArray dics As Dictionary(Of TKey, TValue)()) As Dictionary(Of TKey, TValue)
        Dim lresult = New Dictionary(Of TKey, TValue)()

        For Each attr In dics
            For Each item In attr
                lresult(item.Key) = item.Value
            Next
        Next

        For Each item In dic
            lresult(item.Key) = item.Value
        Next

        Return lresult
    End Function

    ''' <summary>
    ''' Expects a flat array of alternating column name and Type, so it must have an even length.
    ''' For example, {"Id", GetType(Integer), "Nome", GetType(String)} gives two columns and no
    ''' rows.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function BuildDataTable(pairValues As Object()) As DataTable
        Dim result As New DataTable ' NA FORMA (String, Type)
        For i = 0 To pairValues.Count - 1 Step 2
            result.Columns.Add(pairValues(i).ToString, pairValues(i + 1))
        Next
        result.AcceptChanges()
        Return result
    End Function


#End Region

#Region "Converter conjunto de Pares para datatable"

    ''' <summary>
    ''' Each tuple supplies a column name and its type. The returned table has no rows.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToDataTable(pairs As IEnumerable(Of Tuple(Of String, Type))) As DataTable
        Dim result As New DataTable
        For Each tuple In pairs
            result.Columns.Add(tuple.Item1, tuple.Item2)
        Next
        result.AcceptChanges()
        Return result
    End Function

#End Region

    ''' <summary>
    ''' Every checked item must be a DataRowView; the named column is converted to T.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetCheckedItemsValue(Of T)(chkListBox As CheckedListBox, column As String) As List(Of T)
        Dim result As New List(Of T)
        For Each drv As DataRowView In chkListBox.CheckedItems
            result.Add(drv(column))
        Next
        Return result
    End Function

#Region "Manipulação de DataRowView"
    ''' <summary>
    ''' Returns ifCant for a Nothing view and for a Nothing or DBNull value. Any other value is
    ''' converted with CType, which throws when it cannot become T.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
 Public Function [Try](Of T)(drv As DataRowView, column As String, ifCant As T) As T
        If drv Is Nothing Then
            Return ifCant
        End If

        If drv(column) Is Nothing Then
            Return ifCant
        End If

        If drv(column) Is DBNull.Value Then
            Return ifCant
        End If

        Return CType(drv(column), T)
    End Function
#End Region


    ''' <summary>
    ''' ifCant covers only the case with no selection. A selected value that cannot convert to T
    ''' throws.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetValue(Of T)(cmb As ComboBox, ifCant As T) As T
        If cmb.SelectedItem Is Nothing Then
            Return ifCant
        End If
        Return CType(cmb.SelectedValue, T)
    End Function

    <Extension()> Public Function ToInt([bool] As Boolean) As Integer
        Return If([bool], 1, 0)
    End Function

    ''' <summary>
    ''' Closes and disposes each stream, then empties the list.
    ''' </summary>
    <Extension()> Public Sub Clean(ByRef list As List(Of Stream))
        For Each stream In list
            stream.Close()
            stream.Dispose()
        Next
        list.Clear()
    End Sub

    ''' <summary>
    ''' The grid indexer takes the column first, so the arguments are swapped before the lookup.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub AddValue(ByRef dg As DataGridView, row As Integer, column As Integer, value As Object)
        dg(column, row).Value = value
    End Sub

    ''' <summary>
    ''' Writes the same value into the given column of every row.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetValue(ByRef dg As DataGridView, column As Integer, value As Object)
        For Each row As DataGridViewRow In dg.Rows
            row.Cells(column).Value = value
        Next
    End Sub

    ''' <summary>
    ''' Same lookup as the ComboBox version but with no exception handling, so a missing column or
    ''' failed conversion propagates.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSelectedItem(Of T)(lb As ListBox, column As String, ifnot As T) As T
        Dim drv = TryCast(lb.SelectedItem, DataRow)
        If drv IsNot Nothing Then
            Return drv(column)
        End If
        Dim rowView = TryCast(lb.SelectedItem, DataRowView)
        If rowView IsNot Nothing Then
            Return rowView(column)
        End If
        Return ifnot
    End Function

    <Extension()> Public Sub ForEach(Of T)(list As IEnumerable(Of T), action As Action(Of T))
        For Each m In list
            action.Invoke(m)
        Next
        action = Nothing
    End Sub

    ''' <summary>
    ''' Reads alternating key and value entries, so the array must have an even length. A repeated
    ''' key keeps its last value.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
 Public Function ToDictionary(Of TKey, TValue)(pairValues As Object()) As Dictionary(Of TKey, TValue)
        Dim result As New Dictionary(Of TKey, TValue)
        For i = 0 To pairValues.Count - 1 Step 2
            result(pairValues(i)) = pairValues(i + 1)
        Next
        Return result
    End Function

#Region "Manipulação de DataTable"


    ''' <summary>
    ''' Returns an empty table with the same columns and constraints.
    ''' </summary>
    <Extension()> Public Function GetSchema(dt As DataTable) As DataTable
        Dim result = dt.Clone()
        result.Rows.Clear()
        result.AcceptChanges()

        Return result
    End Function

    ''' <summary>
    ''' The table must have at least one row.
    ''' </summary>
    <Extension()> Public Function GetLastRow(ByRef dt As DataTable) As DataRow
        Return dt.Rows(dt.Rows.Count() - 1)
    End Function

    ''' <summary>
    ''' Merges each table of the set into dt. By default, tables without rows are skipped.
    ''' </summary>
    <Extension()> Public Sub Merge(ByRef dt As DataTable, ds As DataSet, Optional ignoreEmptys As Boolean = True)
        For Each t As DataTable In ds.Tables
            If ignoreEmptys AndAlso Not t.HasRows Then
                Continue For
            End If
            dt.Merge(t)
        Next
    End Sub

#End Region

#Region "Manipulação de combo"


    <Runtime.CompilerServices.Extension()> _
    Public Sub AddItem(ByRef combo As ComboBox, item As String)
        combo.Items.Add(item)
    End Sub

#End Region

#Region "Manipulação de Containers/Controls"

#Region "DataGrids"

    ''' <summary>
    ''' Sizes the grid to all its rows using the first row's height for every row, plus the headers
    ''' and 5 pixels. For example, 4 rows of 22 with 25-pixel headers give 118. With no rows, only
    ''' the headers and 5 remain.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub SetAutoHeight(ByRef dg As Gizmox.WebGUI.Forms.DataGridView)
        Dim intHeightRow = 0
        If dg.Rows.Count > 0 Then
            intHeightRow = dg.Rows(0).Height
        End If
        dg.Height = dg.Rows.Count * intHeightRow + dg.ColumnHeadersHeight + 5
        dg.Update()
    End Sub

#End Region


    ''' <summary>
    ''' Ajusta o height do painel para que fique exatamente do tamanho dos controles armazenados nele
    ''' </summary>
    ''' <param name="fpnl"></param>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Sub SetAutoHeight(ByRef fpnl As FlowLayoutPanel)
        ' Sums the heights of all child controls, hidden ones included, without margins. The
        ' result only fits when the panel stacks its controls in one column.
        Dim intHeight As Integer = 0

        For Each row As Control In fpnl.Controls
            intHeight += row.Height
        Next

        fpnl.Height = intHeight
        fpnl.Update()
    End Sub

    ''' <summary>
    ''' Ajusta o height do painel para que fique exatamente do tamanho dos controles armazenados nele, 
    ''' considerando o Height, Margin.Top e Margin.Bottom somente dos controles visíveis.
    ''' </summary>
    ''' <param name="fpnl"></param>
    ''' <remarks>Esta trecho verificada a visibilidade dos controles</remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Sub SetAutoHeightControlsVisibles(ByRef fpnl As FlowLayoutPanel)
        ' Each visible control adds its height, top margin and bottom margin, plus 2 pixels for
        ' each. For example, a 30-pixel control with margins of 3 and 3 adds 42.
        Dim intHeight As Integer = 0

        For Each ctrl As Control In fpnl.Controls
            If ctrl.Visible Then
                intHeight += ctrl.Height + 2
            End If
            If ctrl.Visible Then
                intHeight += ctrl.Margin.Top + 2
            End If
            If ctrl.Visible Then
                intHeight += ctrl.Margin.Bottom + 2
            End If
        Next

        fpnl.Height = intHeight
        fpnl.Update()
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToTuple(Of TKey, TValue)(dict As Dictionary(Of TKey, TValue)) As List(Of Tuple(Of TKey, TValue))
        Dim result = New List(Of Tuple(Of TKey, TValue))
        For Each kpv In dict
            result.Add(Tuple.Create(kpv.Key, kpv.Value))
        Next
        Return result
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function IfZeroReturnEmpty(val As Integer) As String
        Return If(val = 0, "", CStr(val))
    End Function

    ''' <summary>
    ''' Adds 50 to each channel and clamps at 255, so (220,100,0) becomes (255,150,50). FromArgb
    ''' with three values makes the result fully opaque, whatever the source's alpha.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function LightenColor(c As System.Drawing.Color) As System.Drawing.Color
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        r = Math.Min(CInt(c.R) + 50, 255)
        g = Math.Min(CInt(c.G) + 50, 255)
        b = Math.Min(CInt(c.B) + 50, 255)
        Return System.Drawing.Color.FromArgb(r, g, b)
    End Function


    ''' <summary>
    ''' Seleciona o primero que esta visible 
    ''' </summary>
    ''' <param name="tab"></param>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()>
    Public Sub SelectedFirstVisibleItem(ByRef tab As TabControl)
        ' Selects the first visible page. If none is visible, the selection is left as it was.
        For Each page As TabPage In tab.TabPages
            If Not page.Visible Then
                Continue For
            End If
            tab.SelectedItem = page
            Exit For
        Next
    End Sub
#End Region

#Region "Extensões de DateTimes"

    <System.Runtime.CompilerServices.Extension()>
    Public Function To_ddmmyyyyhhmmss(data As DateTime?) As String
        ' A missing value gives "". Otherwise the value is parsed back from its string form and
        ' passed to To_ddmmyyyyhhmmss. A parse failure would leave DateTime.MinValue.
        If Not data.HasValue Then
            Return ""
        End If
        Dim dateTime1 As DateTime
        Date.TryParse(data, dateTime1)
        Return dateTime1.To_ddmmyyyyhhmmss()
    End Function

#End Region

#Region "Manipulação de Arquivos"
    <Runtime.CompilerServices.Extension()> _
    Public Function ToByteArray(value As String) As Byte()
        Try
            ' The string's UTF-8 bytes, without a byte-order mark.
            Return Text.Encoding.UTF8.GetBytes(value)
        Catch
            ' An exception, such as a Nothing string, yields an empty array rather than
            ' propagating.
            Return New Byte(-1) {}
        End Try
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function FileToByteArray(fullpath As String) As Byte()
        Try
            ' FileShare.ReadWrite lets the file be read while other handles have it open for
            ' writing. Any failure returns an empty array.
            Using fs = New FileStream(fullpath, FileMode.OpenOrCreate, FileAccess.Read, FileShare.ReadWrite)
                Return AsByteArray(fs)
            End Using
        Catch
            Return New Byte(-1) {}
        End Try
    End Function
#End Region

#Region "Manipulação de data: Nulos/Vazios"

    ''' <summary>
    ''' Returns "" for values that Dates.IsDate rejects and for 1 January 1900 at any time of day.
    ''' Every other date is formatted by To_ddmmyyyy_ZeroPadded.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function IfDefaultDateReturnEmpty(data As DateTime) As String
        If Not Dates.IsDate(CStr(data)) Then
            Return ""
        End If

        Dim outro As DateTime
        DateTime.TryParse(data, outro)
        Dim dataAux = New DateTime(outro.Year, outro.Month, outro.Day)
        If dataAux = New Date(1900, 1, 1) Then
            Return ""
        End If
        Return outro.To_ddmmyyyy_ZeroPadded()
    End Function

#End Region

#Region "Nativas"

    <Runtime.CompilerServices.Extension()> _
    Public Function GetMax(Of TSource)(source As IEnumerable(Of TSource), selector As Func(Of TSource, Integer)) As Integer
        ' Returns 0 for an empty source instead of the exception Max would raise.
        If source.Count() = 0 Then
            Return 0
        End If

        Return source.Max(selector)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function Repeat(value As String, counter As Integer) As String
        ' The result starts with one copy and appends counter more, so "ab" with 2 gives "ababab"
        ' and a counter of 0 gives "ab".
        Dim result = value
        For i = 1 To counter
            result += value
        Next
        Return result
    End Function

    ''' <summary>
    ''' Uses only the first row. No rows or a null cell return ifCant; otherwise the cell is
    ''' converted to T.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function TryFirstCell(Of T)(dr As IEnumerable(Of DataRow), column As String, ifCant As T) As T
        If dr.Count = 0 Then
            Return ifCant
        End If

        Dim row = dr.First()

        If row.IsNull(column) Then
            Return ifCant
        End If

        Return row(column)
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Sub SetStructure(ByRef dt As DataTable)
        SetStructure(Of Integer, String)(dt)
    End Sub

    ''' <summary>
    ''' Adds "Key" and "Value" columns of the given types. The parameterless overload uses Integer
    ''' and String, which match the SetDataSource defaults.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub SetStructure(Of TKey, TValue)(ByRef dt As DataTable)
        dt.Columns.Add("Key", GetType(TKey))
        dt.Columns.Add("Value", GetType(TValue))
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Sets ReadOnly on every column by name. Passing False unlocks them again.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub ColumnsAsReadOnly(ByRef dt As DataTable, Optional [readOnly] As Boolean = True)
        For Each cName In dt.ColumnNames()
            dt.Columns(cName).ReadOnly = [readOnly]
        Next
        dt.AcceptChanges()
    End Sub

    ''' <summary>
    ''' rowIndex -1 means the current row, and any other index must be within the rows. An empty
    ''' grid, a bad index, no row or no Tag return Nothing, which is the default value (0 or False)
    ''' when T is a value type.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function CurrentTag(Of T)(dg As DataGridView, Optional rowIndex As Integer = -1) As T
        If dg.Rows.Count = 0 Then
            Return Nothing
        End If

        If Not rowIndex.IsBetween(-1, dg.Rows.Count - 1) Then
            Return Nothing
        End If

        Dim row = dg.CurrentRow

        If rowIndex >= 0 Then
            row = dg.Rows(rowIndex)
        End If

        If row Is Nothing Then
            Return Nothing
        End If

        If row.Tag Is Nothing Then
            Return Nothing
        End If

        Return row.Tag
    End Function

    ''' <summary>
    ''' start is 1-based. It returns "" when start is below 1 or when the length exceeds the whole
    ''' string, not just the part after start. Otherwise Mid cuts short at the end, so "abcdef" from
    ''' 5 for 4 gives "ef".
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function TryMid(str As String, start As Integer, lenght As Integer) As String
        If start < 1 Then
            Return ""
        End If

        If lenght > str.Length Then
            Return ""
        End If

        Return Mid(str, start, lenght)
    End Function
#End Region

    <Runtime.CompilerServices.Extension()>
    Public Function ToStack(Of T)(values As IEnumerable(Of T)) As Stack(Of T)
        Dim result = New Stack(Of T)
        ' Pushes from last to first so the first element ends on top, and Pop returns items in
        ' their original order.
        For i = values.Count() - 1 To 0 Step -1
            result.Push(values(i))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Pops up to length items and stops early when the stack runs out, so the result can be
    ''' shorter than asked.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function Pop(Of T)(ByRef stack As Stack(Of T), Optional length As Integer = 1) As IEnumerable(Of T)
        Dim result As New List(Of T)
        For i = 1 To length
            If stack.Count = 0 Then
                Exit For
            End If
            result.Add(stack.Pop())
        Next
        Return result
    End Function

    ''' <summary>
    ''' Retorna o primeiro valor encontrado na próxima semana com base no dia da semana informado.
    '''<para>Este método é similar ao GetNext, reusltados com base na hora não são válidos</para>
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="weekDay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Function GetOfNextWeek(value As DateTime, weekDay As DayOfWeek) As DateTime
        ' When value already falls on weekDay, the search starts the next day so the same day is
        ' not returned.
        If value.DayOfWeek = weekDay Then
            Return value.AddDays(1).GetNext(weekDay)
        End If
        Return value.GetNext(weekDay)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function GetName(Of T)(item As T) As String
        ' T is expected to be an enum type. The name comes from Enum.GetName for the item's value.
        Return System.Enum.GetName(GetType(T), item)
    End Function

    ''' <summary>
    ''' Removes the row from whichever grid owns it. Nothing is ignored.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub Remove(ByRef row As DataGridViewRow)
        If row Is Nothing Then : Return : End If

        With row.DataGridView
            .Rows.Remove(row)
            .Update()
        End With
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub SetHeaderFontStyle(ByRef dg As DataGridView, style As Drawing.FontStyle)
        Dim currentFont = dg.ColumnHeadersDefaultCellStyle.Font

        ' Builds a new header font that keeps the family, size and unit and changes only the
        ' style.
        dg.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(currentFont.FontFamily, currentFont.Size, style, currentFont.Unit)

        dg.Update()
    End Sub

    ''' <summary>
    ''' Shows the message at once. A background thread clears and hides the control after 3 seconds
    ''' without blocking the caller.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub ShowToast(ByRef ctrl As Control, message As String)
        ctrl.Text = message
        ctrl.Visible = True
        Dim th = New Threading.Thread(AddressOf HideToast)
        th.Start(ctrl)
    End Sub

    Private Sub HideToast(ctrl As Control)
        Threading.Thread.Sleep(3000)
        ctrl.Text = ""
        ctrl.Visible = False
    End Sub

    ''' <summary>
    '''  Gez o Datatable para a sintaxe em HTML
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="borderPx">Padrão: 0</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Function ToHTML(dt As DataTable, Optional borderPx As Integer = 0) As String
        ' Emits a header row of column names and then one row per data row, with every text
        ' HTML-encoded. Cell values come from the row's Try lookup and are turned into strings
        ' with Convert.ToString.
        Dim sb = New Text.StringBuilder()
        sb.AppendLine("<table border='{0}'>".FormatWith(borderPx))

        sb.Append("<tr>")
        For Each col As DataColumn In dt.Columns
            sb.AppendFormat("<td>{0}</td>", Net.WebUtility.HtmlEncode(col.ColumnName))
        Next
        sb.AppendLine("</tr>")

        For Each row As DataRow In dt.Rows
            sb.Append("<tr>")
            For Each col As DataColumn In dt.Columns
                Dim val = row.[Try](col.ColumnName)
                sb.AppendFormat("<td>{0}</td>", Net.WebUtility.HtmlEncode(Convert.ToString(val)))
            Next
            sb.AppendLine("</tr>")
        Next
        sb.AppendLine("</table>")

        Return sb.ToString()
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Function ToASCII(value As String) As String
        ' Concatenates each character's code with no separator, so "AB" gives "6566".
        Dim result = value.Select(Function(x) Convert.ToInt32(x))
        Return String.Join("", result)
    End Function

    ''' <summary>
    ''' Copies item2 into item1 in place, so item2's values overwrite those of shared keys.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub Merge(Of Tkey, TValue)(ByRef item1 As Dictionary(Of Tkey, TValue), item2 As Dictionary(Of Tkey, TValue))
        For Each kvp In item2
            item1.Item(kvp.Key) = kvp.Value
        Next
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub RemoveCurrentRow(dg As DataGridView)
        If dg.CurrentRow Is Nothing Then : Return : End If
        dg.Rows.Remove(dg.CurrentRow)
        dg.Update()
    End Sub

    ''' <summary>
    ''' Este método é usado para particionar textos muito grandes. 
    ''' <para>O retorno contendo os pedaços do texto original, ao juntar os itens da lista, o texto original será reconstituido na íntegra.</para>
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="charsCountLimitForEachItem"></param>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension> _
    Public Function MidToList(text As String, charsCountLimitForEachItem As Integer) As List(Of String)
        ' When the text fits the limit, it comes back as a single piece.
        Dim charsCount = text.Length

        If charsCount <= charsCountLimitForEachItem Then
            Return {text}.ToList()
        End If

        Dim pontuationChars = {"!"c, "?"c, "."c}
        ' mediumItemsCount is the number of pieces a straight cut would give. A piece may end
        ' early at punctuation only while fewer than that many minus one pieces exist. For
        ' example, with 25 characters and a limit of 10 it is 3. A first window with "." at
        ' position 5 gives a 5-character piece, a second with "?" at its ninth character gives 9,
        ' and then full 10-character windows follow, giving pieces of 5, 9, 10 and 1.
        Dim mediumItemsCount = Math.Ceiling(charsCount / charsCountLimitForEachItem)
        Dim charPointer = 0
        Dim result = New List(Of String)


        ' Each piece ends after its last punctuation mark, if it has one before its end; the
        ' pointer moves on by the piece's length until the whole text is taken.
        Do While charPointer < charsCount
            Dim rpItemValue = TryMid(text, charPointer + 1, charsCountLimitForEachItem)
            Dim lastokCharIndex = rpItemValue.LastIndexOfAny(pontuationChars) + 1
            If lastokCharIndex > 0 AndAlso lastokCharIndex < charsCountLimitForEachItem AndAlso result.Count() + 1 < mediumItemsCount Then
                result.Add(TryMid(text, charPointer + 1, lastokCharIndex))
                charPointer += lastokCharIndex
            Else
                result.Add(rpItemValue)
                charPointer += charsCountLimitForEachItem
            End If
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Builds a one-sheet workbook: a header row of centered column names, then one left-aligned
    ''' row per data row with values read through DataRows.Try. It returns the workbook's bytes.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ExportToNewByteArrayExcel(dt As System.Data.DataTable) As Byte()
        Dim excel As New ManageExcel.PretyXLS
        excel.CreatSingleShet("Shet1")
        Dim headers As New List(Of ManageExcel.PretyXLS.Cell)
        For Each column As DataColumn In dt.Columns
            headers.Add(New ManageExcel.PretyXLS.Cell(column.ColumnName, 1, 64, NPOI.SS.UserModel.HorizontalAlignment.CENTER))
        Next
        excel.AddRow(headers.ToArray, 12, 0)

        For Each row As DataRow In dt.Rows
            Dim values As New List(Of ManageExcel.PretyXLS.Cell)
            For Each column As DataColumn In dt.Columns
                values.Add(New ManageExcel.PretyXLS.Cell(InovarMais.Core.Extensions.Data.DataRows.Try(row, column.ColumnName), 1, 64, NPOI.SS.UserModel.HorizontalAlignment.LEFT))
            Next
            excel.AddRow(values.ToArray, 12, 0)
        Next

        Return excel.AsByteArray
    End Function

End Module

End Namespace
