Namespace Bus

    ''' <summary>
    ''' A message carrying the identity of whoever it is meant for.
    ''' </summary>
    Public MustInherit Class MessageBase

        Private ReadOnly _source As String

        Protected Sub New(ByVal source As String)
            _source = source
        End Sub

        Public ReadOnly Property Source As String
            Get
                Return _source
            End Get
        End Property

    End Class

End Namespace
