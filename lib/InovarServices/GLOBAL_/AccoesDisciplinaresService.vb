Imports System.Globalization
Imports InovarDal
Imports InovarMais.Core.Shared
Imports InovarServices.DALDTOs
Imports InovarServices.Extensions

Namespace GLOBAL_

    ''' <summary>Disciplinary records, their files and linked behaviours, and the school's motives and measures.</summary>
    Public Class AccoesDisciplinaresService

        ''' <summary>
        ''' Shared head of every record query. Registos appends the WHERE and ORDER BY right after
        ''' the trailing space, and reads the aliases given here. Enrolment, class, grade year and
        ''' student are inner joins, so a record comes back only when all four exist. Motive,
        ''' measure and relator are left joins because their keys may be NULL; then Inteiro and
        ''' Texto give 0 and "".
        ''' </summary>
        Private Const SelectRegistos As String =
            "SELECT r.id, r.matricula_id, m.aluno_id, m.turma_id, t.ano_letivo, r.app_item, t.ano_id, a.designacao AS turma_ano, " &
            "t.nome AS turma, al.nome AS aluno_nome, al.numero_processo, r.data_ocorrencia, r.motivo_id, mo.descricao AS motivo, " &
            "r.num_processo, r.observacoes_ocorrencia, r.pena_id, pe.descricao AS pena, r.data_pena, r.observacoes_pena, " &
            "r.relator_id, p.nome AS relator " &
            "FROM registo_disciplinar r " &
            "JOIN matricula m ON m.id = r.matricula_id " &
            "JOIN turma t ON t.id = m.turma_id " &
            "JOIN ano a ON a.id = t.ano_id " &
            "JOIN aluno al ON al.id = m.aluno_id " &
            "LEFT JOIN motivo_disciplinar mo ON mo.id = r.motivo_id " &
            "LEFT JOIN pena_disciplinar pe ON pe.id = r.pena_id " &
            "LEFT JOIN professor p ON p.id = r.relator_id "

        Private Shared Function Registos(filtroEOrdem As String, ParamArray valores() As Object) As List(Of DTOAcaoDisciplinar)
            Dim lista As New List(Of DTOAcaoDisciplinar)
            For Each row As DataRow In Db.Query(SelectRegistos & filtroEOrdem, valores).Rows
                ' The integer app_item is cast to AppItem. data_pena becomes invariant
                ' "dd-MM-yyyy" text, or "" when NULL, which is the first form ParseData reads back
                ' on save.
                lista.Add(New DTOAcaoDisciplinar With {
                    .PK_RegistoDisciplinar = row.Inteiro("id"),
                    .FK_Matricula = row.Inteiro("matricula_id"),
                    .FK_Aluno = row.Inteiro("aluno_id"),
                    .FK_Turma = row.Inteiro("turma_id"),
                    .AnoLetivo = row.Inteiro("ano_letivo"),
                    .AppItem = CType(row.Inteiro("app_item"), AppItem),
                    .IDAno = row.Inteiro("ano_id"),
                    .TurmaAno = row.Texto("turma_ano"),
                    .Turma = row.Texto("turma"),
                    .AlunoNome = row.Texto("aluno_nome"),
                    .AlunoProcesso = row.Inteiro("numero_processo"),
                    .DataOcorrencia = row.Data("data_ocorrencia"),
                    .FK_MotivoDisciplinar = row.Inteiro("motivo_id"),
                    .DescricaoMotivo = row.Texto("motivo"),
                    .NumProcessoDisciplinar = row.Texto("num_processo"),
                    .ObservacoesOcorrencia = row.Texto("observacoes_ocorrencia"),
                    .FK_PenaDisciplinar = row.Inteiro("pena_id"),
                    .DescricaoPena = row.Texto("pena"),
                    .DataPena = If(row.IsNull("data_pena"), "", row.Data("data_pena").ToString("dd-MM-yyyy", CultureInfo.InvariantCulture)),
                    .ObservacoesPena = row.Texto("observacoes_pena"),
                    .FK_Relator = row.Inteiro("relator_id"),
                    .NomeRelator = row.Texto("relator")})
            Next
            Return lista
        End Function

        ''' <summary>All records of the student, in every school year.</summary>
        Public Function GetRegistosDisciplinares_Aluno(pkAluno As Integer) As IEnumerable(Of DTOAcaoDisciplinar)
            ' There is no school-year filter: the newest year comes first, then the newest
            ' occurrence, with id as a tie-break so records of the same day keep a fixed order.
            Return Registos("WHERE m.aluno_id = @p0 ORDER BY t.ano_letivo DESC, r.data_ocorrencia DESC, r.id DESC", pkAluno)
        End Function

        Public Function GetRegistosDisciplinares_Matriculas(pkMatricula As Integer, appItem As AppItem) As IEnumerable(Of DTOAcaoDisciplinar)
            ' Both the enrolment and the app item must match, so the same enrolment under another
            ' AppItem gives no rows.
            Return Registos("WHERE r.matricula_id = @p0 AND r.app_item = @p1 ORDER BY r.data_ocorrencia DESC, r.id DESC", pkMatricula, appItem)
        End Function

        ''' <summary>
        ''' Records of the school year that occurred between the two dates (inclusive), whose relator is
        ''' pkProfessor; pkProfessor 0 gives every relator.
        ''' </summary>
        Public Function GetRegistosDisciplinares(anoLetivo As Integer, dataInicio As Date, dataFim As Date, pkProfessor As Integer) As List(Of DTOAcaoDisciplinar)
            ' @p3 is used twice. When pkProfessor is 0 the first test is true and every relator
            ' passes, including records with no relator; otherwise only that relator_id matches.
            ' Both dates are cut to their day, and BETWEEN includes both ends, so a range from one
            ' day to the same day gives that day's records.
            Return Registos("WHERE t.ano_letivo = @p0 AND r.data_ocorrencia BETWEEN @p1 AND @p2 AND (@p3 = 0 OR r.relator_id = @p3) " &
                            "ORDER BY r.data_ocorrencia DESC, r.id DESC", anoLetivo, dataInicio.Date, dataFim.Date, pkProfessor)
        End Function

        ''' <summary>The records as a table with the columns of the relator's grid, for the spreadsheet export.</summary>
        Public Function RegistosToDataTable(registos As List(Of DTOAcaoDisciplinar)) As DataTable
            ' The table name and column captions are what the spreadsheet shows.
            Dim tabela As New DataTable("AcoesDisciplinares")
            tabela.Columns.Add("Ano", GetType(String))
            tabela.Columns.Add("Turma", GetType(String))
            tabela.Columns.Add("Nome", GetType(String))
            ' Proc. is the only Integer column, so the process number is exported as a number;
            ' both dates are exported as text.
            tabela.Columns.Add("Proc.", GetType(Integer))
            tabela.Columns.Add("Data ocorrência", GetType(String))
            tabela.Columns.Add("Motivo", GetType(String))
            tabela.Columns.Add("Relator", GetType(String))
            tabela.Columns.Add("Data medida", GetType(String))
            tabela.Columns.Add("Medida", GetType(String))
            ' Rows.Add fills the columns by position, so the values below must follow the order of
            ' the Columns.Add calls. An empty list gives a table with its columns and no rows.
            For Each r In registos
                ' DataOcorrencia is formatted here. DataPena is already "dd-MM-yyyy" text, or ""
                ' from Registos.
                tabela.Rows.Add(r.TurmaAno, r.Turma, r.AlunoNome, r.AlunoProcesso, r.DataOcorrencia.ToString("dd-MM-yyyy", CultureInfo.InvariantCulture),
                                r.DescricaoMotivo, r.NomeRelator, r.DataPena, r.DescricaoPena)
            Next
            Return tabela
        End Function

        ''' <summary>One record; an empty one when it does not exist.</summary>
        Public Function GetRegistoDisciplinar(pk As Integer) As DTOAcaoDisciplinar
            ' The filter on the key gives at most one row.
            Dim lista = Registos("WHERE r.id = @p0", pk)
            ' A key that matches nothing gives a new DTO with PK 0 and empty strings, which
            ' GravaRegistoDisciplinar would then treat as an insert.
            If lista.Count = 0 Then Return New DTOAcaoDisciplinar()
            Return lista(0)
        End Function

        ''' <summary>
        ''' Inserts the record (PK 0) on its enrolment, or updates it; returns its key. The student, class
        ''' and school year of a record are those of its enrolment, which an update does not change.
        ''' </summary>
        Public Function GravaRegistoDisciplinar(dto As DTOAcaoDisciplinar) As Integer
            ' DataPena is parsed once for both branches. Empty or unreadable text becomes Nothing
            ' and is stored as NULL.
            Dim dataPena As Object = ParseData(dto.DataPena)
            ' Any key of 0 or less inserts, which matches the PK 0 of a new DTO or of one that was
            ' not found.
            If dto.PK_RegistoDisciplinar <= 0 Then
                ' Only the insert writes matricula_id and app_item. A motive, measure or relator
                ' of 0 goes in as NULL through NuloSeZero. RETURNING id gives the new key as the
                ' scalar.
                Dim pk = Db.Scalar("INSERT INTO registo_disciplinar (matricula_id, app_item, num_processo, data_ocorrencia, observacoes_ocorrencia, " &
                                   "motivo_id, pena_id, data_pena, observacoes_pena, relator_id) " &
                                   "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9) RETURNING id",
                                   dto.FK_Matricula, dto.AppItem, dto.NumProcessoDisciplinar, dto.DataOcorrencia.Date, If(dto.ObservacoesOcorrencia, ""),
                                   NuloSeZero(dto.FK_MotivoDisciplinar), NuloSeZero(dto.FK_PenaDisciplinar), dataPena, If(dto.ObservacoesPena, ""),
                                   NuloSeZero(dto.FK_Relator))
                ' The DTO takes the new key, so saving the same object again updates it instead of
                ' inserting a second record.
                dto.PK_RegistoDisciplinar = CInt(pk)
            Else
                ' @p0 is the key and the values follow the placeholder numbers. The enrolment and
                ' the app item are not in the SET list, so they keep their stored values.
                Db.Execute("UPDATE registo_disciplinar SET num_processo = @p1, data_ocorrencia = @p2, observacoes_ocorrencia = @p3, motivo_id = @p4, " &
                           "pena_id = @p5, data_pena = @p6, observacoes_pena = @p7, relator_id = @p8 WHERE id = @p0",
                           dto.PK_RegistoDisciplinar, dto.NumProcessoDisciplinar, dto.DataOcorrencia.Date, If(dto.ObservacoesOcorrencia, ""),
                           NuloSeZero(dto.FK_MotivoDisciplinar), NuloSeZero(dto.FK_PenaDisciplinar), dataPena, If(dto.ObservacoesPena, ""),
                           NuloSeZero(dto.FK_Relator))
            End If
            ' Returns the new key or the one passed in.
            Return dto.PK_RegistoDisciplinar
        End Function

        ''' <summary>"dd-mm-aaaa" text as a date, Nothing (NULL) when empty or not a date.</summary>
        Private Shared Function ParseData(texto As String) As Object
            ' Null, empty or blank text gives Nothing.
            If String.IsNullOrWhiteSpace(texto) Then Return Nothing
            Dim data As Date
            ' Exact formats are tried first, in the invariant culture: day-first with dashes or
            ' slashes, with or without leading zeros, then year-month-day. This lets the text
            ' Registos produces read back unchanged.
            If Date.TryParseExact(texto.Trim(), {"dd-MM-yyyy", "d-M-yyyy", "dd/MM/yyyy", "d/M/yyyy", "yyyy-MM-dd"},
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, data) Then Return data
            ' Any other text falls back to Date.TryParse in the current culture, keeping only the
            ' day. Text that neither attempt reads gives Nothing, so the date is cleared rather
            ' than the save failing.
            If Date.TryParse(texto.Trim(), data) Then Return data.Date
            Return Nothing
        End Function

        ''' <summary>Deletes the record with its files; its behaviours stay, unlinked (schema: ON DELETE).</summary>
        Public Sub ApagaRegistoDisciplinar(pk As Integer, ip As String, user As String)
            ' The delete and its log row both run on the connection that Db.EmTransacao passes.
            ' This method takes ip before user, while RegistaOperacao takes user before ip.
            Db.EmTransacao(Sub(conn)
                               Db.Execute(conn, "DELETE FROM registo_disciplinar WHERE id = @p0", pk)
                               RegistaOperacao(conn, user, ip, "apagar", "registo_disciplinar", pk)
                           End Sub)
        End Sub

        ''' <summary>The files of the record, with their content.</summary>
        Public Function Ficheiros_Get(pkRegisto As Integer) As List(Of DTOFicheiroAcaoDisciplinar)
            ' Every file is returned with its full content, ordered by id.
            Dim lista As New List(Of DTOFicheiroAcaoDisciplinar)
            For Each row As DataRow In Db.Query("SELECT id, id_file, registo_disciplinar_id, file_name, description, content " &
                                                "FROM registo_disciplinar_ficheiro WHERE registo_disciplinar_id = @p0 ORDER BY id", pkRegisto).Rows
                ' IDLigacao holds the key of the disciplinary record that owns the file.
                lista.Add(New DTOFicheiroAcaoDisciplinar With {
                    .ID = row.Inteiro("id"),
                    .IDFile = row.Texto("id_file"),
                    .IDLigacao = row.Inteiro("registo_disciplinar_id"),
                    .FileName = row.Texto("file_name"),
                    .Description = row.Texto("description"),
                    .File = CType(row("content"), Byte())})
            Next
            Return lista
        End Function

        ''' <summary>Stores a new file (ID Nothing; ID is then set) or updates the name and description of a stored one.</summary>
        Public Sub Ficheiros_Save(f As DTOFicheiroAcaoDisciplinar, user As String, ip As String)
            ' The file row and its log entry go through the same connection. The new ID is set on
            ' f inside the callback, so the caller sees it once the call returns.
            Db.EmTransacao(Sub(conn)
                               If f.ID Is Nothing Then
                                   ' A missing name or description is stored as "", and missing
                                   ' content as an empty byte array, so this path never writes
                                   ' NULL content.
                                   f.ID = CInt(Db.Scalar(conn, "INSERT INTO registo_disciplinar_ficheiro (id_file, registo_disciplinar_id, file_name, description, content) " &
                                                         "VALUES (@p0, @p1, @p2, @p3, @p4) RETURNING id",
                                                         f.IDFile, f.IDLigacao, If(f.FileName, ""), If(f.Description, ""), If(f.File, New Byte() {})))
                                   ' Inserts are logged as "inserir" and updates as "alterar",
                                   ' both under the file's own key.
                                   RegistaOperacao(conn, user, ip, "inserir", "registo_disciplinar_ficheiro", f.ID.Value)
                               Else
                                   ' An update only changes the name and description. The content,
                                   ' id_file and owning record stay as first stored.
                                   Db.Execute(conn, "UPDATE registo_disciplinar_ficheiro SET file_name = @p1, description = @p2 WHERE id = @p0",
                                              f.ID.Value, If(f.FileName, ""), If(f.Description, ""))
                                   RegistaOperacao(conn, user, ip, "alterar", "registo_disciplinar_ficheiro", f.ID.Value)
                               End If
                           End Sub)
        End Sub

        ''' <summary>
        ''' A file never saved (ID Nothing), or no file at all, is ignored. No operation log row is
        ''' written for a delete.
        ''' </summary>
        Public Sub Ficheiros_Delete(f As DTOFicheiroAcaoDisciplinar)
            If f Is Nothing OrElse f.ID Is Nothing Then Exit Sub
            Db.Execute("DELETE FROM registo_disciplinar_ficheiro WHERE id = @p0", f.ID.Value)
        End Sub

        ''' <summary>Links exactly these behaviours to the record; behaviours linked before and not in the set are unlinked.</summary>
        Public Sub UpdateComportamentosRegistoDisciplinar(pks As IEnumerable(Of Integer), pkRegisto As Integer)
            ' Nothing counts as an empty set. The sequence is turned into an array once, so both
            ' statements see the same ids, sent as one array parameter for ANY.
            Dim ids As Integer() = If(pks Is Nothing, New Integer() {}, pks.ToArray())
            Db.EmTransacao(Sub(conn)
                               ' This first unlinks the behaviours tied to this record that are
                               ' not in the set; the next statement then links the set. With a
                               ' record linked to 3 and 4 and pks {4, 5}, 3 is unlinked and 4 and
                               ' 5 end up linked. An empty set makes the NOT ANY test true for
                               ' every row, so all are unlinked.
                               Db.Execute(conn, "UPDATE comportamento SET registo_disciplinar_id = NULL WHERE registo_disciplinar_id = @p0 AND NOT (id = ANY(@p1))", pkRegisto, ids)
                               ' A behaviour in the set that was linked to another record is moved
                               ' to this one.
                               Db.Execute(conn, "UPDATE comportamento SET registo_disciplinar_id = @p0 WHERE id = ANY(@p1)", pkRegisto, ids)
                           End Sub)
        End Sub

        ''' <summary>
        ''' The school's motives, in the order the editing grid lists them.
        ''' </summary>
        Public Function GetMotivosDisciplinares(idEscola As Integer) As IEnumerable(Of DTOMotivoDisciplinar)
            Dim lista As New List(Of DTOMotivoDisciplinar)
            ' Sorted by code, with id breaking ties so motives with the same code keep a fixed
            ' order.
            For Each row As DataRow In Db.Query("SELECT id, codigo, descricao FROM motivo_disciplinar WHERE escola_id = @p0 ORDER BY codigo, id", idEscola).Rows
                lista.Add(New DTOMotivoDisciplinar With {.PK_MotivoDisciplinar = row.Inteiro("id"), .Codigo = row.Texto("codigo"), .Descricao = row.Texto("descricao")})
            Next
            Return lista
        End Function

        ''' <summary>Inserts the motives with PK 0 for the school (their PK is then set) and updates the others.</summary>
        Public Sub GravaMotivoDisciplinar(motivos As List(Of DTOMotivoDisciplinar), idEscola As Integer)
            ' Every insert and update of the list runs in one Db.EmTransacao call. A new motive
            ' gets its key written back into its list item, and a missing code or description is
            ' stored as "". An update finds the row by id alone.
            Db.EmTransacao(Sub(conn)
                               For Each motivo In motivos
                                   If motivo.PK_MotivoDisciplinar <= 0 Then
                                       motivo.PK_MotivoDisciplinar = CInt(Db.Scalar(conn, "INSERT INTO motivo_disciplinar (escola_id, codigo, descricao) VALUES (@p0, @p1, @p2) RETURNING id",
                                                                                    idEscola, If(motivo.Codigo, ""), If(motivo.Descricao, "")))
                                   Else
                                       Db.Execute(conn, "UPDATE motivo_disciplinar SET codigo = @p1, descricao = @p2 WHERE id = @p0",
                                                  motivo.PK_MotivoDisciplinar, If(motivo.Codigo, ""), If(motivo.Descricao, ""))
                                   End If
                               Next
                           End Sub)
        End Sub

        ''' <summary>True when no disciplinary record uses the motive.</summary>
        Public Function VerificaPodeApagarMotivoDisciplinar(pk As Integer) As Boolean
            ' Relies on Db.Scalar giving Nothing when the query returns no row. LIMIT 1 stops at
            ' the first record that uses the motive.
            Return Db.Scalar("SELECT 1 FROM registo_disciplinar WHERE motivo_id = @p0 LIMIT 1", pk) Is Nothing
        End Function

        ''' <summary>
        ''' Does not check for use itself; VerificaPodeApagarMotivoDisciplinar is the check for
        ''' that.
        ''' </summary>
        Public Sub ApagaMotivoDisciplinar(pk As Integer)
            Db.Execute("DELETE FROM motivo_disciplinar WHERE id = @p0", pk)
        End Sub

        ''' <summary>
        ''' The school's measures, sorted by code with id breaking ties, as for motives.
        ''' </summary>
        Public Function GetPenasDisciplinares(idEscola As Integer) As IEnumerable(Of DTOPenaDisciplinar)
            Dim lista As New List(Of DTOPenaDisciplinar)
            For Each row As DataRow In Db.Query("SELECT id, codigo, descricao FROM pena_disciplinar WHERE escola_id = @p0 ORDER BY codigo, id", idEscola).Rows
                lista.Add(New DTOPenaDisciplinar With {.PK_PenaDisciplinar = row.Inteiro("id"), .Codigo = row.Texto("codigo"), .Descricao = row.Texto("descricao")})
            Next
            Return lista
        End Function

        ''' <summary>Inserts the measures with PK 0 for the school (their PK is then set) and updates the others.</summary>
        Public Sub GravaPenaDisciplinar(penas As List(Of DTOPenaDisciplinar), idEscola As Integer)
            ' Works like GravaMotivoDisciplinar: one Db.EmTransacao call, new keys written back
            ' into the list, and missing text stored as "".
            Db.EmTransacao(Sub(conn)
                               For Each pena In penas
                                   If pena.PK_PenaDisciplinar <= 0 Then
                                       pena.PK_PenaDisciplinar = CInt(Db.Scalar(conn, "INSERT INTO pena_disciplinar (escola_id, codigo, descricao) VALUES (@p0, @p1, @p2) RETURNING id",
                                                                                idEscola, If(pena.Codigo, ""), If(pena.Descricao, "")))
                                   Else
                                       Db.Execute(conn, "UPDATE pena_disciplinar SET codigo = @p1, descricao = @p2 WHERE id = @p0",
                                                  pena.PK_PenaDisciplinar, If(pena.Codigo, ""), If(pena.Descricao, ""))
                                   End If
                               Next
                           End Sub)
        End Sub

        ''' <summary>True when no disciplinary record uses the measure.</summary>
        Public Function VerificaPodeApagarMedidaDisciplinar(pk As Integer) As Boolean
            ' As with motives, this relies on Db.Scalar giving Nothing when no record uses the
            ' measure.
            Return Db.Scalar("SELECT 1 FROM registo_disciplinar WHERE pena_id = @p0 LIMIT 1", pk) Is Nothing
        End Function

        ''' <summary>
        ''' Does not check for use itself; VerificaPodeApagarMedidaDisciplinar is the check for
        ''' that.
        ''' </summary>
        Public Sub ApagaMedidaDisciplinar(pk As Integer)
            Db.Execute("DELETE FROM pena_disciplinar WHERE id = @p0", pk)
        End Sub

    End Class

End Namespace
