Imports System.Data
Imports System.Drawing
Imports EnsinoBasico
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Shared
Imports InovarServices.AcessoMenusAlunos

''' <summary>
''' Does the host application's part: signs the user in (a plain stand-in: the user and their
''' permissions come from the database), opens one of the module's screens with the keys given
''' and hands it to the text host.
''' Usage: Example SCREEN [user=1] [aluno=] [matricula=] [turma=] [professor=] [disciplina=]
'''        [linha=] [app=2] [dt=true] [data=dd-mm-aaaa] [inicio=HH:mm] [termo=HH:mm]
''' SCREEN: aluno | turma | relator | comportamentos | registo
''' </summary>
Public Module Program

    ''' <summary>
    ''' Option keys are matched without regard to case, so "User=5" and "user=5" fill the same
    ''' entry, and a key given twice keeps its last value.
    ''' </summary>
    Private ReadOnly Keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Function Main(args As String()) As Integer
        ' The school application runs under the Portuguese culture (dates are dd-mm-aaaa).
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
        If args.Length = 0 Then
            Console.WriteLine("Usage: Example aluno|turma|relator|comportamentos|registo [key=value ...]")
            Return 1
        End If
        ' args(0) is the screen name, so only later arguments are options. Each one is split at
        ' its first "=" only: "data=05-03-2016" gives key "data" and value "05-03-2016", and an
        ' argument without "=" is stored with an empty value.
        For Each arg In args.Skip(1)
            Dim parts = arg.Split({"="c}, 2)
            Keys(parts(0)) = If(parts.Length > 1, parts(1), "")
        Next

        ' Signing in happens before the screen name is checked, so even an unknown screen needs a
        ' reachable database and an existing user row.
        Dim app = SignIn(Key("user", 1))
        Dim appItem As AppItem = CType(Key("app", AppItem.ENSINO_BASICO), AppItem)
        ' With no professor key, the signed-in user's professor id is used, which SignIn sets to 0
        ' when the column is NULL.
        Dim professor = Key("professor", app.User_IdProfessor)

        ' Every screen except "registo" goes through Host, which shows its form before SetConf and
        ' PopulateForm run.
        Select Case args(0).ToLowerInvariant()
            Case "aluno"
                Dim screen As New AcoesDisciplinares.AccoesDisciplinaresDoAluno
                Host(screen, "Ações disciplinares do aluno")
                screen.SetConf(Acesso(Key("user", 1)))
                screen.PopulateForm(appItem, Key("aluno", 0), Key("matricula", 0), Key("turma", 0), app)
            Case "turma"
                Dim screen As New AcoesDisciplinares.AccoesDisciplinaresDoAlunoTurma
                Host(screen, "Ações disciplinares da matrícula")
                screen.SetConf(Acesso(Key("user", 1)))
                ' Both the consulta and criar flags default to True when their keys are absent.
                screen.PopulateForm(appItem, Key("turma", 0), professor, Key("matricula", 0), Key("aluno", 0), app, Key("consulta", True), Key("criar", True))
                screen.SetWidths()
            Case "relator"
                Dim screen As New AcoesDisciplinares.AccoesDisciplinaresDoRelator
                Host(screen, "Ações disciplinares")
                ' Unlike the others, this screen gets no access configuration, only the professor
                ' and the signed-in application.
                screen.PopulateForm(professor, app)
            Case "comportamentos"
                Dim screen As New AcoesDisciplinares.ComportamentosAlunoMatricula
                Host(screen, "Comportamentos")
                screen.SetConf(Acesso(Key("user", 1)))
                Dim disciplina As Integer = Key("disciplina", 0)
                ' Scalar gives Nothing both when no discipline has that id and when its name is
                ' NULL, and If(nome, "") turns either case into an empty string.
                Dim nome = InovarDal.Db.Scalar("SELECT nome FROM disciplina WHERE id = @p0", disciplina)
                screen.PopulateForm(appItem, Key("turma", 0), professor, Key("matricula", 0), Key("aluno", 0), disciplina, True, app,
                                    Key("dt", True), Key("linha", 0), If(nome, "").ToString())
            Case "registo"
                ' This screen is not wrapped in a host form; its own dialog is shown before
                ' PopulateForm runs.
                Dim screen As New AcoesDisciplinares.JRegistoComportamentoAluno
                screen.ShowDialog()
                ' CDate reads the date under the pt-PT culture set at the start of Main, so the
                ' default "05-03-2016" means 5 March 2016. The times stay as text, defaulting to
                ' 08:30 and 09:20.
                screen.PopulateForm(appItem, Key("turma", 0), professor, Key("aluno", 0), Key("matricula", 0), Key("disciplina", 0),
                                    CDate(Key("data", Date.Today.ToString("dd-MM-yyyy"))), Key("inicio", "08:30"), Key("termo", "09:20"), app)
            Case Else
                Console.WriteLine("Unknown screen: " & args(0))
                Return 1
        End Select

        ' Runs only after a screen was set up; usage errors returned 1 before this point.
        Gizmox.WebGUI.Host.TextHost.Run(Console.In, Console.Out)
        Return 0
    End Function

    ''' <summary>
    ''' Converts the text value to the fallback's type, so the fallback decides how the option is
    ''' read. An absent key returns the fallback unchanged.
    ''' </summary>
    Private Function Key(Of T)(name As String, fallback As T) As T
        Dim value As String = Nothing
        If Keys.TryGetValue(name, value) Then Return CType(CObj(value), T)
        Return fallback
    End Function

    ''' <summary>
    ''' A user control sits in a shown host form first, so its Load runs before SetConf and
    ''' PopulateForm, as in the larger application.
    ''' </summary>
    Public Sub Host(screen As Control, title As String)
        Dim form As New InovarMais.Core.Web.FormBase With {.Text = title, .Size = New Size(1000, 700)}
        screen.Dock = DockStyle.Fill
        form.Controls.Add(screen)
        form.ShowDialog()
    End Sub

    Public Function SignIn(user As Integer) As MyApplicationHelper
        ' Rows(0) throws when no user has this id. The school is the one with the lowest id.
        Dim u As DataRow = InovarDal.Db.Query("SELECT * FROM utilizador WHERE id = @p0", user).Rows(0)
        Dim escola As DataRow = InovarDal.Db.Query("SELECT * FROM escola ORDER BY id LIMIT 1").Rows(0)
        ' Picks the latest school year whose first period has already begun. If today falls before
        ' the newest year's first period, the previous year is used.
        Dim ano As DataRow = InovarDal.Db.Query("SELECT * FROM ano_letivo WHERE inicio_1p <= current_date ORDER BY ano DESC LIMIT 1").Rows(0)
        Dim app As New MyApplicationHelper With {
            .Escola_ID = escola("id"),
            .User_IdUtilizador = u("id"),
            .User_TipoUtilizador = u("tipo"),
            .User_Nome = u("nome"),
            .User_IdProfessor = If(IsDBNull(u("professor_id")), 0, u("professor_id")),
            .User_E_CoordenadorEscola = u("coordenador_escola"),
            .AnoLectivo = New AnoLetivo With {
                .Inteiro = ano("ano"), .Inicio1P = ano("inicio_1p"), .Fim1P = ano("fim_1p"),
                .Inicio2P = ano("inicio_2p"), .Fim2P = ano("fim_2p"), .Inicio3P = ano("inicio_3p"), .Fim3P = ano("fim_3p")}}
        ' Each screen permission flag is copied straight from its own column of the user row.
        With app.ConfigExtra
            .AcoesDiscAluno_ControloTotal = u("acoes_disc_aluno_controlo_total")
            .AcoesDiscAlunoTurma_ControloTotal = u("acoes_disc_aluno_turma_controlo_total")
            .AcoesDiscAlunoTurma_ApenasConsulta = u("acoes_disc_aluno_turma_apenas_consulta")
            .AcoesDiscRelator_ControloTotal = u("acoes_disc_relator_controlo_total")
            .AcoesDiscRelator_Consulta = u("acoes_disc_relator_consulta")
            .AcoesDiscAddEdit_ControloTotal = u("acoes_disc_add_edit_controlo_total")
            .AcoesDiscAddEdit_EdicaoAvancada = u("acoes_disc_add_edit_edicao_avancada")
            .AcoesDiscAddEdit_UsaComportamentos = u("acoes_disc_add_edit_usa_comportamentos")
            .AcoesDiscAddEdit_UsaRelator = u("acoes_disc_add_edit_usa_relator")
            .ComportAlunoAddEdit_ControloTotal = u("comport_aluno_add_edit_controlo_total")
            .ComportAlunoMatric_ControloTotal = u("comport_aluno_matric_controlo_total")
            .PesquisaDocentes_ControloTotal = u("pesquisa_docentes_controlo_total")
        End With
        ' ToString turns NULL columns into empty strings, but smtp_ssl is assigned as read.
        With app.ConfigEmail
            .Escola_Email = escola("email").ToString()
            .EmailSMTP = escola("smtp_host").ToString()
            .EmailLoginSMTP = escola("smtp_login").ToString()
            .EmailPasswSMTP = escola("smtp_password").ToString()
            .EmailPortaSMTP = escola("smtp_port").ToString()
            .EmailEnableSSL = escola("smtp_ssl")
        End With
        Return app
    End Function

    Public Function Acesso(user As Integer) As ConfiguracaoDeAcesso
        ' Reads the create, edit and delete rights of the same user id given to SignIn, with a
        ' separate query.
        Dim u As DataRow = InovarDal.Db.Query("SELECT p_criar, p_editar, p_apagar FROM utilizador WHERE id = @p0", user).Rows(0)
        Return New ConfiguracaoDeAcesso With {.PCriar = u("p_criar"), .PEditar = u("p_editar"), .PApagar = u("p_apagar")}
    End Function

End Module
