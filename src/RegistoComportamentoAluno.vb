' Records or edits one behaviour entry for a student in a class. Each PopulateForm overload builds
' or receives the behaviour DTO and passes it to Initialize. Initialize loads the allowed date
' range and the class behaviour configuration, fills the grade and lesson-slot combos, and then
' fills the fields for a new or an existing record. Save validates the date, lesson slot, grade
' and text and copies them into the DTO held in _comportamento. It may also build e-mail data for
' the direction, then hands everything to the behaviour service. PopulateForm must run before
' Save, because Save relies on every field that Initialize sets.
Imports InovarMais.Core.Web.Extensions.UI.General
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions.Dates
Imports InovarDal
Imports InovarMais.Core.Web.Extensions.UI
Imports EnsinoBasico


Public Class RegistoComportamentoAluno
    Inherits InovarMais.Core.Web.UserControlBase

#Region " Fields "

    ''' <summary>
    ''' True when the DTO's primary key is 0 or less. It chooses between SetNovo and SetEdicao, and
    ''' it chooses which branch Save uses for the direction notification flag.
    ''' </summary>
    Private _novoComportamento As Boolean
    ''' <summary>
    ''' Class behaviour configuration loaded in Initialize. It supplies the grade list and decides
    ''' whether the two checkboxes are shown.
    ''' </summary>
    Private _cComportamento As InovarDal.DataStructRegular.ConfigTurmaComportamento
    Private _sGlobal As InovarServices.GLOBAL_.UtilService
    Private _sComportamento As InovarServices.GLOBAL_.ComportamentoAlunoService
    Private _comportamento As InovarServices.DALDTOs.DTOComportamentoAluno
    Private _pkTurma As Integer
    Private _pkProfessor As Integer
    Private _appConfig As MyApplicationHelper
    ''' <summary>
    ''' Cleared only by the PopulateForm overload that receives a fixed date and times. When False,
    ''' the date box and slot combo stay disabled, the slot combo holds a single preset row, and a
    ''' new entry shows _data instead of today.
    ''' </summary>
    Private _isDataETemposEnabled As Boolean = True
    Private _data As Date
    Private _horaInicio As String = String.Empty
    Private _horaTermo As String = String.Empty

    ''' <summary>
    ''' Range returned by the service for this enrolment. Save compares only the date parts against
    ''' it.
    ''' </summary>
    Private _dataMin As Date
    Private _dataMax As Date

    ''' <summary>
    ''' ID of the last non-separator grade picked. It starts at 0, the empty row, so choosing the
    ''' separator first falls back to the empty row.
    ''' </summary>
    Private _selectedGrau As Integer = 0
    Private _graus As New List(Of Grau)

    Private _IDSeparadorGraus As Integer = -1
    ''' <summary>
    ''' ID of the extra row added for a saved grade that is absent from the active configuration. It
    ''' differs from the empty row's 0 and the separator's -1.
    ''' </summary>
    Private _IDGrauNaoExistente As Integer = -2
    ''' <summary>
    ''' Set by PreencheComboGraus when that extra row is added, and read by
    ''' GetEdicaoGrauInicialSelectedValue to preselect it.
    ''' </summary>
    Private _grauGravadoNaoExistente As Boolean = False

#End Region

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Services are created only at run time, so the designer can build the control without
        ' them.
        If Not IsInDesignMode Then
            _sGlobal = New InovarServices.GLOBAL_.UtilService()
            _sComportamento = New InovarServices.GLOBAL_.ComportamentoAlunoService()
        End If
    End Sub

#Region " Initialize "

#Region " Verifica Director Turma "

    ''' <summary>
    ''' Editing is allowed when the record's professor is the current professor, or when the
    ''' configuration grants full control. The date and slot also require _isDataETemposEnabled, so
    ''' a fixed date stays locked even for the owner.
    ''' </summary>
    Private Sub VerificaSeDirectorTurma()
        Dim DirectorTurma As Boolean = _comportamento.Fk_Professor = _pkProfessor
        If _appConfig.ConfigExtra.ComportAlunoAddEdit_ControloTotal Then DirectorTurma = True
        txtDataComp.Enabled = DirectorTurma AndAlso _isDataETemposEnabled
        cmbTempoLectivo.Enabled = DirectorTurma AndAlso _isDataETemposEnabled
        CmbGrauComportamento.Enabled = DirectorTurma
        TxtComportamento.Enabled = DirectorTurma
    End Sub

#End Region

#Region " Populate Form "


    ''' <summary>
    ''' For a new entry whose date and lesson slot the user chooses. Builds a fresh DTO for the
    ''' student, enrolment and subject, and tags it with the app item, the class and the school year
    ''' from the configuration.
    ''' </summary>
    Public Sub PopulateForm(
            ByVal appItem As AppItem,
            ByVal pkTurma As Integer,
            ByVal pkProfessor As Integer,
            ByVal pkAluno As Integer,
            ByVal pkMatricula As Integer,
            ByVal pkDisciplina As Integer,
            ByVal appConfig As MyApplicationHelper,
            ByVal pkLinhaMatricula As Integer)
        ' The field is only assigned inside Initialize.
        Dim comportamento As New InovarServices.DALDTOs.DTOComportamentoAluno( _
                            pkMatricula, pkProfessor, pkDisciplina, pkAluno, InovarMais.Core.Shared.AppItem.COMPORT_AULA)
        comportamento.AppItem = appItem
        comportamento.FK_Turma = pkTurma
        comportamento.AnoLetivo = appConfig.AnoLectivo.Inteiro
        Me.Initialize(pkTurma, pkProfessor, appConfig, comportamento, pkLinhaMatricula)
    End Sub


    ''' <summary>
    ''' For a new entry with a date and times fixed by the caller. These are stored and
    ''' _isDataETemposEnabled is cleared before Initialize, which reads both. The value 0 is passed
    ''' as the enrolment line to the date-range lookup.
    ''' </summary>
    Public Sub PopulateForm(
            ByVal appItem As AppItem,
            ByVal pkTurma As Integer,
            ByVal pkProfessor As Integer,
            ByVal pkAluno As Integer,
            ByVal pkMatricula As Integer,
            ByVal pkDisciplina As Integer,
            ByVal data As Date,
            ByVal horaInicio As String,
            ByVal horaTermo As String,
            ByVal appConfig As MyApplicationHelper)
        Dim comportamento As New InovarServices.DALDTOs.DTOComportamentoAluno( _
                                pkMatricula, pkProfessor, pkDisciplina, pkAluno, InovarMais.Core.Shared.AppItem.COMPORT_AULA)
        comportamento.AppItem = appItem
        comportamento.FK_Turma = pkTurma
        comportamento.AnoLetivo = appConfig.AnoLectivo.Inteiro
        _data = data
        _horaInicio = horaInicio
        _horaTermo = horaTermo
        _isDataETemposEnabled = False
        Me.Initialize(pkTurma, pkProfessor, appConfig, comportamento, 0)
    End Sub

    ''' <summary>
    ''' Takes a DTO built by the caller, such as a saved record. Whether it counts as new is still
    ''' decided by its primary key in Initialize.
    ''' </summary>
    Public Sub PopulateForm(
            ByVal pkTurma As Integer,
            ByVal pkProfessor As Integer,
            ByVal comportamento As InovarServices.DALDTOs.DTOComportamentoAluno,
            ByVal appConfig As MyApplicationHelper,
            ByVal pkLinhaMatricula As Integer)
        Me.Initialize(pkTurma, pkProfessor, appConfig, comportamento, pkLinhaMatricula)
    End Sub

    ''' <summary>
    ''' The order of these steps matters. The fields must be set before the service calls.
    ''' _cComportamento and _novoComportamento must exist before the grade combo is filled. Both
    ''' combos must be filled before SetEdicao selects values in them.
    ''' </summary>
    Private Sub Initialize(
                  ByVal pkTurma As Integer,
                  ByVal pkProfessor As Integer,
                  ByVal appConfig As MyApplicationHelper,
                  ByVal comportamento As InovarServices.DALDTOs.DTOComportamentoAluno,
                  ByVal pkLinhaMatricula As Integer)
        _pkTurma = pkTurma
        _pkProfessor = pkProfessor
        _appConfig = appConfig
        _comportamento = comportamento

        ' Item1 is the earliest allowed date and Item2 the latest. Save rejects dates outside this
        ' pair.
        Dim tuple = _sComportamento.GetDataMinMaxParaRegisto(_comportamento.AppItem, _comportamento.AnoLetivo, _comportamento.Fk_Matricula, pkLinhaMatricula)
        _dataMin = tuple.Item1
        _dataMax = tuple.Item2

        _novoComportamento = comportamento.Pk_MatriculaComportamentoAluno <= 0

        _cComportamento = _sComportamento.GetConfigDadosExtraTurmaComportamento(comportamento.AppItem, pkTurma)

        pictGrau.Visible = False
        lblDescricao.Visible = False

        ' Reads the configured grades. For an edit, it may also append the saved grade when that
        ' grade is no longer configured.
        Me.PreencheComboGraus()

        If _isDataETemposEnabled Then
            Me.PreencheCmbTempoLectivo(comportamento.AppItem)
        Else
            Me.PreencheCmbTempoLectivoPreDefinido(_horaInicio, _horaTermo)
        End If
        ' Runs after both combos are built, so the enabled state applies to the filled controls.
        Me.VerificaSeDirectorTurma()
        cbxDocentePublicaComportamento.Visible = _cComportamento.DocentePublicaComportamento

        If Not _novoComportamento Then 'edicao
            Me.SetEdicao()
        Else
            Me.SetNovo(comportamento.FK_Aluno)
        End If

        ' A link to a disciplinary action takes precedence over the direction notice. The whole
        ' control tree is then made read-only and the date picker is detached.
        If comportamento.FK_RegistoDisciplinar > 0 Then
            MyMsg.W("Este registo está associado a uma ação disciplinar e não pode ser editado.")
            Me.SetReadOnly(Me)
        ElseIf comportamento.ConhecimentoDirecao Then
            MyMsg.W("Este registo já foi encaminhado para a direção." & Environment.NewLine & "Se sofrer alguma alteração será novamente reencaminhado.")
        End If

    End Sub

#Region " Set Novo / Edicao "

    Private Sub SetNovo(ByVal pkAluno As Integer)
        ' The direction checkbox is offered only when the configuration allows it, and it always
        ' starts unchecked for a new entry.
        cbxDarConheciomentoDirecao.Visible = _cComportamento.DisponiblizaEnderecos
        cbxDarConheciomentoDirecao.Checked = False
        ' With a fixed date from the second PopulateForm overload, that date is shown instead of
        ' today.
        txtDataComp.Text = If(_isDataETemposEnabled, Now.To_ddmmyyyy_ZeroPadded, _data.To_ddmmyyyy_ZeroPadded)
        pictGrau.BackColor = System.Drawing.Color.Empty
        TxtComportamento.Text = ""
    End Sub

    Private Sub SetEdicao()
        ' Shown when the configuration allows it or when the record was already forwarded. Once
        ' forwarded, the checkbox stays checked and locked, so Save notifies the direction again
        ' on each edit, as the warning in Initialize says.
        cbxDarConheciomentoDirecao.Visible = _cComportamento.DisponiblizaEnderecos Or _comportamento.ConhecimentoDirecao
        cbxDarConheciomentoDirecao.Enabled = Not _comportamento.ConhecimentoDirecao
        cbxDarConheciomentoDirecao.Checked = _comportamento.ConhecimentoDirecao


        cbxDocentePublicaComportamento.Checked = _comportamento.DisponivelEE

        txtDataComp.Text = _comportamento.Data.To_ddmmyyyy_ZeroPadded

        ' Slot rows use their start time as ID. A saved start time that matches no row falls back
        ' to the "Outra" row (ID "0"), and the time is put in txtInicio.
        cmbTempoLectivo.SelectedValue = _comportamento.HoraInicio
        If cmbTempoLectivo.SelectedValue Is Nothing AndAlso Not String.IsNullOrEmpty(_comportamento.HoraInicio) Then
            cmbTempoLectivo.SelectedValue = "0"
            txtInicio.Text = _comportamento.HoraInicio
        End If

        ' Must come after PreencheComboGraus, which decides whether the extra row exists.
        CmbGrauComportamento.SelectedValue = GetEdicaoGrauInicialSelectedValue()
        TxtComportamento.Text = _comportamento.Comportamento.Trim
    End Sub

#End Region

#Region " Tempos Letivos "

    ''' <summary>
    ''' Builds a single row with ID "1" and description "start - end". Because its ID is not "0",
    ''' Save takes both times from this row's columns.
    ''' </summary>
    Private Sub PreencheCmbTempoLectivoPreDefinido(ByVal horaInicio As String, ByVal horaTermo As String)
        Dim dTable As New DataTable
        dTable.Columns.Add("ID", GetType(String))
        dTable.Columns.Add("Descricao", GetType(String))
        dTable.Columns.Add("HoraInicio", GetType(String))
        dTable.Columns.Add("HoraTermo", GetType(String))
        dTable.Rows.Add("1", horaInicio + " - " + horaTermo, horaInicio, horaTermo)
        dTable.AcceptChanges()
        cmbTempoLectivo.SetDataSource(dTable, "ID", "Descricao")
        cmbTempoLectivo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rows are a blank one (ID ""), "Outra" (ID "0") and one row per class slot keyed by start
    ''' time. For example, a slot from 08:15 to 09:05 gives ID "08:15" and the text "08:15 - 09:05".
    ''' The Integer 0 lands in a String column as "0", which matches the string comparisons in Save
    ''' and the change handler.
    ''' </summary>
    Private Sub PreencheCmbTempoLectivo(ByVal appItem As AppItem)

        Dim lTemposLetivosTurma As List(Of InovarServices.DALDTOs.DTOTempoLectivoTurma)
        lTemposLetivosTurma = _sComportamento.GetTemposLetivos(appItem, _pkTurma, _appConfig.AnoLectivo.Inteiro)
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.Columns.Add("HoraInicio", GetType(String))
        dt.Columns.Add("HoraTermo", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add("", "", "", "")
        dt.Rows.Add(0, "Outra", "", "")
        For Each item In lTemposLetivosTurma
            dt.Rows.Add(item.HoraInicio, item.HoraInicio + " - " + item.HoraTermo, item.HoraInicio, item.HoraTermo)
        Next
        dt.AcceptChanges()
        cmbTempoLectivo.SetDataSource(dt, "ID", "Descricao")
        ' The blank row is selected first, so Save reports an invalid slot until the user picks
        ' one.
        If cmbTempoLectivo.Items.Count > 0 Then
            cmbTempoLectivo.SelectedIndex = 0
        End If
    End Sub

#End Region

#End Region

#End Region

#Region " Save "

    ''' <summary>
    ''' Each check writes a message-to-failed entry into badInfo, and BadDataOn stops the save when
    ''' any entry is set. Returns False only on a validation failure. Once the service has been
    ''' called it returns True, after showing any message the service returned as a warning.
    ''' </summary>
    Public Function Save() As Boolean
        Dim badInfo As New Dictionary(Of String, Boolean)
        ' An enrolment key of 0 counts as invalid.
        badInfo("Matrícula inválida.") = _comportamento.Fk_Matricula = 0

        Dim dataComportamento As Date = CData(txtDataComp.Text)
        If Not txtDataComp.Text.IsDate() Then
            badInfo("Data inválida.") = True
        ElseIf Not dataComportamento.Date.IsBetween(_dataMin.Date, _dataMax.Date) Then
            badInfo(String.Format("A data deve estar compreendida entre {0} e {1}.", _dataMin.To_ddmmyyyy_ZeroPadded, _dataMax.To_ddmmyyyy_ZeroPadded)) = True
        End If
        ' For "Outra", the typed time is rejected when it is only the bare ":". For any other
        ' choice, the blank row (ID "") is rejected.
        If CString(cmbTempoLectivo.SelectedValue) = "0" Then
            badInfo("Tempo letivo inválido.") = (txtInicio Is Nothing OrElse txtInicio.Text.Trim = ":")
        Else
            badInfo("Tempo letivo inválido.") = (cmbTempoLectivo.SelectedItem Is Nothing OrElse CString(cmbTempoLectivo.SelectedValue) = "")
        End If
        ' The empty row is rejected. The separator cannot remain selected because the grade change
        ' handler reverts it.
        Dim grauSelecionado As Grau = CmbGrauComportamento.SelectedItem
        badInfo("Grau inválido.") = (grauSelecionado Is Nothing OrElse grauSelecionado.IsEmpty)
        badInfo("Não indicou o comportamento.") = (Trim(TxtComportamento.Text) = "")

        If BadDataOn(badInfo) Then
            Return False
        End If
        _comportamento.Data = dataComportamento
        _comportamento.Comportamento = TxtComportamento.Text.Trim
        ' "Outra" stores the typed start time and an empty end time. Any other row supplies both
        ' times from its HoraInicio and HoraTermo columns.
        _comportamento.HoraInicio = If(CString(cmbTempoLectivo.SelectedValue) = "0", txtInicio.Text, cmbTempoLectivo.GetSelectedItem("HoraInicio", ""))
        _comportamento.HoraTermo = If(CString(cmbTempoLectivo.SelectedValue) = "0", "", cmbTempoLectivo.GetSelectedItem("HoraTermo", ""))
        _comportamento.ConhecimentoDirecao = cbxDarConheciomentoDirecao.Checked
        _comportamento.AnoLetivo = _appConfig.AnoLectivo.Inteiro
        ' Value, description and positive flag come from the row, so a saved grade that is no
        ' longer configured keeps its original data.
        _comportamento.Grau = grauSelecionado.Grau
        _comportamento.Grau_Descricao = grauSelecionado.Descricao
        _comportamento.Grau_Positivo = grauSelecionado.Positivo
        _comportamento.DisponivelEE = cbxDocentePublicaComportamento.Checked

        ' ConhecimentoDirecao was just copied from the checkbox, so both branches reduce to the
        ' checkbox state. For a forwarded record that checkbox is locked in the checked state.
        Dim notificaDirecao As Boolean = (_novoComportamento AndAlso cbxDarConheciomentoDirecao.Checked) _
                OrElse (Not _novoComportamento AndAlso _comportamento.ConhecimentoDirecao)
        ' When no notification is needed, this empty DTO is what the service receives.
        Dim dadosMailDirecao As New InovarServices.GLOBAL_.DTOComportamentoEmailDirecao


        If notificaDirecao Then
            ' The professor name for the e-mail is looked up from the record's professor, not from
            ' the current user.
            Dim nomeProfessor As String = (New InovarServices.EnsinoBasico.ProfessorService).DaNomeReduzidoProfessorOuGera(_comportamento.Fk_Professor, True)
            dadosMailDirecao = New InovarServices.GLOBAL_.DTOComportamentoEmailDirecao() With _
                                                    {.CComportamento = _cComportamento,
                                                     .Comportamento = _comportamento.Comportamento,
                                                     .DataOcorrencia = _comportamento.Data,
                                                     .EmailEnableSSL = _appConfig.ConfigEmail.EmailEnableSSL,
                                                     .EmailSMTP = _appConfig.ConfigEmail.EmailSMTP,
                                                     .EmailLoginSMTP = _appConfig.ConfigEmail.EmailLoginSMTP,
                                                     .EmailPasswSMTP = _appConfig.ConfigEmail.EmailPasswSMTP,
                                                     .EmailPortaSMTP = _appConfig.ConfigEmail.EmailPortaSMTP,
                                                     .Grau = _comportamento.Grau,
                                                     .HoraInicio = _comportamento.HoraInicio,
                                                     .HoraFim = _comportamento.HoraTermo,
                                                     .IsDeleted = False,
                                                     .IsNew = _novoComportamento,
                                                     .PkDisciplina = _comportamento.FK_Disciplina,
                                                                   .NomeDisciplina = _comportamento.Nome_Disciplina,
                                                                   .PkMatricula = _comportamento.Fk_Matricula,
                                                                   .PkTurma = _pkTurma,
                                                     .NomeUser = nomeProfessor,
                                                                 .AppItem = _comportamento.AppItem,
                                                                 .PkProfessor = _comportamento.Fk_Professor
                                                                   }
        End If

        ' The service also receives the user's name and the caller's IP. A non-empty return value
        ' is treated as a message to show, not as a failure.
        Dim badDB As String = _sComportamento.GravaMatriculaComportamentoAluno(_comportamento, notificaDirecao, dadosMailDirecao, _appConfig.User_Nome, GetCallerIP(Me))
        If Not String.IsNullOrEmpty(badDB) Then
            MyMsg.W(badDB)
        End If

        Return True

    End Function

#End Region

#Region " txtDataComp Click "

    ''' <summary>
    ''' Opens the date dialog prefilled with the current text, and its NovaData event writes the
    ''' chosen string back through RefreshData. SetReadOnly detaches this handler.
    ''' </summary>
    Private Sub txtDataComp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtDataComp.Click
        Dim f As New JInsereData
        f.PopulateForm(True, txtDataComp.Text)
        AddHandler f.NovaData, AddressOf RefreshData
        f.ShowDialog()
    End Sub

    Private Sub RefreshData(ByVal data As String)
        txtDataComp.Text = data
    End Sub

#End Region

#Region " cmbTempoLectivo_SelectedValueChanged "

    ''' <summary>
    ''' The manual start-time panel is visible only while the "Outra" row (ID "0") is selected.
    ''' </summary>
    Private Sub cmbTempoLectivo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTempoLectivo.SelectedValueChanged
        If Not SkipSelectedValueChanged(Of String)(cmbTempoLectivo) Then
            pnlHora.Visible = CString(cmbTempoLectivo.SelectedValue) = "0"
        End If
    End Sub

#End Region

#Region " do Read Only "

    ''' <summary>
    ''' Descends only into children that are not one of the handled control types. Buttons are
    ''' hidden, text and masked boxes become read-only, and combos are disabled. RemoveHandler runs
    ''' at every level of recursion, and removing a handler that is no longer attached does nothing.
    ''' </summary>
    Private Sub SetReadOnly(ByVal control As Gizmox.WebGUI.Forms.Control)
        For Each child As Gizmox.WebGUI.Forms.Control In control.Controls
            If TypeOf child Is Gizmox.WebGUI.Forms.Button Then
                child.Visible = False
            ElseIf TypeOf child Is Gizmox.WebGUI.Forms.TextBox Then
                DirectCast(child, Gizmox.WebGUI.Forms.TextBox).ReadOnly = True
            ElseIf TypeOf child Is Gizmox.WebGUI.Forms.MaskedTextBox Then
                DirectCast(child, Gizmox.WebGUI.Forms.MaskedTextBox).ReadOnly = True
            ElseIf TypeOf child Is Gizmox.WebGUI.Forms.ComboBox Then
                child.Enabled = False
            ElseIf child.HasChildren Then
                Me.SetReadOnly(child)
            End If
        Next
        RemoveHandler txtDataComp.Click, AddressOf txtDataComp_Click
    End Sub

#End Region

#Region " >> Combo Graus <<"
    ''' <summary>
    ''' Row model for the grade combo. ID is the bound value: the grade number for configured
    ''' grades, 0 for the empty row, -1 for the separator and _IDGrauNaoExistente for a saved grade
    ''' that is no longer configured.
    ''' </summary>
    Private Class Grau
        Public Property ID As Integer
        Public Property Grau As Integer
        Public Property Descricao As String
        Public Property DescricaoCombobox As String
        Public Property Positivo As Boolean

        Public Property IsEmpty As Boolean = False
        Public Property IsSeparador As Boolean = False

        Public Sub New()

        End Sub

        Public Sub New(id As Integer, grau As Integer, descr As String, positivo As Boolean)
            Me.ID = id
            Me.Grau = grau
            Me.Descricao = descr
            Me.DescricaoCombobox = Me.GetDescricaoCombobox(grau, descr)
            Me.Positivo = positivo
        End Sub

        Public Shared Function GetSeparador() As Grau
            Return New Grau With {.ID = -1, .DescricaoCombobox = "-------------- Registo gravado --------------", .IsSeparador = True}
        End Function

        Public Shared Function GetEmpty() As Grau
            Return New Grau With {.ID = 0, .DescricaoCombobox = "", .IsEmpty = True}
        End Function

        ''' <summary>
        ''' For example, grade 3 with description "X" gives "3     » X", and grade 3 with no
        ''' description gives just "3".
        ''' </summary>
        Private Function GetDescricaoCombobox(grau As Integer, descricao As String) As String
            Dim res As String = CStr(grau)
            If Not String.IsNullOrEmpty(descricao) Then
                res = res & "     » " & descricao
            End If
            Return res
        End Function

    End Class

    ''' <summary>
    ''' The list holds the empty row first, then the active grades in ascending order. The initial
    ''' SelectedValue of 0 therefore picks the empty row, which new entries keep until the user
    ''' chooses.
    ''' </summary>
    Private Sub PreencheComboGraus()
        Me._graus.Add(Grau.GetEmpty())
        For Each item In Me._cComportamento.GetGraus().Where(Function(x) x.Ativo).OrderBy(Function(x) x.Grau)
            Me._graus.Add(New Grau(item.Grau, item.Grau, item.Descricao, item.Positiva))
        Next

        If Not _novoComportamento Then
            ' Applies to edits from school year 2016 onward. A saved grade matches a configured
            ' one only when its value, trimmed description and positive flag are all equal. For
            ' example, grade 4 whose description changed after saving gets a separator plus its
            ' own row with ID -2.
            If _comportamento.AnoLetivo >= 2016 AndAlso Not _graus.Any(Function(x) x.Grau = _comportamento.Grau AndAlso x.Descricao.Trim = _comportamento.Grau_Descricao.Trim AndAlso x.Positivo = _comportamento.Grau_Positivo) Then
                ' Já existe registo gravado, porém o grau não está definido na incial do ano letivo
                _graus.Add(Grau.GetSeparador())
                _graus.Add(New Grau(_IDGrauNaoExistente, _comportamento.Grau, _comportamento.Grau_Descricao, _comportamento.Grau_Positivo))
                _grauGravadoNaoExistente = True
            End If
        End If


        CmbGrauComportamento.DisplayMember = "DescricaoCombobox"
        CmbGrauComportamento.ValueMember = "ID"
        CmbGrauComportamento.DataSource = _graus
        CmbGrauComportamento.SelectedValue = 0
        pictGrau.BackColor = System.Drawing.Color.Empty
        CmbGrauComportamento.DropDownWidth = 430
    End Sub

    ''' <summary>
    ''' Choosing the separator restores the previous ID and exits, leaving _selectedGrau unchanged.
    ''' A grade with a description shows that description in the label and tooltip. A grade without
    ''' one shows a coloured box for grades 1 to 6, darker for higher grades, and transparent
    ''' otherwise.
    ''' </summary>
    Private Sub cmbGrau_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbGrauComportamento.SelectedValueChanged
        If Not SkipSelectedValueChanged(Of Integer)(CmbGrauComportamento) Then
            pictGrau.BackColor = System.Drawing.Color.Empty
            Dim grau As Grau = CmbGrauComportamento.SelectedItem
            If grau IsNot Nothing Then
                If (grau.IsSeparador) Then
                    CmbGrauComportamento.SelectedValue = Me._selectedGrau
                    Exit Sub
                Else
                    Me._selectedGrau = grau.ID
                End If
                If grau.IsEmpty Then
                    pictGrau.Visible = False
                    lblDescricao.Visible = False
                ElseIf grau.Descricao <> "" Then
                    pictGrau.Visible = False
                    lblDescricao.Visible = True
                    lblDescricao.Text = grau.Descricao
                    Me.ToolTip1.SetToolTip(lblDescricao, grau.Descricao)
                Else
                    lblDescricao.Visible = False
                    pictGrau.Visible = True
                    Select Case grau.Grau
                        Case 1
                            pictGrau.BackColor = System.Drawing.Color.LightSteelBlue
                        Case 2
                            pictGrau.BackColor = System.Drawing.Color.CornflowerBlue
                        Case 3
                            pictGrau.BackColor = System.Drawing.Color.SteelBlue
                        Case 4
                            pictGrau.BackColor = System.Drawing.Color.RoyalBlue
                        Case 5
                            pictGrau.BackColor = System.Drawing.Color.MediumBlue
                        Case 6
                            pictGrau.BackColor = System.Drawing.Color.MidnightBlue
                        Case Else
                            pictGrau.BackColor = System.Drawing.Color.Transparent
                    End Select
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns the ID to preselect when editing. This is the extra row's ID when one was added, and
    ''' otherwise the saved grade number, which equals the ID of the matching configured row.
    ''' </summary>
    Private Function GetEdicaoGrauInicialSelectedValue() As Integer
        If Me._grauGravadoNaoExistente Then
            Return Me._IDGrauNaoExistente
        End If
        Return _comportamento.Grau
    End Function


End Class
