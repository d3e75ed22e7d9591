Namespace Bus

    ''' <summary>
    ''' Something the bus can route to: messages reach it when their Source equals its Identity.
    ''' </summary>
    Public Interface IHaveAnIdentity
        ReadOnly Property Identity As String
    End Interface

End Namespace
