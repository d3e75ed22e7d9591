Imports System.Globalization
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports InovarDal
Imports InovarDal.DataStructRegular
Imports InovarMais.Core.Shared
Imports InovarServices.DALDTOs
Imports InovarServices.EnsinoBasico
Imports InovarServices.Extensions

Namespace GLOBAL_

    ''' <summary>Behaviour records of enrolments, the class settings they use and the e-mails about them.</summary>
    Public Class ComportamentoAlunoService

        ''' <summary>Which guardian addresses to use (or exist): personal and/or institutional.</summary>
        Public Class TipoEmails
            ''' <summary>
            ''' GetTipoEmailsEE sets each flag when the stored address of that kind is not blank,
            ''' and EnviaEmailParaEE reads the flags as the kinds of address to send to.
            ''' </summary>
            Public Property Pessoal As Boolean
            Public Property Institucional As Boolean
        End Class

        Private Const SelectComportamentos As String =
            "SELECT c.id, c.matricula_id, c.professor_id, c.disciplina_id, c.app_item, c.data, c.hora_inicio, c.hora_termo, c.texto, " &
            "c.grau, c.grau_descricao, c.grau_positivo, c.disponivel_ee, c.conhecimento_direcao, c.registo_dt_id, c.registo_disciplinar_id, " &
            "m.aluno_id, m.turma_id, t.ano_letivo, p.nome AS professor_nome, p.nome_reduzido, d.nome AS disciplina " &
            "FROM comportamento c " &
            "JOIN matricula m ON m.id = c.matricula_id " &
            "JOIN turma t ON t.id = m.turma_id " &
            "JOIN professor p ON p.id = c.professor_id " &
            "JOIN disciplina d ON d.id = c.disciplina_id "

        Private Shared Function Comportamentos(filtroEOrdem As String, ParamArray valores() As Object) As List(Of DTOComportamentoAluno)
            Dim lista As New List(Of DTOComportamentoAluno)
            For Each row As DataRow In Db.Query(SelectComportamentos & filtroEOrdem, valores).Rows
                ' When the teacher has no stored short name (blank or whitespace), one is
                ' generated from the full name so the DTO still has a name to show.
                Dim nomeReduzido = row.Texto("nome_reduzido")
                If nomeReduzido.Trim() = "" Then nomeReduzido = ProfessorService.GeraNomeReduzido(row.Texto("professor_nome"))
                ' app_item is stored as an integer and is cast back to the AppItem enum.
                lista.Add(New DTOComportamentoAluno With {
                    .Pk_MatriculaComportamentoAluno = row.Inteiro("id"),
                    .Fk_Matricula = row.Inteiro("matricula_id"),
                    .Fk_Professor = row.Inteiro("professor_id"),
                    .FK_Disciplina = row.Inteiro("disciplina_id"),
                    .FK_Aluno = row.Inteiro("aluno_id"),
                    .FK_Turma = row.Inteiro("turma_id"),
                    .AnoLetivo = row.Inteiro("ano_letivo"),
                    .AppItem = CType(row.Inteiro("app_item"), AppItem),
                    .Data = row.Data("data"),
                    .HoraInicio = row.Texto("hora_inicio"),
                    .HoraTermo = row.Texto("hora_termo"),
                    .Comportamento = row.Texto("texto"),
                    .Grau = row.Inteiro("grau"),
                    .Grau_Descricao = row.Texto("grau_descricao"),
                    .Grau_Positivo = row.Booleano("grau_positivo"),
                    .DisponivelEE = row.Booleano("disponivel_ee"),
                    .ConhecimentoDirecao = row.Booleano("conhecimento_direcao"),
                    .Fk_RegistoDT = row.Inteiro("registo_dt_id"),
                    .FK_RegistoDisciplinar = row.Inteiro("registo_disciplinar_id"),
                    .ProfessorNomeReduzido = nomeReduzido,
                    .Nome_Disciplina = row.Texto("disciplina")})
            Next
            Return lista
        End Function

        ''' <summary>All behaviour records of the enrolment (every subject and teacher), newest first.</summary>
        Public Function GetComportamentosAluno(appItem As AppItem, pkMatricula As Integer) As List(Of DTOComportamentoAluno)
            ' Filtering on app_item leaves out records of another AppItem for the same enrolment.
            ' Ties on date and start time fall back to id, so the order is stable.
            Return Comportamentos("WHERE c.matricula_id = @p0 AND c.app_item = @p1 ORDER BY c.data DESC, c.hora_inicio DESC, c.id DESC", pkMatricula, appItem)
        End Function

        ''' <summary>The enrolment's records forwarded to school management that no action holds, less those in idsToIgnore.</summary>
        Public Function GetComportamentosAlunoConhecimentoDirecao(appItem As AppItem, pkMatricula As Integer, idsToIgnore As List(Of Integer)) As List(Of DTOComportamentoAluno)
            ' A Nothing list becomes an empty array so @p2 is always an array. With an empty
            ' array, c.id = ANY(@p2) is false for every row, so NOT(...) excludes nothing.
            Dim ignorar As Integer() = If(idsToIgnore Is Nothing, New Integer() {}, idsToIgnore.ToArray())
            ' registo_disciplinar_id IS NULL keeps only records not yet tied to a disciplinary
            ' action. The boolean column conhecimento_direcao is used directly as a condition.
            Return Comportamentos("WHERE c.matricula_id = @p0 AND c.app_item = @p1 AND c.conhecimento_direcao AND c.registo_disciplinar_id IS NULL AND NOT (c.id = ANY(@p2)) " &
                                  "ORDER BY c.data DESC, c.hora_inicio DESC, c.id DESC", pkMatricula, appItem, ignorar)
        End Function

        ''' <summary>The records linked to the disciplinary record.</summary>
        Public Function GetComportamentosAcaoDisciplinar(pkRegistoDisciplinar As Integer) As List(Of DTOComportamentoAluno)
            ' Oldest first, unlike the enrolment listings, with the same date, start time and id
            ' tie-breaking.
            Return Comportamentos("WHERE c.registo_disciplinar_id = @p0 ORDER BY c.data, c.hora_inicio, c.id", pkRegistoDisciplinar)
        End Function

        ''' <summary>True when the enrolment line is marked "NF" (does not attend the subject).</summary>
        Public Function CheckIfIsNFBasico(pkLinhaMatricula As Integer) As Boolean
            ' If Db.Scalar returns Nothing, for example when no line has that id, the If turns it
            ' into False.
            Return CBool(If(Db.Scalar("SELECT nao_frequenta FROM matricula_linha WHERE id = @p0", pkLinhaMatricula), False))
        End Function

        ''' <summary>
        ''' The flag change and its log entry, "disponibilizar ao EE" or "retirar ao EE", are
        ''' written through the same conn in one Db.EmTransacao call.
        ''' </summary>
        Public Sub GravaDisponibilidadeDoComportamentoParaEncarregadoEducacao(pk As Integer, disponivel As Boolean, user As String, ip As String)
            Db.EmTransacao(Sub(conn)
                               Db.Execute(conn, "UPDATE comportamento SET disponivel_ee = @p1 WHERE id = @p0", pk, disponivel)
                               RegistaOperacao(conn, user, ip, If(disponivel, "disponibilizar ao EE", "retirar ao EE"), "comportamento", pk)
                           End Sub)
        End Sub

        ''' <summary>
        ''' The delete and the "apagar" log entry share one Db.EmTransacao call. A pk that matches
        ''' no row still gets a log entry, because Execute's row count is not checked.
        ''' </summary>
        Public Sub ApagaComportamentoAluno(pk As Integer, user As String, ip As String)
            Db.EmTransacao(Sub(conn)
                               Db.Execute(conn, "DELETE FROM comportamento WHERE id = @p0", pk)
                               RegistaOperacao(conn, user, ip, "apagar", "comportamento", pk)
                           End Sub)
        End Sub

        ''' <summary>Which e-mail addresses the guardian of the enrolment's student has.</summary>
        Public Function GetTipoEmailsEE(appItem As AppItem, fkMatricula As Integer) As TipoEmails
            ' Both flags stay False when the enrolment does not exist.
            Dim tipos As New TipoEmails()
            Dim tabela = Db.Query("SELECT al.ee_email_pessoal, al.ee_email_institucional FROM matricula m JOIN aluno al ON al.id = m.aluno_id WHERE m.id = @p0", fkMatricula)
            If tabela.Rows.Count > 0 Then
                ' An address made only of spaces counts as missing.
                tipos.Pessoal = tabela.Rows(0).Texto("ee_email_pessoal").Trim() <> ""
                tipos.Institucional = tabela.Rows(0).Texto("ee_email_institucional").Trim() <> ""
            End If
            Return tipos
        End Function

        ''' <summary>
        ''' Sends the behaviour to the guardian's addresses chosen in tipos, through the school's SMTP
        ''' server, then records who sent it to whom and marks the behaviour as sent (and visible to the
        ''' guardian). Returns "" on success, else the reason it was not sent.
        ''' </summary>
        Public Function EnviaEmailParaEE(comp As DTOComportamentoAluno, pkProfessor As Integer, emailEscola As String,
                                         smtp As String, loginSmtp As String, passwSmtp As String, portaSmtp As String, ssl As Boolean,
                                         idUtilizador As Integer, tipoUtilizador As Integer, user As String, ip As String,
                                         tipos As TipoEmails, assunto As String, textoFinal As String) As String
            ' The enrolment row supplies the guardian's name and addresses for the recipients, and
            ' the student and class for the message body.
            Dim aluno = DadosAluno(comp.Fk_Matricula)
            If aluno Is Nothing Then Return "Matrícula inválida."

            ' (name, address, kind) of each recipient
            Dim destinatarios As New List(Of Tuple(Of String, String, String))
            ' A kind of address is used only when tipos asks for it and the stored address is not
            ' blank. tipos = Nothing selects no kind, so the method then returns the no-address
            ' message.
            If tipos IsNot Nothing AndAlso tipos.Pessoal AndAlso aluno.Texto("ee_email_pessoal").Trim() <> "" Then
                destinatarios.Add(Tuple.Create(aluno.Texto("ee_nome"), aluno.Texto("ee_email_pessoal").Trim(), "pessoal"))
            End If
            If tipos IsNot Nothing AndAlso tipos.Institucional AndAlso aluno.Texto("ee_email_institucional").Trim() <> "" Then
                destinatarios.Add(Tuple.Create(aluno.Texto("ee_nome"), aluno.Texto("ee_email_institucional").Trim(), "institucional"))
            End If
            ' Example: tipos with only Pessoal true and a blank personal address gives no
            ' recipients, and this message is returned before any mail is sent or row is written.
            If destinatarios.Count = 0 Then Return "O encarregado de educação não tem endereço de correio eletrónico."

            ' Body: a fixed greeting, then the DescreveComportamento block with the teacher's
            ' short name, then textoFinal as its own paragraph when it is not blank.
            Dim texto As New StringBuilder()
            texto.AppendLine("Exmo(a). Sr(a). Encarregado(a) de Educação,")
            texto.AppendLine()
            texto.AppendLine("Foi registado o seguinte comportamento do seu educando:")
            texto.AppendLine()
            texto.Append(DescreveComportamento(aluno, comp.Nome_Disciplina, comp.ProfessorNomeReduzido, comp.Data, comp.HoraInicio, comp.HoraTermo,
                                              comp.Grau, comp.Grau_Descricao, comp.Comportamento))
            If Not String.IsNullOrWhiteSpace(textoFinal) Then
                texto.AppendLine()
                texto.AppendLine(textoFinal)
            End If

            ' ParsePorta turns the text port into a number. All recipients go on the To list of a
            ' single message.
            Dim erro = EnviaEmail(smtp, ParsePorta(portaSmtp), loginSmtp, passwSmtp, ssl, emailEscola,
                                  destinatarios.Select(Function(d) d.Item2), assunto, texto.ToString())
            ' The database is written only after a successful send. A failed send leaves the
            ' behaviour unmarked and adds no registo_dt row.
            If erro <> "" Then Return erro

            ' The log header, one recipient row per address, the behaviour update and the
            ' operation log all go through the same conn in one Db.EmTransacao call.
            Db.EmTransacao(Sub(conn)
                               ' The stored text is exactly the body that was mailed. A Nothing
                               ' subject is stored as "". RETURNING id gives the new header's key
                               ' for the rows below.
                               Dim pkRegistoDT = CInt(Db.Scalar(conn, "INSERT INTO registo_dt (enviado_em, assunto, texto, utilizador_id, tipo_utilizador, utilizador_nome, professor_id, ip) " &
                                                                "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7) RETURNING id",
                                                                Date.Now, If(assunto, ""), texto.ToString(), idUtilizador, tipoUtilizador, user, NuloSeZero(pkProfessor), ip))
                               For Each d In destinatarios
                                   ' A blank guardian name is stored as Nothing (NULL). tipo holds
                                   ' "pessoal" or "institucional" from the tuple.
                                   Db.Execute(conn, "INSERT INTO registo_dt_destinatario (registo_dt_id, nome, email, tipo) VALUES (@p0, @p1, @p2, @p3)",
                                              pkRegistoDT, If(d.Item1 = "", Nothing, d.Item1), d.Item2, d.Item3)
                               Next
                               ' Linking the record to the registo_dt row also sets disponivel_ee
                               ' to true, so a behaviour sent by mail becomes visible to the
                               ' guardian even if it was hidden before.
                               Db.Execute(conn, "UPDATE comportamento SET registo_dt_id = @p1, disponivel_ee = true WHERE id = @p0",
                                          comp.Pk_MatriculaComportamentoAluno, pkRegistoDT)
                               RegistaOperacao(conn, user, ip, "enviar ao EE", "comportamento", comp.Pk_MatriculaComportamentoAluno)
                               ' comp is changed in place so the caller sees the new link and
                               ' visibility without reloading.
                               comp.Fk_RegistoDT = pkRegistoDT
                               comp.DisponivelEE = True
                           End Sub)
            ' "" tells the caller that both the send and the database writes went through.
            Return ""
        End Function

        ''' <summary>
        ''' Tells school management (the class's management addresses) about a new, changed or deleted
        ''' behaviour. Returns "" on success, else the reason it was not sent.
        ''' </summary>
        Public Function SendEmailToDirecao(dto As DTOComportamentoEmailDirecao) As String
            ' Unlike EnviaEmailParaEE, this method writes nothing to the database. It only
            ' composes and sends the notice.
            Dim aluno = DadosAluno(dto.PkMatricula)
            If aluno Is Nothing Then Return "Matrícula inválida."

            ' The settings are dto.CComportamento when given. Otherwise they are loaded for
            ' dto.PkTurma, or for the enrolment's own class when PkTurma is 0 or less. Example:
            ' PkTurma 0 on an enrolment in class 42 loads class 42's management addresses.
            Dim config = If(dto.CComportamento, CarregaConfig(If(dto.PkTurma > 0, dto.PkTurma, aluno.Inteiro("turma_id"))))
            ' Without a single management address, nothing is sent and this message is returned.
            If config.EnderecosDirecao.Count = 0 Then Return "A turma não tem endereços de correio eletrónico da direção definidos."

            Dim nomeDisciplina = dto.NomeDisciplina
            If String.IsNullOrWhiteSpace(nomeDisciplina) Then
                ' The subject name is looked up only when the DTO brings none. An unknown
                ' PkDisciplina leaves it as "".
                nomeDisciplina = CStr(If(Db.Scalar("SELECT nome FROM disciplina WHERE id = @p0", dto.PkDisciplina), ""))
            End If
            ' The grade's description comes from the class's grade list matching dto.Grau. With no
            ' match, the body shows the grade number without a description.
            Dim grau = config.GetGraus().FirstOrDefault(Function(g) g.Grau = dto.Grau)

            ' IsDeleted takes precedence over IsNew, so a DTO with both true is reported as
            ' deleted.
            Dim estado = If(dto.IsDeleted, "apagado", If(dto.IsNew, "novo", "alterado"))
            ' Example: a changed record in year "7º ano", class "A" gives the subject "Registo de
            ' comportamento alterado - <student name> (7º ano A)".
            Dim assunto = String.Format("Registo de comportamento {0} - {1} ({2} {3})", estado, aluno.Texto("nome"), aluno.Texto("turma_ano"), aluno.Texto("turma"))

            Dim texto As New StringBuilder()
            If dto.IsDeleted Then
                texto.AppendLine("Foi apagado o seguinte registo de comportamento, que tinha sido dado a conhecer à direção:")
            ElseIf dto.IsNew Then
                texto.AppendLine("Foi registado o seguinte comportamento, com conhecimento à direção:")
            Else
                texto.AppendLine("Foi alterado o seguinte registo de comportamento, que tinha sido dado a conhecer à direção:")
            End If
            texto.AppendLine()
            ' The teacher line is left out by passing Nothing. The user who made the change is
            ' added after the block instead.
            texto.Append(DescreveComportamento(aluno, nomeDisciplina, Nothing, dto.DataOcorrencia, dto.HoraInicio, dto.HoraFim,
                                              dto.Grau, If(grau Is Nothing, "", grau.Descricao), dto.Comportamento))
            texto.AppendLine()
            texto.AppendLine("Por: " & dto.NomeUser)

            ' The sender is the school's address from the enrolment. The port is already an
            ' integer here, and every management address goes on one message.
            Return EnviaEmail(dto.EmailSMTP, dto.EmailPortaSMTP, dto.EmailLoginSMTP, dto.EmailPasswSMTP, dto.EmailEnableSSL, aluno.Texto("escola_email"),
                              config.EnderecosDirecao, assunto, texto.ToString())
        End Function

        ''' <summary>
        ''' The dates a behaviour of the enrolment may have: within the school year and within the
        ''' enrolment and enrolment line (0 = none) where they have start or end dates.
        ''' </summary>
        Public Function GetDataMinMaxParaRegisto(appItem As AppItem, anoLetivo As Integer, fkMatricula As Integer, pkLinhaMatricula As Integer) As Tuple(Of Date, Date)
            ' GREATEST and LEAST ignore NULL arguments. A LEFT JOIN with no match (for example
            ' pkLinhaMatricula 0) or NULL enrolment or line dates therefore leaves only the
            ' school-year bound. Example: a year from 15-09 to 30-06 and a line starting 06-01
            ' gives 06-01 to 30-06.
            Dim tabela = Db.Query("SELECT GREATEST(a.inicio_1p, m.data_inicio, l.data_inicio) AS minimo, LEAST(a.fim_3p, m.data_fim, l.data_fim) AS maximo " &
                                  "FROM ano_letivo a LEFT JOIN matricula m ON m.id = @p1 LEFT JOIN matricula_linha l ON l.id = @p2 WHERE a.ano = @p0",
                                  anoLetivo, fkMatricula, pkLinhaMatricula)
            ' An unknown school year gives the widest possible range, so no limit applies.
            If tabela.Rows.Count = 0 Then Return Tuple.Create(Date.MinValue, Date.MaxValue)
            Return Tuple.Create(tabela.Rows(0).Data("minimo"), tabela.Rows(0).Data("maximo"))
        End Function

        ''' <summary>The class's behaviour settings; an empty one when the class has none.</summary>
        Public Function GetConfigDadosExtraTurmaComportamento(appItem As AppItem, pkTurma As Integer) As ConfigTurmaComportamento
            Return CarregaConfig(pkTurma)
        End Function

        ''' <summary>
        ''' Builds the settings from three queries on one connection: the two flags, the grades
        ''' ordered by grade, and the management addresses in alphabetical order. A class with no
        ''' settings rows gives an object with False flags and empty lists, never Nothing.
        ''' </summary>
        Private Shared Function CarregaConfig(pkTurma As Integer) As ConfigTurmaComportamento
            Dim config As New ConfigTurmaComportamento()
            Using conn = Db.Connection()
                Dim flags = Db.Query(conn, "SELECT docente_publica_comportamento, disponibiliza_enderecos FROM config_turma_comportamento WHERE turma_id = @p0", pkTurma)
                ' Without a settings row, both flags keep their default values.
                If flags.Rows.Count > 0 Then
                    config.DocentePublicaComportamento = flags.Rows(0).Booleano("docente_publica_comportamento")
                    config.DisponiblizaEnderecos = flags.Rows(0).Booleano("disponibiliza_enderecos")
                End If
                For Each row As DataRow In Db.Query(conn, "SELECT grau, descricao, positiva, ativo FROM config_turma_comportamento_grau WHERE turma_id = @p0 ORDER BY grau", pkTurma).Rows
                    config.Graus.Add(New ConfigTurmaComportamento.GrauComportamento With {
                        .Grau = row.Inteiro("grau"), .Descricao = row.Texto("descricao"), .Positiva = row.Booleano("positiva"), .Ativo = row.Booleano("ativo")})
                Next
                For Each row As DataRow In Db.Query(conn, "SELECT email FROM config_turma_comportamento_email WHERE turma_id = @p0 ORDER BY email", pkTurma).Rows
                    config.EnderecosDirecao.Add(row.Texto("email"))
                Next
            End Using
            ' The grade list keeps inactive grades too. Each entry carries its Ativo flag for the
            ' caller.
            Return config
        End Function

        ''' <summary>The class's lesson slots, by start time.</summary>
        Public Function GetTemposLetivos(appItem As AppItem, pkTurma As Integer, anoLetivo As Integer) As List(Of DTOTempoLectivoTurma)
            ' Only the class is passed on to TurmaServiceNovoLayout.TemposLetivos.
            Return TurmaServiceNovoLayout.TemposLetivos(pkTurma)
        End Function

        ''' <summary>
        ''' Inserts (Pk 0 or less; the Pk is then set) or updates the behaviour. When notificaDirecao,
        ''' sends mail to school management. Returns "" or a warning for the user.
        ''' </summary>
        Public Function GravaMatriculaComportamentoAluno(dto As DTOComportamentoAluno, notificaDirecao As Boolean, mail As DTOComportamentoEmailDirecao, user As String, ip As String) As String
            ' The insert or update runs in one Db.EmTransacao call. The management notice is sent
            ' only after that call returns, so a mail failure does not undo the save.
            Db.EmTransacao(Sub(conn)
                               ' The id from RETURNING is written back into dto so the operation
                               ' log and the caller use the new key.
                               If dto.Pk_MatriculaComportamentoAluno <= 0 Then
                                   ' Nothing strings are stored as "", and only the date part of
                                   ' Data is kept.
                                   dto.Pk_MatriculaComportamentoAluno = CInt(Db.Scalar(conn,
                                       "INSERT INTO comportamento (matricula_id, professor_id, disciplina_id, app_item, data, hora_inicio, hora_termo, texto, " &
                                       "grau, grau_descricao, grau_positivo, disponivel_ee, conhecimento_direcao) " &
                                       "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12) RETURNING id",
                                       dto.Fk_Matricula, dto.Fk_Professor, dto.FK_Disciplina, dto.AppItem, dto.Data.Date, If(dto.HoraInicio, ""), If(dto.HoraTermo, ""),
                                       If(dto.Comportamento, ""), dto.Grau, If(dto.Grau_Descricao, ""), dto.Grau_Positivo, dto.DisponivelEE, dto.ConhecimentoDirecao))
                                   RegistaOperacao(conn, user, ip, "inserir", "comportamento", dto.Pk_MatriculaComportamentoAluno)
                               Else
                                   ' An update leaves the enrolment, teacher, subject and AppItem
                                   ' untouched. Only the date, times, text, grade fields and the
                                   ' two flags change.
                                   Db.Execute(conn, "UPDATE comportamento SET data = @p1, hora_inicio = @p2, hora_termo = @p3, texto = @p4, grau = @p5, " &
                                              "grau_descricao = @p6, grau_positivo = @p7, disponivel_ee = @p8, conhecimento_direcao = @p9 WHERE id = @p0",
                                              dto.Pk_MatriculaComportamentoAluno, dto.Data.Date, If(dto.HoraInicio, ""), If(dto.HoraTermo, ""), If(dto.Comportamento, ""),
                                              dto.Grau, If(dto.Grau_Descricao, ""), dto.Grau_Positivo, dto.DisponivelEE, dto.ConhecimentoDirecao)
                                   RegistaOperacao(conn, user, ip, "alterar", "comportamento", dto.Pk_MatriculaComportamentoAluno)
                               End If
                           End Sub)

            ' When mail is Nothing, the notice is skipped even if notificaDirecao is True.
            If notificaDirecao AndAlso mail IsNot Nothing Then
                Dim erro = SendEmailToDirecao(mail)
                If erro <> "" Then
                    ' The save stands. The user gets this warning followed by the reason returned
                    ' by SendEmailToDirecao.
                    Return "O comportamento foi gravado, mas não foi possível enviar o email à direção." & Environment.NewLine & erro
                End If
            End If
            Return ""
        End Function

#Region " Private "

        ''' <summary>Student, guardian, class and school e-mail of an enrolment; Nothing when it does not exist.</summary>
        Private Shared Function DadosAluno(pkMatricula As Integer) As DataRow
            ' These are inner joins, so a missing student, class, year or school row also gives
            ' Nothing, not just a missing enrolment.
            Dim tabela = Db.Query("SELECT al.nome, al.numero_processo, al.ee_nome, al.ee_email_pessoal, al.ee_email_institucional, " &
                                  "m.turma_id, t.nome AS turma, a.designacao AS turma_ano, e.email AS escola_email " &
                                  "FROM matricula m JOIN aluno al ON al.id = m.aluno_id JOIN turma t ON t.id = m.turma_id " &
                                  "JOIN ano a ON a.id = t.ano_id JOIN escola e ON e.id = t.escola_id WHERE m.id = @p0", pkMatricula)
            If tabela.Rows.Count = 0 Then Return Nothing
            Return tabela.Rows(0)
        End Function

        ''' <summary>
        ''' Text block used by both e-mails: student with process number, class, subject, optional
        ''' teacher, the date with its time range, the grade with its description, a blank line,
        ''' then the behaviour text.
        ''' </summary>
        Private Shared Function DescreveComportamento(aluno As DataRow, disciplina As String, professor As String, data As Date,
                                                      horaInicio As String, horaTermo As String, grau As Integer, grauDescricao As String,
                                                      texto As String) As String
            ' Example: start "10:00" and end "10:50" give "10:00 - 10:50". An end time alone gives
            ' " - 10:50". Both empty leave the date line without ", ".
            Dim tempo = If(horaInicio, "")
            If Not String.IsNullOrEmpty(horaTermo) Then tempo &= " - " & horaTermo

            Dim sb As New StringBuilder()
            sb.AppendLine(String.Format("Aluno: {0} (nº {1})", aluno.Texto("nome"), aluno.Inteiro("numero_processo")))
            sb.AppendLine(String.Format("Turma: {0} {1}", aluno.Texto("turma_ano"), aluno.Texto("turma")))
            sb.AppendLine("Disciplina: " & disciplina)
            If Not String.IsNullOrEmpty(professor) Then sb.AppendLine("Professor: " & professor)
            ' InvariantCulture keeps the dd-MM-yyyy output the same whatever the server's culture.
            sb.AppendLine("Data: " & data.ToString("dd-MM-yyyy", CultureInfo.InvariantCulture) & If(tempo.Trim() = "", "", ", " & tempo))
            ' Example: grade 3 with description "Grave" gives "Grau: 3 - Grave". An empty
            ' description gives "Grau: 3".
            sb.AppendLine("Grau: " & grau & If(String.IsNullOrEmpty(grauDescricao), "", " - " & grauDescricao))
            sb.AppendLine()
            sb.AppendLine(If(texto, ""))
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Example: " 587 " gives 587, while "", "abc", "0" or "-1" give the default 25.
        ''' </summary>
        Private Shared Function ParsePorta(porta As String) As Integer
            Dim numero As Integer
            If Integer.TryParse(If(porta, "").Trim(), numero) AndAlso numero > 0 Then Return numero
            Return 25
        End Function

        ''' <summary>Sends one message through the given SMTP server; "" on success, else the error text.</summary>
        Private Shared Function EnviaEmail(smtp As String, porta As Integer, login As String, passw As String, ssl As Boolean,
                                           de As String, para As IEnumerable(Of String), assunto As String, corpo As String) As String
            ' Any exception, from a malformed address to a server refusal, is caught and returned
            ' as text, so callers test for "" instead of handling exceptions.
            Try
                Using mensagem As New MailMessage()
                    ' The sender address is used as given. A blank or malformed one throws, and
                    ' the error comes back as the returned text.
                    mensagem.From = New MailAddress(de)
                    For Each endereco In para
                        mensagem.To.Add(endereco)
                    Next
                    mensagem.Subject = If(assunto, "")
                    mensagem.SubjectEncoding = Encoding.UTF8
                    mensagem.Body = corpo
                    mensagem.BodyEncoding = Encoding.UTF8
                    ' A port of 0 or less falls back to 25 here as well.
                    Using cliente As New SmtpClient(smtp, If(porta > 0, porta, 25))
                        cliente.EnableSsl = ssl
                        ' Without a login, no credentials are set on the client.
                        If Not String.IsNullOrEmpty(login) Then cliente.Credentials = New NetworkCredential(login, passw)
                        cliente.Send(mensagem)
                    End Using
                End Using
                Return ""
            Catch ex As Exception
                Dim erro = ex.Message
                ' The inner exception's message is appended because the outer message may not
                ' carry the underlying cause.
                If ex.InnerException IsNot Nothing Then erro &= " " & ex.InnerException.Message
                Return erro
            End Try
        End Function

#End Region

    End Class

End Namespace
