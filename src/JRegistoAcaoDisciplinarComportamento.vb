' Drives a form for adding or editing one disciplinary record of a student: the occurrence, its
' motive, the measure applied, the relator, the linked behaviour records and any attached files.
' PopulateForm must run first. It stores the keys, fills both combos, loads an existing record
' when its key is positive, and then applies read-only or permission rules, with dirty warnings
' switched off while it fills the form. Files and behaviours live in the lists _ficheiros and
' _comportamentos, which are mirrored into grids whose row tags hold the DTOs. Save writes the
' record, relinks behaviours and stores files under the returned key, and closes only when every
' file succeeded.
Imports System.IO
Imports EnsinoBasico
Imports EnsinoBasico.Utils
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarServices
Imports InovarServices.GLOBAL_

Public Class JRegistoAcaoDisciplinarComportamento
#Region "Events, Properties, Constructor, Load"
    ''' <summary>
    ''' Raised only by Save, after the record, behaviours and all files were stored. Its handlers
    ''' are detached in DisposeHandlers.
    ''' </summary>
    Public Event GravouDados()
    Private ReadOnly _service As New AccoesDisciplinaresService
    Private ReadOnly _serviceUtil As New UtilService

    ''' <summary>
    ''' Zero means a new record. PopulateForm loads data only when it is positive, and Save
    ''' overwrites it with the key the service returns.
    ''' </summary>
    Private _pkregistodisciplinar As Integer
    Private _pkmatricula As Integer
    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Files held in memory, including bytes not yet stored. FillFiles rebuilds the grid from this
    ''' list, and SaveFiles replaces the list with the grid's row tags.
    ''' </summary>
    Private _ficheiros As New List(Of DTOFicheiroAcaoDisciplinar)()
    ''' <summary>
    ''' Behaviour records linked to this record. Only their keys are sent on save.
    ''' </summary>
    Private _comportamentos As New List(Of DALDTOs.DTOComportamentoAluno)
    ''' <summary>
    ''' Zero means no relator, and IsUserRelator treats zero as never matching.
    ''' </summary>
    Private _pkRelator As Integer = 0
    Private _nomeRelator As String = String.Empty
    Private _appItem As AppItem
    Private _idAluno As Integer
    Private _pkTurma As Integer
    Private _pkProfessor As Integer
    Private _appConfig As MyApplicationHelper
    ''' <summary>
    ''' Shown in the delete column of both the files grid and the behaviours grid.
    ''' </summary>
    Private ReadOnly _deleteIcon As AssemblyResourceHandle = InovarAlunos.EmbeddedResources.MyResources.GetIcon(InovarAlunos.EmbeddedResources.MyResourcesIcons.Icone_Funcao_Remover)
#End Region

    Public Sub PopulateForm(ByVal app As AppItem, pkProfessor As Integer, pkregistodisciplinar As Integer, ByVal idAluno As Integer, ByVal pkmatricula As Integer, pkTurma As Integer, ByVal appConfig As MyApplicationHelper, isReadonly As Boolean)
        _pkProfessor = pkProfessor
        _pkregistodisciplinar = pkregistodisciplinar
        _pkmatricula = pkmatricula
        _appItem = app
        _idAluno = idAluno
        _pkTurma = pkTurma
        _appConfig = appConfig

        ' Filling controls from code must not mark the form dirty, so warnings stay off until the
        ' end of this method.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        ' Titulo
        SetTitulo(idAluno)

        ' The combos are filled before PreencheDados so that setting SelectedValue can find the
        ' stored keys.
        PreencheComboMotivo()
        PreencheComboPena()
        ' Ficheiros
        If pkregistodisciplinar > 0 Then
            _ficheiros = _service.Ficheiros_Get(_pkregistodisciplinar)
            FillFiles()
            ' PreencheDados sets _pkRelator, which SetPermissoes reads through IsUserRelator, so
            ' it must run before the permission step. For a new record _pkRelator stays 0.
            PreencheDados()
        End If

        If isReadonly Then
            SetReadOnly() ' Tem que ser antes para ficar a rowTemplate tipo ReadOnly
        Else
            SetPermissoes()
        End If

        ' The configuration flags only hide panels. They are applied after permissions in both the
        ' read-only and the editable case.
        If Not _appConfig.ConfigExtra.AcoesDiscAddEdit_UsaComportamentos Then
            pnlComportamentos.Visible = False
        End If
        If Not _appConfig.ConfigExtra.AcoesDiscAddEdit_UsaRelator Then
            pnlRelator.Visible = False
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
#Region "Titulo"
    ''' <summary>
    ''' Appends " (process number - name)" to the caption. A zero key skips the student lookup.
    ''' </summary>
    Private Sub SetTitulo(ByVal pkAluno As Integer)
        If pkAluno <> 0 Then
            Dim aluno As DALIDENT.IdentAluno = New AlunoService().DaDadosAlunoPeloPK(pkAluno)

            Text &= " (" & aluno.NumeroProcesso & " - " & aluno.Nome & ")"
        End If
    End Sub
#End Region

#Region "Permissões"
    ''' <summary>
    ''' Besides locking the controls, hides the delete column of both grids and detaches the date
    ''' click handlers so the date dialogs cannot open.
    ''' </summary>
    Private Sub SetReadOnly()
        SetReadOnly(Me)
        dgComportamentosColDelete.Visible = False
        dgFiles_colApagar.Visible = False
        RemoveHandler msktxtDataOcorrencia.Click, AddressOf msktxtDataOcorrencia_Click
        RemoveHandler msktxtDataMedida.Click, AddressOf msktxtDataMedida_Click
    End Sub

    ''' <summary>
    ''' Walks the control tree recursively, descending only into containers that are not one of the
    ''' listed control types. After each level, the files grid is re-enabled but read-only, so rows
    ''' can still be double-clicked to download while DGV_CellClick refuses deletion.
    ''' </summary>
    Private Sub SetReadOnly(control As Control)
        For Each ctrl As Control In control.Controls
            If TypeOf ctrl Is Button Then
                ctrl.Visible = False

            ElseIf TypeOf ctrl Is TextBox Then
                CType(ctrl, TextBox).ReadOnly = True

            ElseIf TypeOf ctrl Is MaskedTextBox Then
                CType(ctrl, MaskedTextBox).ReadOnly = True
                ctrl.Cursor = Cursors.Default

            ElseIf TypeOf ctrl Is ComboBox Then
                ctrl.Enabled = False

            ElseIf TypeOf ctrl Is DateTimePicker Then
                ctrl.Enabled = False

            ElseIf TypeOf ctrl Is DataGridView Then
                ctrl.Enabled = False

            ElseIf ctrl.HasChildren Then
                Call SetReadOnly(ctrl)
            End If
        Next
        DGV.ReadOnly = True
        DGV.Enabled = True
        dgFiles_colFicheiro.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Without full control, the relator keeps editing but cannot change the relator, the process
    ''' number or add motives or measures, and every other user gets a read-only form. With full
    ''' control but no advanced editing, only the relator search is hidden.
    ''' </summary>
    Private Sub SetPermissoes()
        If Not _appConfig.ConfigExtra.AcoesDiscAddEdit_ControloTotal Then
            If IsUserRelator() Then 'Deixa só ver dados do processo
                btnPesquisaRelator.Visible = False
                txtNumeroProcessoDisciplinar.ReadOnly = True
                BtNovaMedida.Visible = False
                BtNovoMotivo.Visible = False
            Else 'Deixa ver dados mas não gravar
                SetReadOnly()
            End If
        ElseIf Not _appConfig.ConfigExtra.AcoesDiscAddEdit_EdicaoAvancada Then
            btnPesquisaRelator.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both keys must match and be nonzero. For example, relator 12 and professor 12 gives True,
    ''' but relator 0 and professor 0 gives False.
    ''' </summary>
    Private Function IsUserRelator() As Boolean
        Return _pkRelator <> 0 AndAlso _pkRelator = _pkProfessor
    End Function
#End Region

#Region "Combos"
    ''' <summary>
    ''' Row 0 "--" is the placeholder that an unset motive key of 0 selects. Descriptions longer
    ''' than 50 characters are cut: a 70-character description shows its first 50 characters plus "
    ''' ...". Also called from the motive child form, so the DataSource is rebuilt each time.
    ''' </summary>
    Private Sub PreencheComboMotivo()
        Dim dt As New DataTable
        dt.Columns.Add("IDMotivo", GetType(Integer))
        dt.Columns.Add("Motivo", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add(0, "--")

        For Each motivo In _service.GetMotivosDisciplinares(_appConfig.Escola_ID)
            dt.Rows.Add(motivo.PK_MotivoDisciplinar, motivo.Codigo & " » " & If(Len(motivo.Descricao) > 50, Mid(motivo.Descricao, 1, 50) & " ...", motivo.Descricao))
        Next
        dt.AcceptChanges()
        '
        cmbTipo.DisplayMember = "Motivo"
        cmbTipo.ValueMember = "IDMotivo"
        cmbTipo.DataSource = dt.DefaultView
    End Sub

    ''' <summary>
    ''' Same layout as the motive combo, with the 0 "--" placeholder, but descriptions are not
    ''' truncated.
    ''' </summary>
    Private Sub PreencheComboPena()
        Dim dt As New DataTable
        dt.Columns.Add("IDPena", GetType(Integer))
        dt.Columns.Add("Pena", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add(0, "--")
        For Each pena In _service.GetPenasDisciplinares(_appConfig.Escola_ID)
            dt.Rows.Add(pena.PK_PenaDisciplinar, pena.Codigo & " » " & pena.Descricao)
        Next
        dt.AcceptChanges()
        '
        CmbMedida.DisplayMember = "Pena"
        CmbMedida.ValueMember = "IDPena"
        CmbMedida.DataSource = dt.DefaultView
    End Sub

    ''' <summary>
    ''' Loads the stored record into the controls. The relator goes through UpdateRelator so the
    ''' fields Save reads and the visible text agree, and the linked behaviours are then loaded.
    ''' </summary>
    Private Sub PreencheDados()
        Dim dto As DALDTOs.DTOAcaoDisciplinar = _service.GetRegistoDisciplinar(_pkregistodisciplinar)
        txtNumeroProcessoDisciplinar.Text = dto.NumProcessoDisciplinar
        msktxtDataOcorrencia.Text = CDateToStr(dto.DataOcorrencia.To_ddmmyyyy_ZeroPadded, "__-__-____")
        msktxtDataMedida.Text = CDateToStr(dto.DataPena, "__-__-____")
        TxtObservacoesProcessoDisciplinar.Text = dto.ObservacoesOcorrencia
        CmbMedida.SelectedValue = dto.FK_PenaDisciplinar
        cmbTipo.SelectedValue = dto.FK_MotivoDisciplinar
        txtObsMedida.Text = dto.ObservacoesPena
        UpdateRelator(dto.FK_Relator, dto.NomeRelator)
        GetComportamentos()
    End Sub
#End Region

#Region "BtNovo"
    Private Sub BtNovoMotivo_Click(sender As Object, e As EventArgs) Handles BtNovoMotivo.Click
        Dim form As New JMotivoBasico
        ' Reloads the combo after a motive is saved or deleted in the child form.
        AddHandler form.GravouDados, AddressOf PreencheComboMotivo
        form.PopulateForm(_appConfig.Escola_ID)
        form.ShowDialog()
    End Sub

    Private Sub BtNovaMedida_Click(sender As Object, e As EventArgs) Handles BtNovaMedida.Click
        Dim form As New JMedidaDisciplinarBasico
        AddHandler form.GravouDados, AddressOf PreencheComboPena
        form.PopulateForm(_appConfig.Escola_ID)
        form.ShowDialog()
    End Sub

#End Region

#Region "Inserir/Editar/Save"
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()
    End Sub
    Private Sub Save()
        ' Only the process number is validated; the dates are converted without checks.
        Dim badDataDict As New Dictionary(Of String, Boolean)
        ' The measure date stays a string for the DTO, while the occurrence date is parsed to a
        ' Date.
        Dim dataMedida As String = CDateToStr(msktxtDataMedida.Text, "")
        Dim dataOcorrencia As Date = CDateMinha(msktxtDataOcorrencia.Text)

        badDataDict.Add("O nº de processo disciplinar é obrigatório.", String.IsNullOrEmpty(txtNumeroProcessoDisciplinar.Text))
        If BadDataOn(badDataDict) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim dto As New DALDTOs.DTOAcaoDisciplinar()
        dto.PK_RegistoDisciplinar = _pkregistodisciplinar
        dto.DataOcorrencia = dataOcorrencia
        dto.DataPena = dataMedida
        dto.FK_MotivoDisciplinar = CInteger(cmbTipo.SelectedValue)
        dto.FK_PenaDisciplinar = CInteger(CmbMedida.SelectedValue)
        dto.ObservacoesOcorrencia = TxtObservacoesProcessoDisciplinar.Text
        dto.NumProcessoDisciplinar = txtNumeroProcessoDisciplinar.Text
        dto.FK_Matricula = _pkmatricula
        dto.ObservacoesPena = txtObsMedida.Text
        dto.FK_Relator = _pkRelator
        dto.NomeRelator = _nomeRelator
        dto.FK_Aluno = _idAluno
        dto.FK_Turma = _pkTurma
        dto.AnoLetivo = _appConfig.AnoLectivo.Inteiro
        dto.AppItem = _appItem

        ' The returned key links the behaviours and files of a new record, and is kept so that a
        ' save repeated after a file failure updates that record instead of inserting another.
        Dim pkRegisto As Integer = _service.GravaRegistoDisciplinar(dto)
        _pkregistodisciplinar = pkRegisto

        ' The full current list of behaviour keys is sent on every save, including ones that were
        ' already linked.
        SaveComportamentos(pkRegisto)

        Dim failedToSave As List(Of String) = SaveFiles(pkRegisto)
        ' On a file failure the form stays open and GravouDados is not raised, although the record
        ' and the behaviours are already stored.
        If failedToSave.Any Then
            MyMsg.W("Não foi possível gravar os seguintes ficheiros: " & Environment.NewLine & String.Join(Environment.NewLine, failedToSave))
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        RaiseEvent GravouDados()

        Me.Cursor = Cursors.Default
        ' Handlers are removed before closing so no listener is left attached to a disposed form.
        DisposeHandlers()
        Close()
        Dispose()
    End Sub
#End Region
#Region "Ficheiros"
    ''' <summary>
    ''' Each row's tag holds its file DTO, which every grid handler reads back instead of the cell
    ''' text.
    ''' </summary>
    Public Sub FillFiles()
        DGV.Rows.Clear()
        For Each ficheiro In _ficheiros
            DGV.Rows.Add(ficheiro.FileNAme, ficheiro.Description, _deleteIcon)
            DGV.LastRow.Tag = ficheiro
        Next
    End Sub

    ''' <summary>
    ''' Reads the whole file into memory and adds it to _ficheiros. It is stored only when Save
    ''' runs. On failure it warns and exits; Finally still restores the cursor, but the grid is not
    ''' refreshed.
    ''' </summary>
    Private Sub AddFile(ByVal strFilePath As String, NomeF As String)
        Me.Cursor = Cursors.WaitCursor
        Dim fs As FileStream
        Dim FI As FileInfo
        Dim bytesA As Byte()

        Try
            'Ler as bytes
            fs = New FileStream(strFilePath, FileMode.Open, FileAccess.Read)
            FI = New FileInfo(strFilePath)
            bytesA = New BinaryReader(fs).ReadBytes(CInteger(FI.Length))
            fs.Close()

            ' Criar e guardar ficheiro
            Dim f As New DTOFicheiroAcaoDisciplinar
            f.File = bytesA
            f.FileNAme = NomeF
            _ficheiros.Add(f)
        Catch ex As Exception
            MyMsg.W("Erro ao abrir o ficheiro.")
            Exit Sub
        Finally
            fs = Nothing
            FI = Nothing
            bytesA = Nothing
            Me.Cursor = Cursors.Default
        End Try

        FillFiles()
    End Sub

    ''' <summary>
    ''' Rebuilds _ficheiros from the grid tags, so the grid's rows and any edited descriptions are
    ''' what gets stored. A file that throws is recorded by name and the loop goes on. For example,
    ''' with three files where the second fails, files 1 and 3 are sent and the result holds only
    ''' the second name.
    ''' </summary>
    Private Function SaveFiles(ByVal idRegisto As Integer) As List(Of String)
        Dim tempFiles As New List(Of DTOFicheiroAcaoDisciplinar)()
        For Each row As DataGridViewRow In DGV.Rows
            Dim f As DTOFicheiroAcaoDisciplinar = TryCast(row.Tag, DTOFicheiroAcaoDisciplinar)
            tempFiles.Add(f)
        Next

        Dim failedToSave As New List(Of String)

        _ficheiros = tempFiles
        For Each ficheiro In _ficheiros
            Try
                ficheiro.IDLigacao = idRegisto
                ' A file without an identifier gets a new GUID. An existing identifier is kept, so
                ' a repeated save reuses it.
                ficheiro.IDFile = If(ficheiro.IDFile Is Nothing, Guid.NewGuid.ToString, ficheiro.IDFile)

                _service.Ficheiros_Save(ficheiro, _appConfig.User_Nome, GetCallerIP(Me))
            Catch ex As Exception
                failedToSave.Add(ficheiro.FileNAme)
            End Try
        Next

        Return failedToSave
    End Function

    ''' <summary>
    ''' Asks for confirmation. The removal itself happens in OnDeleteFile, through the dialog
    ''' callback.
    ''' </summary>
    Private Sub DeleteFile(ByVal file As DTOFicheiroAcaoDisciplinar)
        If file Is Nothing Then
            MyMsg.W("Tem que selecionar um ficheiro")
            Exit Sub
        End If

        MyMsg(Of DTOFicheiroAcaoDisciplinar, DTOFicheiroAcaoDisciplinar).YN("Deseja remover o ficheiro selecionado ?", AddressOf OnDeleteFile, file)
    End Sub
    ''' <summary>
    ''' Acts on the tag of the grid's current row, not on the argument. A file with an ID is deleted
    ''' through the service at once, before any Save, while a file that was never stored only leaves
    ''' the list.
    ''' </summary>
    Public Sub OnDeleteFile(ByVal file As DTOFicheiroAcaoDisciplinar)
        If DGV.CurrentRow Is Nothing Then Exit Sub
        Dim f As DTOFicheiroAcaoDisciplinar = TryCast(DGV.CurrentRow.Tag, DTOFicheiroAcaoDisciplinar)
        If f Is Nothing Then Exit Sub

        _ficheiros.Remove(f)
        If f.ID IsNot Nothing Then _service.Ficheiros_Delete(f)
        FillFiles()
    End Sub

    Private Sub OpenFile(ByVal f As DTOFicheiroAcaoDisciplinar)
        SendFile(f.File, f.FileNAme, DownloadContentType.Attachment)
    End Sub

    ''' <summary>
    ''' The selected files are handled in OpenFileDialog1_FileOk.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        OpenFileDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Reads each posted file through AddFile, using its path and the client's file name. Errors
    ''' are swallowed, and the grid is refreshed and the form marked dirty even if nothing was
    ''' added.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            Dim OpenFileDialog As OpenFileDialog = CType(sender, OpenFileDialog)

            If OpenFileDialog.Files.Count = 0 Then
                MyMsg.W("Tem que seleccionar pelo menos um ficheiro.")
                Return
            End If

            For i As Integer = 0 To OpenFileDialog.Files.Count - 1
                Dim strFilePath As String = OpenFileDialog.Files(i).FileName
                ' GetFileName keeps only the file name from the posted name, dropping any client
                ' folder path.
                Dim strFileName As String = IO.Path.GetFileName(CType(OpenFileDialog.Files(i), Gizmox.WebGUI.Common.Resources.HttpPostedFileHandle).PostedFileName)
                AddFile(strFilePath, strFileName)
            Next
        Catch ex As Exception

        End Try
        FillFiles()
        dirtyWarning.IsInEditMode = True

    End Sub

    ''' <summary>
    ''' Whatever value the edited cell holds is stored as the file's Description, which SaveFiles
    ''' later reads from the tag.
    ''' </summary>
    Private Sub DGV_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        If DataGrids.SkipCellClick(DGV, e) Then Exit Sub
        Dim f As DTOFicheiroAcaoDisciplinar = DGV.CurrentTag(Of DTOFicheiroAcaoDisciplinar)(e.RowIndex)
        Dim cell As Object = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        f.Description = CString(cell)
        DGV.Rows(e.RowIndex).Tag = f
    End Sub

    ''' <summary>
    ''' A double-click on the file-name column downloads the bytes as an attachment.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        If DataGrids.SkipCellClick(DGV, e) Then Exit Sub

        Dim f As DTOFicheiroAcaoDisciplinar = DGV.CurrentTag(Of DTOFicheiroAcaoDisciplinar)(e.RowIndex)
        If e.ColumnIndex = dgFiles_colFicheiro.Index Then OpenFile(f)
    End Sub

    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        ' A read-only grid, set by SetReadOnly, blocks deletion here while still allowing
        ' downloads by double-click.
        If DataGrids.SkipCellClick(DGV, e) OrElse DGV.ReadOnly Then Exit Sub

        Dim f As DTOFicheiroAcaoDisciplinar = DGV.CurrentTag(Of DTOFicheiroAcaoDisciplinar)(e.RowIndex)
        If e.ColumnIndex = dgFiles_colApagar.Index Then DeleteFile(f)
    End Sub
#End Region

#Region "Relator"
    ''' <summary>
    ''' The chosen teacher comes back through RelatorPesquisado.
    ''' </summary>
    Private Sub btnPesquisaRelator_Click(sender As Object, e As EventArgs) Handles btnPesquisaRelator.Click
        Dim fn As New Action(Of DALDTOs.DTOProfessores)(AddressOf RelatorPesquisado)
        Dim pesquisaDoc As New JPesquisaDocentes
        pesquisaDoc.ShowDialog()
        pesquisaDoc.PopulateForm(_appConfig, fn)
    End Sub

    ''' <summary>
    ''' A null result means no teacher was chosen, and the current relator is left unchanged.
    ''' </summary>
    Private Sub RelatorPesquisado(ByVal docente As DALDTOs.DTOProfessores)
        If docente Is Nothing Then Exit Sub

        UpdateRelator(docente.PK_Professor, docente.Nome)
        dirtyWarning.IsInEditMode = True
    End Sub

    ''' <summary>
    ''' Save reads _pkRelator and _nomeRelator, not the text box, so every relator change must pass
    ''' through here.
    ''' </summary>
    Private Sub UpdateRelator(pk As Integer, nome As String)
        _pkRelator = pk
        _nomeRelator = nome
        txtRelator.Text = nome
    End Sub

#End Region

#Region "Comportamentos"
    ''' <summary>
    ''' Sends the keys of every behaviour currently in the list to the service, together with the
    ''' record key.
    ''' </summary>
    Private Sub SaveComportamentos(pkRegisto As Integer)
        Dim pkComportamentos As IEnumerable(Of Integer) = _comportamentos.Select(Function(x) x.Pk_MatriculaComportamentoAluno)
        _service.UpdateComportamentosRegistoDisciplinar(pkComportamentos, pkRegisto)
    End Sub
    Private Sub GetComportamentos()
        ' The loaded list is copied so that later AddRange and Remove calls change only the form's
        ' own list.
        Dim temp As List(Of DALDTOs.DTOComportamentoAluno) = New ComportamentoAlunoService().GetComportamentosAcaoDisciplinar(_pkregistodisciplinar)
        _comportamentos = New List(Of DALDTOs.DTOComportamentoAluno)(temp)
        FillDGComportamentos()
    End Sub

    ''' <summary>
    ''' Each row shows "professor(discipline)" and the time as "start-end". The label shows the
    ''' count, for example "(3)" for three records.
    ''' </summary>
    Private Sub FillDGComportamentos()
        dgComportamentos.Clear()

        For Each comportamento In _comportamentos
            Dim prof As String = comportamento.ProfessorNomeReduzido & "(" & comportamento.Nome_Disciplina & ")"
            Dim hora As String = comportamento.HoraInicio + "-" + comportamento.HoraTermo
            dgComportamentos.Rows.Add(comportamento.Comportamento, comportamento.Grau.ToString, comportamento.Data.To_ddmmyyyy_ZeroPadded, hora, prof, _deleteIcon)
            dgComportamentos.LastRow.Tag = comportamento
        Next

        lblComportamentos.Text = "Registos de comportamento associados ({0})".FormatWith(_comportamentos.Count)
    End Sub

    ''' <summary>
    ''' Called back by the chooser form. A null or empty selection changes nothing and does not mark
    ''' the form dirty.
    ''' </summary>
    Private Sub ComportamentosAdicionados(arg As List(Of DALDTOs.DTOComportamentoAluno))
        If arg Is Nothing OrElse Not arg.Any Then Exit Sub
        _comportamentos.AddRange(arg)
        FillDGComportamentos()
        dirtyWarning.IsInEditMode = True
    End Sub

    ''' <summary>
    ''' A negative index, such as a click on a header, is ignored.
    ''' </summary>
    Private Sub RemoverComportamento(rowIndex As Integer)
        If rowIndex < 0 Then Exit Sub

        Dim comportamento As DALDTOs.DTOComportamentoAluno = CType(dgComportamentos.Rows(rowIndex).Tag, DALDTOs.DTOComportamentoAluno)
        If comportamento Is Nothing Then Exit Sub
        MyMsg(Of DALDTOs.DTOComportamentoAluno, DALDTOs.DTOComportamentoAluno).YN("Remover o registo de comportamento selecionado?", AddressOf OnRemoverComportamento, comportamento)
    End Sub

    ''' <summary>
    ''' Removes the behaviour only from the list. The service receives the reduced key list on the
    ''' next Save.
    ''' </summary>
    Private Sub OnRemoverComportamento(comportamento As DALDTOs.DTOComportamentoAluno)
        _comportamentos.Remove(comportamento)
        FillDGComportamentos()
        dirtyWarning.IsInEditMode = True
    End Sub

    ''' <summary>
    ''' The keys already linked are passed to the chooser, and its selection returns through
    ''' ComportamentosAdicionados.
    ''' </summary>
    Private Sub btnAddComportamentos_Click(sender As Object, e As EventArgs) Handles btnAddComportamentos.Click
        Dim fn As New Action(Of List(Of DALDTOs.DTOComportamentoAluno))(AddressOf ComportamentosAdicionados)
        Dim comportamentosPKs As IEnumerable(Of Integer) = _comportamentos.Select(Function(x) x.Pk_MatriculaComportamentoAluno)

        Dim form As New JEscolheComportamentos
        form.ShowDialog()
        form.PopulateForm(_appItem, _pkmatricula, fn, comportamentosPKs)
    End Sub

    ''' <summary>
    ''' A click on the description column shows the full behaviour text in a message box.
    ''' </summary>
    Private Sub dgComportamentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgComportamentos.CellClick
        If (e.ColumnIndex = dgComportamentosColDelete.Index) Then
            RemoverComportamento(e.RowIndex)
        ElseIf (e.ColumnIndex = dgComportamentosColDescricao.Index) AndAlso e.RowIndex >= 0 Then
            Dim comportamento As DALDTOs.DTOComportamentoAluno = CType(dgComportamentos.Rows(e.RowIndex).Tag, DALDTOs.DTOComportamentoAluno)
            MyMsg.W(comportamento.Comportamento, "Comportamento")
        End If
    End Sub

#End Region

    Private Sub JRegistoAcaoDisciplinarComportamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
        DisposeHandlers()
    End Sub
    ''' <summary>
    ''' Walks the event's invocation list and detaches each handler one by one.
    ''' </summary>
    Private Sub DisposeHandlers()
        If GravouDadosEvent IsNot Nothing Then
            For Each d As [Delegate] In GravouDadosEvent.GetInvocationList
                RemoveHandler GravouDados, DirectCast(d, GravouDadosEventHandler)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The save button is the warning control, and every control on the form is watched for
    ''' changes.
    ''' </summary>
    Private Sub JRegistoAcaoDisciplinarComportamento_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningControl(btnSave)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    ''' <summary>
    ''' The chosen date comes back through OnDataOcorrenciaChanged, which stores it as returned.
    ''' </summary>
    Private Sub msktxtDataOcorrencia_Click(sender As Object, e As EventArgs) Handles msktxtDataOcorrencia.Click
        MyMsg.Date(True, msktxtDataOcorrencia.Text, AddressOf OnDataOcorrenciaChanged)
    End Sub
    Private Sub OnDataOcorrenciaChanged(ByVal data As String)
        msktxtDataOcorrencia.Text = data
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub msktxtDataMedida_Click(sender As Object, e As EventArgs) Handles msktxtDataMedida.Click
        MyMsg.Date(False, msktxtDataMedida.Text, AddressOf OnDataMedidaChanged)
    End Sub
    ''' <summary>
    ''' Unlike the occurrence date, the returned measure date is passed through CDateToStr with the
    ''' mask text before being shown.
    ''' </summary>
    Private Sub OnDataMedidaChanged(ByVal data As String)
        msktxtDataMedida.Text = CDateToStr(data, "__-__-____")
        dirtyWarning.IsInEditMode = True
    End Sub

End Class
