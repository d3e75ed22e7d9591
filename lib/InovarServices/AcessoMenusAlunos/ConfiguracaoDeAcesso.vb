Namespace AcessoMenusAlunos

    ''' <summary>What the signed-in user may do on a student screen; set by the host.</summary>
    Public Class ConfiguracaoDeAcesso
        Public Property PCriar As Boolean
        Public Property PEditar As Boolean
        Public Property PApagar As Boolean
    End Class

End Namespace
