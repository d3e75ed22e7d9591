Namespace DALDTOs

    Public Class DTOProfessores
        Public Property PK_Professor As Integer
        Public Property Nome As String = ""
        Public Property NomeReduzido As String = ""
        ''' <summary>
        ''' These two fields are Nothing when their column is NULL. The names become "" instead.
        ''' </summary>
        Public Property NumeroContribuinte As String
        Public Property Telefone As String
    End Class

End Namespace
