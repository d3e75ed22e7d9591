Namespace DALDTOs

    ''' <summary>
    ''' A disciplinary measure of a school. A PK of 0 marks one that is not yet saved.
    ''' </summary>
    Public Class DTOPenaDisciplinar
        Public Property PK_PenaDisciplinar As Integer
        Public Property Codigo As String = ""
        Public Property Descricao As String = ""
    End Class

End Namespace
