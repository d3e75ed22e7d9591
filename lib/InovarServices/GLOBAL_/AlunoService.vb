Imports InovarDal
Imports InovarDal.DALIDENT
Imports InovarServices.Extensions

Namespace GLOBAL_

    Public Class AlunoService

        ''' <summary>Process number and name of the student; an empty one when it does not exist.</summary>
        Public Function DaDadosAlunoPeloPK(pkAluno As Integer) As IdentAluno
            Dim tabela = Db.Query("SELECT numero_processo, nome FROM aluno WHERE id = @p0", pkAluno)
            If tabela.Rows.Count = 0 Then Return New IdentAluno()
            Return New IdentAluno With {.NumeroProcesso = tabela.Rows(0).Inteiro("numero_processo"), .Nome = tabela.Rows(0).Texto("nome")}
        End Function

    End Class

End Namespace
