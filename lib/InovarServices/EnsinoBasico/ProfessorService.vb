Imports InovarDal
Imports InovarServices.DALDTOs
Imports InovarServices.Extensions

Namespace EnsinoBasico

    Public Class ProfessorService

        ''' <summary>The school's teachers by name; only the active ones when apenasAtivos.</summary>
        Public Function DaListaProfessores(idEscola As Integer, apenasAtivos As Boolean) As List(Of DTOProfessores)
            Dim lista As New List(Of DTOProfessores)
            For Each row As DataRow In Db.Query("SELECT id, nome, nome_reduzido, numero_contribuinte, telefone FROM professor " &
                                                "WHERE escola_id = @p0 AND (ativo OR NOT @p1) ORDER BY nome", idEscola, apenasAtivos).Rows
                lista.Add(New DTOProfessores With {
                    .PK_Professor = row.Inteiro("id"),
                    .Nome = row.Texto("nome"),
                    .NomeReduzido = row.Texto("nome_reduzido"),
                    .NumeroContribuinte = If(row.IsNull("numero_contribuinte"), Nothing, row.Texto("numero_contribuinte")),
                    .Telefone = If(row.IsNull("telefone"), Nothing, row.Texto("telefone"))})
            Next
            Return lista
        End Function

        ''' <summary>Keys of the teachers the coordinator coordinates in the school year.</summary>
        Public Function DaListaPKProfessoresParaCoordenador(pkProfessorCoordenador As Integer, anoLetivo As Integer) As List(Of Integer)
            Return (From row As DataRow In Db.Query("SELECT professor_id FROM professor_coordenacao WHERE coordenador_id = @p0 AND ano_letivo = @p1 ORDER BY professor_id",
                                                    pkProfessorCoordenador, anoLetivo).Rows
                    Select row.Inteiro("professor_id")).ToList()
        End Function

        ''' <summary>The teacher's short name; when it has none and gera, one made from the full name.</summary>
        Public Function DaNomeReduzidoProfessorOuGera(pkProfessor As Integer, gera As Boolean) As String
            Dim tabela = Db.Query("SELECT nome, nome_reduzido FROM professor WHERE id = @p0", pkProfessor)
            If tabela.Rows.Count = 0 Then Return ""
            Dim nomeReduzido = tabela.Rows(0).Texto("nome_reduzido").Trim()
            If nomeReduzido = "" AndAlso gera Then nomeReduzido = GeraNomeReduzido(tabela.Rows(0).Texto("nome"))
            Return nomeReduzido
        End Function

        ''' <summary>First and last name: "Carla Sofia Pereira Dias" gives "Carla Dias".</summary>
        Friend Shared Function GeraNomeReduzido(nome As String) As String
            Dim partes = If(nome, "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If partes.Length <= 1 Then Return If(nome, "").Trim()
            Return partes(0) & " " & partes(partes.Length - 1)
        End Function

        ''' <summary>Names of the recipients of a guardian message ("" when none is named).</summary>
        Public Function ListarDestinatariosDoRegistoDT(pkRegistoDT As Integer) As String
            Dim nomes = From row As DataRow In Db.Query("SELECT DISTINCT nome FROM registo_dt_destinatario WHERE registo_dt_id = @p0 AND nome IS NOT NULL AND nome <> '' ORDER BY nome", pkRegistoDT).Rows
                        Select row.Texto("nome")
            Return String.Join(", ", nomes)
        End Function

    End Class

End Namespace
