' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): list controls.
Imports System.ComponentModel

Namespace Forms

    ' Binds to a DataTable, a DataView or any IEnumerable (List(Of T), List(Of KeyValuePair), ...), read live.
    ' Members are resolved through TypeDescriptor: DataRowView columns, or public properties of the items.
    Public Class ListControl
        Inherits Control

        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        Private _selectedIndex As Integer = -1
        Private ReadOnly _items As ObjectCollection

        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler

        Public Sub New()
            _items = New ObjectCollection(Me)
        End Sub

        Public ReadOnly Property Items As ObjectCollection
            Get
                Return _items
            End Get
        End Property

        ' Assigning a source selects its first item (or none) and raises the change events.
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                ChangeSelection(If(ItemCount() > 0, 0, -1), True)
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = If(value, "")
            End Set
        End Property

        ' Changing it changes what SelectedValue gives, so SelectedValueChanged is raised when an item is selected.
        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                value = If(value, "")
                If value = _valueMember Then Return
                _valueMember = value
                If SelectedIndex >= 0 Then OnSelectedValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                If _selectedIndex >= ItemCount() Then Return -1
                Return _selectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= ItemCount() Then Throw New ArgumentOutOfRangeException("value")
                ChangeSelection(value, False)
            End Set
        End Property

        Public ReadOnly Property SelectedItem As Object
            Get
                Dim i As Integer = SelectedIndex
                Return If(i < 0, Nothing, ItemAt(i))
            End Get
        End Property

        ' The ValueMember of the selected item; selecting by value takes the first item whose value equals it,
        ' or no item (-1) when none does.
        Public Property SelectedValue As Object
            Get
                Dim i As Integer = SelectedIndex
                Return If(i < 0, Nothing, GetItemValue(ItemAt(i)))
            End Get
            Set(ByVal value As Object)
                Dim found As Integer = -1
                For i As Integer = 0 To ItemCount() - 1
                    Dim item As Object = ItemAt(i)
                    If ValueEquals(GetItemValue(item), value, TypeOf item Is DataRowView) Then found = i : Exit For
                Next
                ChangeSelection(found, False)
            End Set
        End Property

        Public Function GetItemText(ByVal item As Object) As String
            Dim v As Object = GetMember(item, _displayMember)
            Return If(v Is Nothing OrElse v Is DBNull.Value, "", v.ToString())
        End Function

        Public Function GetItemValue(ByVal item As Object) As Object
            Return GetMember(item, _valueMember)
        End Function

        Protected Overridable Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Protected Overridable Sub OnSelectedValueChanged(ByVal e As EventArgs)
            RaiseEvent SelectedValueChanged(Me, e)
        End Sub

        Private Sub ChangeSelection(ByVal index As Integer, ByVal force As Boolean)
            If Not force AndAlso index = SelectedIndex Then Return
            _selectedIndex = index
            OnSelectedValueChanged(EventArgs.Empty)
            OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        ' The bound items as they are now (DataTable through its DefaultView), or the items added by hand.
        Friend Function BoundList() As IList
            If _dataSource Is Nothing Then Return _items.Unbound
            If TypeOf _dataSource Is DataTable Then Return DirectCast(_dataSource, DataTable).DefaultView
            If TypeOf _dataSource Is DataSet Then
                Dim ds = DirectCast(_dataSource, DataSet)
                Return If(ds.Tables.Count > 0, ds.Tables(0).DefaultView, New ArrayList())
            End If
            If TypeOf _dataSource Is IList Then Return DirectCast(_dataSource, IList)
            If TypeOf _dataSource Is IListSource Then Return DirectCast(_dataSource, IListSource).GetList()
            If TypeOf _dataSource Is IEnumerable Then Return New ArrayList(DirectCast(_dataSource, IEnumerable).Cast(Of Object)().ToArray())
            Return New ArrayList()
        End Function

        Friend Function ItemCount() As Integer
            Return BoundList().Count
        End Function

        Friend Function ItemAt(ByVal index As Integer) As Object
            Return BoundList()(index)
        End Function

        Private Shared Function GetMember(ByVal item As Object, ByVal member As String) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(member) Then Return item
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(member, True)
            If prop Is Nothing Then Return item
            Return prop.GetValue(item)
        End Function

        ' Equals; for rows of a table the wanted value is first converted to the column's type (as a DataView lookup does).
        Private Shared Function ValueEquals(ByVal itemValue As Object, ByVal wanted As Object, ByVal convert As Boolean) As Boolean
            If itemValue Is Nothing OrElse wanted Is Nothing Then Return itemValue Is Nothing AndAlso wanted Is Nothing
            If itemValue.Equals(wanted) Then Return True
            If convert AndAlso TypeOf itemValue Is IConvertible AndAlso TypeOf wanted Is IConvertible AndAlso Not TypeOf itemValue Is DBNull Then
                Try
                    Return itemValue.Equals(System.Convert.ChangeType(wanted, itemValue.GetType(), Globalization.CultureInfo.InvariantCulture))
                Catch
                End Try
            End If
            Return False
        End Function

        Public Class ObjectCollection
            Implements IEnumerable

            Private ReadOnly _owner As ListControl
            Friend ReadOnly Unbound As New ArrayList()

            Friend Sub New(ByVal owner As ListControl)
                _owner = owner
            End Sub

            Public ReadOnly Property Count As Integer
                Get
                    Return _owner.ItemCount()
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As Object
                Get
                    Return _owner.ItemAt(index)
                End Get
            End Property

            Public Function Add(ByVal item As Object) As Integer
                ' Throws InvalidOperationException while bound, whereas the Windows Forms ComboBox
                ' throws ArgumentException in that case.
                If _owner.DataSource IsNot Nothing Then Throw New InvalidOperationException("Items cannot be added while DataSource is set.")
                Return Unbound.Add(item)
            End Function

            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return _owner.BoundList().GetEnumerator()
            End Function
        End Class
    End Class

    Public Class ComboBox
        Inherits ListControl

        Public Property DropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDown
        Public Property DropDownWidth As Integer
        Public Property FormattingEnabled As Boolean
    End Class

    Public Class ListBox
        Inherits ListControl
    End Class

    Public Class CheckedListBox
        Inherits ListBox

        ''' <summary>
        ''' Nothing in this stub adds to this list, so CheckedItems is always empty; the library's
        ''' CheckedListBox fills it as items are checked.
        ''' </summary>
        Private ReadOnly _checked As New List(Of Object)

        ' The checked items, in list order.
        Public ReadOnly Property CheckedItems As IList
            Get
                Dim result As New ArrayList()
                For Each item As Object In Items
                    If _checked.Contains(item) Then result.Add(item)
                Next
                Return result
            End Get
        End Property
    End Class

    Public Class ColumnHeader
        Public Property Text As String = ""
    End Class

    Public Class ListViewItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            SubItems.Add(New ListViewSubItem() With {.Text = text})
        End Sub

        ' The first sub-item is the item's own text.
        Public ReadOnly Property SubItems As New List(Of ListViewSubItem)

        Public Class ListViewSubItem
            Public Property Text As String = ""
        End Class
    End Class

    Public Class ListViewPanelItem
        Inherits ListViewItem

        Public Property Panel As Control
    End Class

    Public Class ListView
        Inherits Control

        Public ReadOnly Property Items As New List(Of ListViewItem)
        Public ReadOnly Property Columns As New List(Of ColumnHeader)
    End Class

End Namespace
