' Shows a student's enrolment behaviour records in a grid and lets the user add, edit, delete and
' email them to the guardian. PopulateForm stores the context keys, then fills the grid from
' ComportamentoAlunoService, lays out the columns and buttons, and applies access rules. SetConf
' must run before PopulateForm for those access rules to take effect. Each grid row keeps its
' DTOComportamentoAluno in Tag, which the click, double-click and delete handlers read back.
' Saving in the editor form and sending an email both refill the grid through
' PreencheTabelaComportamento, and sending also runs the optional callback passed to PopulateForm.
Imports AcoesDisciplinares.JRegistoComportamentoAluno
Imports EnsinoBasico
Imports EnsinoBasico.UiExtensions
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports InovarAlunos.EmbeddedResources
Imports InovarDal
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarServices
Imports InovarServices.DALDTOs
Imports InovarServices.EnsinoBasico
Imports InovarServices.GLOBAL_
Imports System.Drawing
Imports Utils = EnsinoBasico.Utils

Public Class ComportamentosAlunoMatricula
#Region "Variables"
    ''' <summary>
    ''' Icons for the email column: this one is used when the record has no Fk_RegistoDT (zero), and
    ''' the next one when it has one.
    ''' </summary>
    Private _iconEmailVerde As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.EmailPorEnviar)
    Private _iconEmailVermelho As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.EmailEnviado)
    ''' <summary>
    ''' Set only through SetConf. While it is Nothing, DefineAcesso leaves button visibility and the
    ''' double-click editor as designed.
    ''' </summary>
    Private _confp As AcessoMenusAlunos.ConfiguracaoDeAcesso
    ''' <summary>
    ''' Optional callback, run after an email has been sent and the grid refilled.
    ''' </summary>
    Dim _onComportamentoEnviadoEmail As Action
    Dim _service As New ComportamentoAlunoService
    Dim _appConfig As MyApplicationHelper
    ''' <summary>
    ''' Controls whether the email column is shown and whether the email and guardian-checkbox
    ''' clicks are handled. It also lets the user edit or delete any teacher's record.
    ''' </summary>
    Dim _isDT As Boolean
    Dim _pkTurma As Int32
    Dim _pkProfessor As Int32
    Dim _pkMatricula As Int32
    ''' <summary>
    ''' A value of zero or less means the student has no enrolment line for the discipline, which
    ''' blocks new records.
    ''' </summary>
    Dim _pkLinhaMatricula As Int32
    Dim _pkAluno As Integer
    Dim _pkDisciplina As Integer
    Dim _edicaoAtiva As Boolean
    Dim _appItem As InovarMais.Core.Shared.AppItem
    Dim _disciplina As String
#End Region

    ''' <summary>
    ''' The fields must be assigned before filling and layout, because PreencheTabelaComportamento
    ''' reads _appItem and _pkMatricula and the column layout reads _isDT. The guardian checkbox
    ''' column becomes read-only when editing is not active.
    ''' </summary>
    Public Sub PopulateForm(appItem As InovarMais.Core.Shared.AppItem, pkTurma As Int32, pkProfessor As Int32, pkMatricula As Int32, pkAluno As Integer, pkDisciplina As Integer, edicaoAtiva As Boolean, appConfig As MyApplicationHelper, isDT As Boolean, pkLinhaMatricula As Int32, disciplina As String, Optional onComportamentoEnviadoEmail As Action = Nothing)
        _appItem = appItem

        'População do form
        _pkTurma = pkTurma
        _pkProfessor = pkProfessor
        _pkMatricula = pkMatricula
        _pkAluno = pkAluno
        _pkDisciplina = pkDisciplina
        _edicaoAtiva = edicaoAtiva
        _appConfig = appConfig
        _isDT = isDT
        _pkLinhaMatricula = pkLinhaMatricula
        _disciplina = disciplina
        _onComportamentoEnviadoEmail = onComportamentoEnviadoEmail

        PreencheTabelaComportamento()
        AjustaColunasRegistoComportamentalEBotoes()

        'Definition of the access
        dgtchkEE.ReadOnly = (Not edicaoAtiva)

        'Run default access
        Call DefineAcesso()
    End Sub

    Public Sub Clean()
        DGRegistoComportamento.Clear()
    End Sub

    ''' <summary>
    ''' The email column is shown only for the DT role. Its width is taken from, or given back to,
    ''' the behaviour column so the total stays the same. The Visible checks make repeated calls
    ''' change nothing.
    ''' </summary>
    Private Sub AjustaColunasRegistoComportamentalEBotoes()
        'Adiciona ou retira linha de acordo com os direitos
        If _isDT AndAlso Not dgtEmail.Visible Then
            dgtEmail.Visible = True
            dgtComportamento.Width -= dgtEmail.Width
        ElseIf Not _isDT AndAlso dgtEmail.Visible Then
            dgtEmail.Visible = False
            dgtComportamento.Width += dgtEmail.Width
        End If

        'Ajusta botões
        Dim offsetX = 0
        ' Sums the widths of the columns from the first up to and including the professor column,
        ' so both buttons end right-aligned at its right edge. Example: if those widths total 500
        ' and each button is 30 wide, the new button sits at 440 and the delete button at 470.
        For Each column As DataGridViewColumn In DGRegistoComportamento.Columns
            If column.Index > dgtProfessor.Index Then
                Exit For
            Else
                offsetX += column.Width
            End If
        Next
        btNovoRegistoComportamental.Left = offsetX - btNovoRegistoComportamental.Width - btApagarRegistoComportamental.Width
        btApagarRegistoComportamental.Left = offsetX - btApagarRegistoComportamental.Width
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch for _pkMatricula, one row per record returned by the service.
    ''' The behaviour text is trimmed and then shortened to Utils.LimiteTamanhoTextoChrome
    ''' characters.
    ''' </summary>
    Private Sub PreencheTabelaComportamento()
        Clean()

        Dim listaComportamentos = _service.GetComportamentosAluno(_appItem, _pkMatricula)

        For Each comp In listaComportamentos
            ' The teacher's short name and the discipline in parentheses sit on two lines of one
            ' cell, which is why wrapping and row auto-resize are set at the end.
            Dim TextoProfessorEDisciplina = comp.ProfessorNomeReduzido & vbCrLf & "(" & comp.Nome_Disciplina & ")"

            Dim iRow = DGRegistoComportamento.Rows.Add

            DGRegistoComportamento.AddValue(iRow, dgtComportamento.Index, Utils.TruncaTextoParaChrome(comp.Comportamento.Trim(), Utils.LimiteTamanhoTextoChrome))
            DGRegistoComportamento.AddValue(iRow, dgtGrauComportamento.Index, comp.Grau)
            DGRegistoComportamento.AddValue(iRow, dgtDataComportamento.Index, comp.Data.To_ddmmyyyy_ZeroPadded)
            DGRegistoComportamento.AddValue(iRow, dgtProfessor.Index, TextoProfessorEDisciplina)
            DGRegistoComportamento.AddValue(iRow, dgtchkEE.Index, comp.DisponivelEE)
            ' "@" is a placeholder. It is replaced by an icon below whenever the grade cell holds
            ' a value.
            DGRegistoComportamento.AddValue(iRow, dgtEmail.Index, "@")

            Dim lastRow = DGRegistoComportamento.Rows(iRow)
            ' The handlers read the DTO back from Tag through CurrentTag, so each row must keep
            ' its record here.
            lastRow.Tag = comp

            If lastRow.Cells(dgtGrauComportamento.Index).Value IsNot DBNull.Value Then
                lastRow.Cells(dgtEmail.Name).Style.BackColor = Color.White
                If comp.Fk_RegistoDT = 0 Then
                    lastRow.Cells(dgtEmail.Name).Value = _iconEmailVerde
                Else
                    lastRow.Cells(dgtEmail.Name).Value = _iconEmailVermelho
                End If


                ' Grades 1 to 6 get progressively darker blue text. Any other grade keeps the
                ' default text colour and sets the row background to transparent.
                Select Case comp.Grau
                    Case 1
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.LightSteelBlue
                    Case 2
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.CornflowerBlue
                    Case 3
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.SteelBlue
                    Case 4
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.RoyalBlue
                    Case 5
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.MediumBlue
                    Case 6
                        lastRow.Cells(dgtGrauComportamento.Index).Style.ForeColor = Color.MidnightBlue
                    Case Else
                        lastRow.DefaultCellStyle.BackColor = Color.Transparent
                End Select
                lastRow.Cells(dgtGrauComportamento.Name).Style.Font = New Drawing.Font("Tahoma", 10, FontStyle.Bold)
            End If
        Next

        ' Wrapping is enabled before AutoResizeRows so rows grow to fit the two-line teacher cell
        ' and long behaviour text.
        DGRegistoComportamento.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGRegistoComportamento.AutoResizeRows()
    End Sub

#Region "Botões Comportamento"
    Private Sub btNovoComportamento_Click(sender As Object, e As EventArgs) Handles btNovoRegistoComportamental.Click
        Dim isNFBasico As Boolean = False

        ' Only for the basic-education app item is the enrolment line checked further. An NF
        ' Básico line is then treated the same as no enrolment.
        If _appItem = InovarMais.Core.Shared.AppItem.ENSINO_BASICO AndAlso _pkLinhaMatricula > 0 Then
            isNFBasico = _service.CheckIfIsNFBasico(_pkLinhaMatricula)
        End If

        ' No enrolment line, or an NF Básico one, means the student is not enrolled in
        ' _disciplina, so the user is warned and no editor opens.
        If _pkLinhaMatricula <= 0 OrElse isNFBasico Then
            MyMsg.W($"O aluno não está inscrito a {_disciplina}.")
            Exit Sub
        End If

        ' OnSaveAction reloads the whole grid after the editor saves, so the new record appears
        ' with its colours and icon.
        Dim form As New JRegistoComportamentoAluno() With {
            .OnSaveAction = AddressOf PreencheTabelaComportamento
        }
        form.ShowDialog()
        form.PopulateForm(_appItem, _pkTurma, _pkProfessor, _pkAluno, _pkMatricula, _pkDisciplina, _appConfig, _pkLinhaMatricula)
    End Sub

    ''' <summary>
    ''' Any valid cell click enables the delete button. For the DT role only, clicks on the email
    ''' column start a send, and clicks on the guardian checkbox store its value.
    ''' </summary>
    Private Sub DGRegistoComportamento_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGRegistoComportamento.CellClick
        If DGRegistoComportamento.SkipCellClick(e) Then Exit Sub

        Dim comportamento = DGRegistoComportamento.CurrentTag(Of DTOComportamentoAluno)(e.RowIndex)

        btApagarRegistoComportamental.Enabled = True

        If _isDT Then
            If e.ColumnIndex = dgtEmail.Index Then
                ' A record already linked to a DT record is re-sent only after confirmation that
                ' names the recipients. An empty recipient string falls back to the guardian
                ' wording.
                If comportamento.Fk_RegistoDT > 0 Then
                    Dim profNome = New ProfessorService().ListarDestinatariosDoRegistoDT(comportamento.Fk_RegistoDT)

                    If profNome = "" Then profNome = "o encarregado de educação"

                    MyMsg(Of DTOComportamentoAluno, DTOComportamentoAluno).YN("Este comportamento já foi enviado para " & profNome & "." & vbCrLf & "Deseja enviar novamente?", AddressOf TryStudentBehaviorToResponsable, comportamento)
                Else
                    TryStudentBehaviorToResponsable(comportamento)
                End If
            End If

            If e.ColumnIndex = dgtchkEE.Index Then
                ' Reads the checkbox value from the clicked cell and saves it with the user name
                ' and caller IP. The DTO is then updated so the edit and delete checks see the new
                ' state without a reload.
                Dim DisponivelParaEncarregadoEducacao As Boolean = DGRegistoComportamento.Item(dgtchkEE.Index, e.RowIndex).Value

                _service.GravaDisponibilidadeDoComportamentoParaEncarregadoEducacao(comportamento.Pk_MatriculaComportamentoAluno, DisponivelParaEncarregadoEducacao, _appConfig.User_Nome, Me.GetCallerIP)
                comportamento.DisponivelEE = DisponivelParaEncarregadoEducacao
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the guardian has both personal and institutional addresses, JEscolheTipoEmail lets the
    ''' user pick, and its callback does the sending. Otherwise the types returned by the service
    ''' are used directly.
    ''' </summary>
    Private Sub TryStudentBehaviorToResponsable(comportamento As DTOComportamentoAluno)
        Dim Tipos = _service.GetTipoEmailsEE(comportamento.AppItem, comportamento.Fk_Matricula)

        If Tipos.Pessoal AndAlso Tipos.Institucional Then
            Dim form As New JEscolheTipoEmail
            form.PopulateForm(Sub(x) SendStudentBehaviorToResponsable(comportamento, x))
            form.ShowDialog()
        Else
            SendStudentBehaviorToResponsable(comportamento, Tipos)
        End If
    End Sub

    ''' <summary>
    ''' The email is sent first so the reload picks up the updated Fk_RegistoDT and icon. The
    ''' callback runs last.
    ''' </summary>
    Private Sub SendStudentBehaviorToResponsable(comportamento As DTOComportamentoAluno, tipos As ComportamentoAlunoService.TipoEmails)
        EnviaEmailParaEE(comportamento, tipos)
        PreencheTabelaComportamento()
        If _onComportamentoEnviadoEmail IsNot Nothing Then _onComportamentoEnviadoEmail()
    End Sub

    ''' <summary>
    ''' The subject and closing sentence default to "Registo de Comportamento" and an empty string.
    ''' For one school tax number returned by EscolaService.GetNIFEscola(1, 2), a shorter subject
    ''' and an extra closing sentence are used. An empty string from the service means success;
    ''' otherwise the error text is appended to the warning.
    ''' </summary>
    Private Sub EnviaEmailParaEE(comportamento As DTOComportamentoAluno, tipos As ComportamentoAlunoService.TipoEmails)
        With _appConfig
            Dim textoSubject = "Registo de Comportamento"
            Dim endKey = ""
            If EscolaService.GetNIFEscola(1, 2) = "500224226" Then
                textoSubject = "Registo"
                endKey = "Em caso de dúvidas acerca deste registo deve contactar o professor da disciplina a que ele se refere."
            End If

            Dim _error = _service.EnviaEmailParaEE(comportamento, _pkProfessor,
                                                   .ConfigEmail.Escola_Email,
                                                   .ConfigEmail.EmailSMTP, .ConfigEmail.EmailLoginSMTP,
                                                   .ConfigEmail.EmailPasswSMTP, .ConfigEmail.EmailPortaSMTP, .ConfigEmail.EmailEnableSSL,
                                                   .User_IdUtilizador, .User_TipoUtilizador, .User_Nome, Me.GetCallerIP, tipos, textoSubject, endKey)

            If _error <> "" Then
                MyMsg.W(String.Join(vbCrLf, "Não foi possível enviar o email.", "Por favor tente novamente mais tarde.", _error))
            Else
                MyMsg.W("Email enviado com sucesso!")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Records linked to a DT record or made available to the guardian are silently not editable.
    ''' After that the ownership rule applies, and the delete button is enabled once the editor has
    ''' been shown.
    ''' </summary>
    Private Sub DGComportamentos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGRegistoComportamento.CellDoubleClick
        If DGRegistoComportamento.SkipCellClick(e) Then Exit Sub

        Dim comportamento = DGRegistoComportamento.CurrentTag(Of DTOComportamentoAluno)(e.RowIndex)

        'Check if it can mexe no resgisto
        If comportamento.Fk_RegistoDT > 0 OrElse comportamento.DisponivelEE Then Exit Sub
        If Not VerificaSePodeMexerNoComportamento(comportamento.Fk_Professor, _pkProfessor) Then Exit Sub

        Dim form As New JRegistoComportamentoAluno() With {
            .OnSaveAction = AddressOf PreencheTabelaComportamento
        }
        form.ShowDialog()
        form.PopulateForm(_pkTurma, _pkProfessor, comportamento, _appConfig, _pkLinhaMatricula)
        btApagarRegistoComportamental.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletion requires a selected row and passes through ownership, guardian-notice,
    ''' disciplinary-action and confirmation checks, in that order.
    ''' </summary>
    Private Sub btApagarComportamento_Click(sender As Object, e As EventArgs) Handles btApagarRegistoComportamental.Click
        If DGRegistoComportamento.CurrentRow Is Nothing Then Exit Sub

        Dim comportamento = DGRegistoComportamento.CurrentTag(Of DTOComportamentoAluno)(-1)

        'Check if it can mexe no resgisto
        If Not VerificaSePodeMexerNoComportamento(comportamento.Fk_Professor, _pkProfessor) Then Exit Sub

        If comportamento.Fk_RegistoDT > 0 OrElse comportamento.DisponivelEE Then
            ' The empty branch means full control lets deletion of a record already shown to the
            ' guardian continue. Without full control, the user is warned and stopped.
            If _appConfig.ConfigExtra.ComportAlunoMatric_ControloTotal Then
            Else
                MyMsg.W("Não é possível apagar este comportamento porque foi dado conhecimento do mesmo ao encarregado de educação.")
                Exit Sub
            End If
        End If

        ' A link to a disciplinary action blocks deletion even with full control.
        If comportamento.FK_RegistoDisciplinar > 0 Then
            MyMsg.W("Não é possível apagar este comportamento porque já está associado a uma ação disciplinar.")
            Exit Sub
        End If

        Dim myMessage = "Apagar o comportamento selecionado?"

        ' Records already forwarded to the management get an extra warning, since deleting them
        ' sends a new notification.
        If comportamento.ConhecimentoDirecao Then
            myMessage += Environment.NewLine & "Atenção: Este registo já foi encaminhado para a direção e ao apagar o mesmo será enviada uma nova notificação."
        End If

        MyMsg.YN(myMessage, AddressOf ApagaComportamento)
    End Sub

    ''' <summary>
    ''' Runs on confirmation and reads the current row again, so it deletes whatever row is selected
    ''' at that moment. The grid row is removed in place instead of reloading the whole list.
    ''' </summary>
    Private Sub ApagaComportamento()
        Dim comportamento = DGRegistoComportamento.CurrentTag(Of DTOComportamentoAluno)(-1)

        'Apagar o registo
        _service.ApagaComportamentoAluno(comportamento.Pk_MatriculaComportamentoAluno, _appConfig.User_Nome, Me.GetCallerIP)

        'Enviar email para a direção
        If comportamento.ConhecimentoDirecao Then ApagaComportamento_EmailDirecao(comportamento)

        'Remove grid row
        DGRegistoComportamento.Rows.Remove(DGRegistoComportamento.CurrentRow)
        DGRegistoComportamento.Update()

        btApagarRegistoComportamental.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds the management notification with IsDeleted set to True, IsNew set to False and no
    ''' CComportamento, converting the SMTP port with Utils.CInteger. Only a failure is reported to
    ''' the user.
    ''' </summary>
    Private Sub ApagaComportamento_EmailDirecao(comp As DTOComportamentoAluno)
        Dim dto As New DTOComportamentoEmailDirecao With {
            .CComportamento = Nothing,
            .Comportamento = comp.Comportamento,
            .DataOcorrencia = comp.Data,
            .EmailEnableSSL = _appConfig.ConfigEmail.EmailEnableSSL,
            .EmailSMTP = _appConfig.ConfigEmail.EmailSMTP,
            .EmailLoginSMTP = _appConfig.ConfigEmail.EmailLoginSMTP,
            .EmailPasswSMTP = _appConfig.ConfigEmail.EmailPasswSMTP,
            .EmailPortaSMTP = Utils.CInteger(_appConfig.ConfigEmail.EmailPortaSMTP),
            .Grau = comp.Grau,
            .HoraInicio = comp.HoraInicio,
            .HoraFim = comp.HoraTermo,
            .IsDeleted = True,
            .IsNew = False,
            .NomeUser = _appConfig.User_Nome,
            .PkDisciplina = _pkDisciplina,
            .PkMatricula = _pkMatricula,
            .PkTurma = _pkTurma,
            .AppItem = _appItem
        }
        Dim error_ = _service.SendEmailToDirecao(dto)
        If Not String.IsNullOrEmpty(error_) Then
            MyMsg.W(String.Join(Environment.NewLine, "Não foi possível enviar o email.", "Por favor tente novamente mais tarde.", error_))
        End If
    End Sub

    ''' <summary>
    ''' Full control or the DT role always allows changes. Otherwise the record's teacher must equal
    ''' the current teacher, and a mismatch shows a warning and returns False.
    ''' </summary>
    Private Function VerificaSePodeMexerNoComportamento(pkProf As Int32, cPkProf As Int32) As Boolean
        If _appConfig.ConfigExtra.ComportAlunoMatric_ControloTotal Then
            Return True
        End If

        If _isDT Then Return True

        If pkProf <> cPkProf Then
            MyMsg.W("O comportamento corrente é de outro Docente.")
            Return False
        Else
            Return True
        End If
    End Function
#End Region

    Private Sub ComportamentosAlunoMatricula_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.btNovoRegistoComportamental.Tag = "IgnoreByReflection"
        Me.btApagarRegistoComportamental.Tag = "IgnoreByReflection"
    End Sub

    ''' <summary>
    ''' Must be called before PopulateForm, because DefineAcesso runs at the end of PopulateForm and
    ''' does nothing without this configuration.
    ''' </summary>
    Sub SetConf(confp As AcessoMenusAlunos.ConfiguracaoDeAcesso)
        _confp = confp
    End Sub

    ''' <summary>
    ''' The buttons follow the delete and create permissions. Lacking either create or edit
    ''' permission detaches the double-click editor, so existing records cannot be opened for
    ''' editing.
    ''' </summary>
    Private Sub DefineAcesso()
        If _confp Is Nothing Then Exit Sub

        btApagarRegistoComportamental.Visible = _confp.PApagar
        btNovoRegistoComportamental.Visible = _confp.PCriar

        If _confp.PCriar = False OrElse _confp.PEditar = False Then
            'Habilitar para leitura
            RemoveHandler DGRegistoComportamento.CellDoubleClick, AddressOf DGComportamentos_CellDoubleClick
        End If
    End Sub

End Class
