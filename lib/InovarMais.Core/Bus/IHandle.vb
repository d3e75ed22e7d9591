Namespace Bus

    ''' <summary>
    ''' Reacts to the messages of type T published with its identity as source.
    ''' </summary>
    Public Interface IHandle(Of T As MessageBase)
        Inherits IHaveAnIdentity

        Sub React(ByVal message As T)
    End Interface

End Namespace
