Imports System.Drawing
Imports System.IO
Imports System.Text
Imports AcoesDisciplinares
Imports InovarMais.Core.Shared

''' <summary>
''' ComportamentosAlunoMatricula and JRegistoComportamentoAluno as the program joins them, with mail
''' to a sink of the test's own. Matrícula 2 = João (8º A, guardian with both addresses), line 3 = Português.
''' </summary>
Public Class ComportamentosTests
    Inherits ScreenTest
    Implements IDisposable

    ''' <summary>
    ''' Column indexes in DGRegistoComportamento: EE is the checkbox for what the guardian may see,
    ''' and EMAIL is the cell whose value names the sent or unsent icon.
    ''' </summary>
    Private Const EE As Integer = 4, EMAIL As Integer = 5
    ''' <summary>
    ''' Port 0 lets the system choose a free port, read back through sink.Port after Start, and the
    ''' Guid gives each instance its own folder; xUnit builds one instance per test, so Mails sees
    ''' only that test's messages.
    ''' </summary>
    Private ReadOnly sink As New SmtpSink.Server(0, Path.Combine(Path.GetTempPath(), "mail-" & Guid.NewGuid().ToString("N")))
    Private screen As ComportamentosAlunoMatricula
    Private app As MyApplicationHelper

    ''' <summary>
    ''' The sink starts before any test body, so its port is known when SignIn copies it into the
    ''' mail settings.
    ''' </summary>
    Public Sub New()
        sink.Start()
    End Sub

    ''' <summary>
    ''' Runs after each test: stops the listener, then removes the folder together with every .eml
    ''' written to it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        sink.Stop()
        Directory.Delete(sink.Folder, True)
    End Sub

    ''' <summary>
    ''' Keeps the signed-in app in the field and points its SMTP port at the sink; forms opened
    ''' without Open get the same app by passing SignIn(1) to PopulateForm.
    ''' </summary>
    Private Function SignIn(user As Integer) As MyApplicationHelper
        app = Example.Program.SignIn(user)
        app.ConfigEmail.EmailPortaSMTP = sink.Port.ToString()
        Return app
    End Function

    Private Function Open(user As Integer, dt As Boolean, Optional matricula As Integer = 2, Optional aluno As Integer = 1,
                          Optional disciplina As Integer = 1, Optional linha As Integer = 3, Optional nome As String = "Português") As DataGridView
        SignIn(user)
        screen = New ComportamentosAlunoMatricula
        Example.Program.Host(screen, "Comportamentos")
        screen.SetConf(Example.Program.Acesso(user))
        screen.PopulateForm(AppItem.ENSINO_BASICO, 2, app.User_IdProfessor, matricula, aluno, disciplina, True, app, dt, linha, nome)
        Return Find(Of DataGridView)(screen, "DGRegistoComportamento")
    End Function

    ''' <summary>Each message the sink got: its recipients line and its decoded body.</summary>
    Private Function Mails() As List(Of String)
        ' Files are read in name order, which follows the sink's timestamp prefix; each is split
        ' at the first blank line, with CR LF or a bare LF, into headers and body.
        Dim list As New List(Of String)
        For Each f In Directory.GetFiles(sink.Folder, "*.eml").OrderBy(Function(x) x)
            Dim parts = File.ReadAllText(f).Split({vbCrLf & vbCrLf, vbLf & vbLf}, 2, StringSplitOptions.None)
            Dim headers = parts(0).Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim body = parts(1)
            ' A header block that mentions base64 anywhere has its body decoded as UTF-8 text.
            If parts(0).Contains("base64") Then body = Encoding.UTF8.GetString(Convert.FromBase64String(body))
            ' StartsWith("To:") skips the sink's own X-Envelope-To line, so each entry is the To
            ' header, a LF and then the body; the tests take the first line by splitting on LF.
            list.Add(headers.First(Function(h) h.StartsWith("To:")) & vbLf & body)
        Next
        Return list
    End Function

    Private Function Icon(grid As DataGridView, row As Integer) As String
        Return grid.Item(EMAIL, row).Value.ToString()
    End Function

    Private Function Combo(name As String) As ComboBox
        ' Looks in the active form, not the screen, because the combos belong to the editor.
        Return Find(Of ComboBox)(Active, name)
    End Function

    Private Sub Save()
        Find(Of Button)(Active, "btnSave").PerformClick()
    End Sub

    <Fact>
    Public Sub ListShowsRecordsAndSendsToGuardianOnTheChosenAddress()
        ' A text of 2500 characters that lands in row 0 and shifts the seeded rows down by one.
        InovarDal.Db.Execute("INSERT INTO comportamento (matricula_id, professor_id, disciplina_id, app_item, data, texto, grau) " &
                             "VALUES (2, 1, 1, 2, '2026-12-14', @p0, 6)", New String("x"c, 2500))
        Dim grid = Open(1, True)

        Assert.Equal(5, grid.Rows.Count)
        ' The long text is cut to 1995 characters plus "(...)", 2000 in all.
        Assert.Equal(New String("x"c, 1995) & "(...)", grid.Item(0, 0).Value)
        Assert.Equal(Color.MidnightBlue, grid.Item(1, 0).Style.ForeColor)
        Assert.Equal(Color.RoyalBlue, grid.Item(1, 3).Style.ForeColor)
        ' Column 2 is the date, and column 3 is the teacher, a line break and the subject in
        ' brackets.
        Assert.Equal({"10-12-2026", "Bruno Lopes" & vbCrLf & "(Matemática)"}, {grid.Item(2, 1).Value, grid.Item(3, 1).Value})
        Assert.True(grid.Columns(EMAIL).Visible)
        ' Row 1 (record 4) is unsent and hidden from the guardian; row 2 is sent and visible.
        Assert.Equal({"email_por_enviar.png", "email_enviado.png"}, {Icon(grid, 1), Icon(grid, 2)})
        Assert.Equal({False, True}, {grid.Item(EE, 1).Value, grid.Item(EE, 2).Value})

        ' Both addresses: the user chooses; neither ticked is refused.
        grid.PerformCellClick(EMAIL, 1)
        Assert.IsType(Of JEscolheTipoEmail)(Active)
        Find(Of CheckBox)(Active, "chkPessoal").Checked = False
        Answer("btnConfirm")
        Assert.Equal("Não escolheu qualquer tipo de endereço de correio eletrónico.", Dismiss())
        Find(Of CheckBox)(Active, "chkInstitucional").Checked = True
        Answer("btnConfirm")
        Assert.Equal("Email enviado com sucesso!", Dismiss())
        Assert.Equal("To: ee1001@valeverde.example", Mails().Single().Split(vbLf(0))(0))
        Assert.Contains("Ajudou os colegas", Mails()(0))
        Assert.Equal("email_enviado.png", Icon(grid, 1))
        Assert.Equal(True, grid.Item(EE, 1).Value)
        ' Sending leaves record 4 both linked to a registo_dt_id and visible to the guardian.
        Assert.Equal(True, InovarDal.Db.Scalar("SELECT registo_dt_id IS NOT NULL AND disponivel_ee FROM comportamento WHERE id = 4"))

        ' Sent before: asked first; Não sends nothing.
        grid.PerformCellClick(EMAIL, 2)
        ' Row 2 was sent before, so the click asks first and names the guardian.
        Assert.Contains("já foi enviado para Maria Martins", Find(Of TextBox)(Active, "txtMsg").Text)
        Answer("BtNao")
        Assert.Single(Mails())

        ' Ticking the guardian-visible cell saves it.
        grid.Item(EE, 3).Value = True
        grid.PerformCellClick(EE, 3)
        Assert.Equal(True, InovarDal.Db.Scalar("SELECT disponivel_ee FROM comportamento WHERE id = 2"))
    End Sub

    <Fact>
    Public Sub GuardianWithOneAddressGetsItWithoutChoosing()
        ' Enrolment 5's guardian has one address, so the mail goes straight out with no chooser.
        Dim grid = Open(1, True, matricula:=5, aluno:=4, disciplina:=2, linha:=12)
        grid.PerformCellClick(EMAIL, 0)
        Assert.Equal("Email enviado com sucesso!", Dismiss())
        Assert.StartsWith("To: ee1004@valeverde.example" & vbLf, Mails().Single())

        ' Inserted on subject 1 so that it shows under Open's default subject; Tiago's guardian
        ' has no address, so nothing is sent and the icon stays unsent.
        InovarDal.Db.Execute("INSERT INTO comportamento (matricula_id, professor_id, disciplina_id, app_item, data, texto, grau) VALUES (4, 1, 1, 2, '2026-12-01', 'Atraso', 3)")
        Dim tiago = Open(1, True, matricula:=4, aluno:=3, linha:=9)
        tiago.PerformCellClick(EMAIL, 0)
        Assert.Contains("não tem endereço de correio eletrónico", Dismiss())
        Assert.Equal("email_por_enviar.png", Icon(tiago, 0))
    End Sub

    <Fact>
    Public Sub NewRecordIsCheckedSavedListedAndToldToManagement()
        Dim grid = Open(1, True)
        Find(Of Button)(screen, "btNovoRegistoComportamental").PerformClick()

        Assert.EndsWith("(1001 - João Pedro Martins)", Active.Text)
        ' The items are read through their Grau property by late binding; the grades offered are
        ' 0, 1, 3, 4 and 5.
        Assert.Equal(New Object() {0, 1, 3, 4, 5}, Combo("CmbGrauComportamento").Items.Cast(Of Object).Select(Function(g) CallByName(g, "Grau", CallType.Get)).ToArray())
        Assert.Equal(7, Combo("cmbTempoLectivo").Items.Count)
        Save()
        ' An empty save lists all three faults at once, joined by CR LF.
        Assert.Equal("Tempo letivo inválido." & vbCrLf & "Grau inválido." & vbCrLf & "Não indicou o comportamento.", Dismiss())

        Find(Of Label)(Active, "txtDataComp").PerformClick()
        Assert.IsType(Of JInsereData)(Active)
        Find(Of MonthCalendar)(Active, "calendar").Value = #12/14/2026#
        Answer("btnOK")
        ' Index 2 of the seven lesson times is 08:30 to 09:20, and grade index 3 is grade 4,
        ' Grave, as the stored row confirms.
        Combo("cmbTempoLectivo").SelectedIndex = 2
        Combo("CmbGrauComportamento").SelectedIndex = 3
        Assert.Equal("Grave", Find(Of Label)(Active, "lblDescricao").Text)
        Find(Of TextBox)(Active, "TxtComportamento").Text = "Atirou papéis ao colega."
        Find(Of CheckBox)(Active, "cbxDarConheciomentoDirecao").Checked = True
        ' The management box ticked here is what the single mail to both management addresses
        ' follows from; the fixed-lesson test leaves it unticked and gets no mail.
        Save()

        Assert.IsNotType(Of JRegistoComportamentoAluno)(Active)
        ' Four seeded rows plus the new one, which, dated 14-12-2026, tops the list.
        Assert.Equal(5, grid.Rows.Count)
        Assert.Equal("Atirou papéis ao colega.", grid.Item(0, 0).Value)
        Dim row = InovarDal.Db.Query("SELECT data, hora_inicio, hora_termo, grau, grau_descricao, professor_id, conhecimento_direcao FROM comportamento WHERE id = 8").Rows(0)
        Assert.Equal(New Object() {#12/14/2026#, "08:30", "09:20", 4, "Grave", 1, True}, row.ItemArray)
        Dim mail = Mails().Single()
        Assert.StartsWith("To: direcao@valeverde.example, subdiretor@valeverde.example", mail)
        Assert.Contains("Foi registado o seguinte comportamento", mail)
    End Sub

    <Fact>
    Public Sub FixedLessonFormSavesThatLesson()
        Dim form As New JRegistoComportamentoAluno
        ' The form is shown before PopulateForm fills it with a fixed date and lesson times for
        ' enrolment 3.
        form.ShowDialog()
        form.PopulateForm(AppItem.ENSINO_BASICO, 2, 1, 2, 3, 1, #12/15/2026#, "10:25", "11:15", SignIn(1))

        Assert.EndsWith("(1002 - Beatriz Sousa Lima)", form.Text)
        Assert.False(Combo("cmbTempoLectivo").Enabled)
        Assert.Equal(1, Combo("cmbTempoLectivo").Items.Count)
        Assert.False(Find(Of Label)(form, "txtDataComp").Enabled)
        Combo("CmbGrauComportamento").SelectedIndex = 1
        Find(Of TextBox)(form, "TxtComportamento").Text = "Muito participativa."
        Save()

        Assert.DoesNotContain(form, Application.OpenForms)
        ' Grade index 1 stores grade 1, and with no management box ticked no mail goes out.
        Assert.Equal(New Object() {3, #12/15/2026#, "10:25", "11:15", 1},
                     InovarDal.Db.Query("SELECT matricula_id, data, hora_inicio, hora_termo, grau FROM comportamento WHERE id = 8").Rows(0).ItemArray)
        Assert.Empty(Mails())
    End Sub

    <Fact>
    Public Sub SaveReportsEveryFaultTogether()
        Dim form As New JRegistoComportamentoAluno
        form.ShowDialog()
        ' Enrolment 0 and a date of 01-09-2026, before the year's 14-09-2026 start, give four
        ' faults together; the lesson is not among them because its times are given.
        form.PopulateForm(AppItem.ENSINO_BASICO, 2, 1, 1, 0, 1, #9/1/2026#, "08:30", "09:20", SignIn(1))
        Save()
        Assert.Equal(String.Join(vbCrLf, "Matrícula inválida.", "A data deve estar compreendida entre 14-09-2026 e 30-06-2027.",
                                 "Grau inválido.", "Não indicou o comportamento."), Dismiss())

        ' Tiago is enrolled from 05-10-2026; "Outra" needs a start time; a grade without a description shows its colour.
        InovarDal.Db.Execute("UPDATE config_turma_comportamento_grau SET descricao = '' WHERE turma_id = 2 AND grau = 3")
        Open(1, True, matricula:=4, aluno:=3, linha:=9)
        Find(Of Button)(screen, "btNovoRegistoComportamental").PerformClick()
        ' The label text is set directly to a day before Tiago's enrolment, so the range in the
        ' message starts at 05-10-2026 instead of at the year's start.
        Find(Of Label)(Active, "txtDataComp").Text = "01-10-2026"
        ' With this choice the time panel shows, and with no start time typed the lesson is still
        ' invalid.
        Combo("cmbTempoLectivo").SelectedValue = "0"
        Assert.True(Find(Of Panel)(Active, "pnlHora").Visible)
        Combo("CmbGrauComportamento").SelectedValue = 3
        Assert.Equal(Color.SteelBlue, Find(Of PictureBox)(Active, "pictGrau").BackColor)
        Find(Of TextBox)(Active, "TxtComportamento").Text = "Chegou tarde."
        Save()
        Assert.Equal("A data deve estar compreendida entre 05-10-2026 e 30-06-2027." & vbCrLf & "Tempo letivo inválido.", Dismiss())

        Find(Of Label)(Active, "txtDataComp").Text = "05-10-2026"
        Find(Of MaskedTextBox)(Active, "txtInicio").Text = "15:40"
        Save()
        ' A start time alone is enough, and the end time is stored empty.
        Assert.Equal(New Object() {"15:40", ""}, InovarDal.Db.Query("SELECT hora_inicio, hora_termo FROM comportamento WHERE id = 8").Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub NewAndEditFollowTheEnrolmentAndOwnershipRules()
        ' New: not enrolled in the subject, or an NF line.
        Open(1, True, matricula:=3, aluno:=2, disciplina:=3, linha:=8, nome:="Inglês")
        Find(Of Button)(screen, "btNovoRegistoComportamental").PerformClick()
        Assert.Equal("O aluno não está inscrito a Inglês.", Dismiss())
        Open(1, True, linha:=0, nome:="História")
        Find(Of Button)(screen, "btNovoRegistoComportamental").PerformClick()
        Assert.Equal("O aluno não está inscrito a História.", Dismiss())

        ' Without the edit right nothing opens, not even one's own record.
        Dim grid = Open(2, False)
        Assert.False(grid.Columns(EMAIL).Visible)
        ' User 2 without the edit right: no email column, and double-clicking even row 0, his own
        ' record 4, opens nothing.
        grid.PerformCellDoubleClick(0, 0)
        Assert.IsNotType(Of JRegistoComportamentoAluno)(Active)

        InovarDal.Db.Execute("UPDATE utilizador SET p_editar = true WHERE id = 2")
        grid = Open(2, False)
        grid.PerformCellDoubleClick(0, 1)          ' already sent to the guardian
        Assert.IsNotType(Of JRegistoComportamentoAluno)(Active)
        grid.PerformCellDoubleClick(0, 2)          ' Ana's
        Assert.Equal("O comportamento corrente é de outro Docente.", Dismiss())

        ' Own record with a grade no longer configured: kept below a separator; choosing the separator goes back.
        grid.PerformCellDoubleClick(0, 0)
        Dim grau = Combo("CmbGrauComportamento")
        ' Seven items against the five grades offered earlier, which fits the separator and the
        ' kept grade below them; picking index 5 leaves SelectedValue unchanged at -2.
        Assert.Equal(7, grau.Items.Count)
        Assert.Equal(-2, grau.SelectedValue)
        grau.SelectedIndex = 5
        Assert.Equal(-2, grau.SelectedValue)
        Active.Close()

        ' A class director edits another's record; a forwarded one is told to management again.
        grid = Open(2, True)
        ' Ana's row 2, refused above, now opens after the forwarded warning, and saving it
        ' unchanged still mails management.
        grid.PerformCellDoubleClick(0, 2)
        Assert.StartsWith("Este registo já foi encaminhado para a direção.", Dismiss())
        Save()
        Assert.Contains("Foi alterado o seguinte registo", Mails().Single())

        ' Linked to a disciplinary action: read-only, with its warning.
        grid.PerformCellDoubleClick(0, 3)
        Assert.Equal("Este registo está associado a uma ação disciplinar e não pode ser editado.", Dismiss())
        Assert.True(Find(Of TextBox)(Active, "TxtComportamento").ReadOnly)
        Assert.False(Combo("CmbGrauComportamento").Enabled)
    End Sub

    <Fact>
    Public Sub DeleteFollowsTheRules()
        Dim grid = Open(1, True)
        Dim apagar = Find(Of Button)(screen, "btApagarRegistoComportamental")
        grid.PerformCellClick(0, 3)                ' linked to a disciplinary action
        apagar.PerformClick()
        Assert.Equal("Não é possível apagar este comportamento porque já está associado a uma ação disciplinar.", Dismiss())

        ' Row 2 is record 2, the forwarded one: the warning asks first, Não keeps all four rows,
        ' and Sim deletes it and mails management.
        grid.PerformCellClick(0, 2)                ' forwarded to management
        apagar.PerformClick()
        Assert.Contains("Atenção: Este registo já foi encaminhado para a direção", Find(Of TextBox)(Active, "txtMsg").Text)
        Answer("BtNao")
        Assert.Equal(4, grid.Rows.Count)
        apagar.PerformClick()
        Answer("BtSim")
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM comportamento WHERE id = 2"))
        Assert.Contains("Foi apagado o seguinte registo", Mails().Single())

        ' Full control deletes a record the guardian has seen.
        grid.PerformCellClick(0, 1)
        apagar.PerformClick()
        Answer("BtSim")
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM comportamento WHERE id = 3"))

        ' Without it: another teacher's record, or one the guardian can see, stays.
        InovarDal.Db.Execute("UPDATE utilizador SET p_apagar = true WHERE id = 2; UPDATE comportamento SET disponivel_ee = true WHERE id = 4")
        grid = Open(2, False, matricula:=3, aluno:=2, disciplina:=2, linha:=7)
        grid.PerformCellClick(0, 0)
        Find(Of Button)(screen, "btApagarRegistoComportamental").PerformClick()
        Assert.Equal("O comportamento corrente é de outro Docente.", Dismiss())
        ' Back on enrolment 2, row 0 is record 4, user 2's own, now refused only because the
        ' guardian can see it.
        grid = Open(2, False)
        grid.PerformCellClick(0, 0)
        Find(Of Button)(screen, "btApagarRegistoComportamental").PerformClick()
        Assert.Equal("Não é possível apagar este comportamento porque foi dado conhecimento do mesmo ao encarregado de educação.", Dismiss())
        Assert.Equal(1L, InovarDal.Db.Scalar("SELECT count(*) FROM comportamento WHERE id = 4"))
    End Sub

End Class
