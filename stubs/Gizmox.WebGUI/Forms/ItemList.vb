' Part of the stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering).
Namespace Forms

    ' What the framework's collections share: Count, an index and For Each over their items.
    Public MustInherit Class ItemList(Of T)
        Implements IEnumerable(Of T)

        Protected ReadOnly _items As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

End Namespace
