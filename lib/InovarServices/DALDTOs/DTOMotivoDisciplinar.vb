Namespace DALDTOs

    ''' <summary>
    ''' A disciplinary motive of a school. A PK of 0 marks one that is not yet saved.
    ''' </summary>
    Public Class DTOMotivoDisciplinar
        Public Property PK_MotivoDisciplinar As Integer
        Public Property Codigo As String = ""
        Public Property Descricao As String = ""
    End Class

End Namespace
