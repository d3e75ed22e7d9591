Namespace DataStructRegular

    ''' <summary>
    ''' Behaviour settings of a class: whether teachers may show a record to the guardian, whether
    ''' records may be forwarded to school management (and to which addresses), and its grades.
    ''' </summary>
    Public Class ConfigTurmaComportamento
        Public Property DocentePublicaComportamento As Boolean
        Public Property DisponiblizaEnderecos As Boolean
        Public Property EnderecosDirecao As New List(Of String)
        Public Property Graus As New List(Of GrauComportamento)

        Public Function GetGraus() As IEnumerable(Of GrauComportamento)
            Return Graus
        End Function

        Public Class GrauComportamento
            Public Property Grau As Integer
            Public Property Descricao As String = ""
            Public Property Positiva As Boolean
            Public Property Ativo As Boolean
        End Class
    End Class

End Namespace
