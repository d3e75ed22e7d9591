' Shows a student's disciplinary records in a grid and lets the user open, create or delete them.
' PopulateForm stores the context, applies permissions, loads rows through
' AccoesDisciplinaresService and then applies Confp, so SetConf must be called before it for Confp
' to count. Each grid row keeps its DTOAcaoDisciplinar in Tag, which double-click and delete read
' back. The edit dialog raises GravouDados, which reloads the grid through Fill.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions
Imports InovarServices.GLOBAL_
Imports InovarMais.Core.Web.Extensions
Imports InovarMais.Core
Imports InovarMais.Core.Web
Imports InovarServices.AcessoMenusAlunos
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarServices.DALDTOs
Imports InovarServices
Imports EnsinoBasico
Imports InovarAlunos.EmbeddedResources

Public Class AccoesDisciplinaresDoAlunoTurma
    Inherits UserControlBase

    Private Confp As ConfiguracaoDeAcesso
    Private _pkTurma As Integer
    Private _pkProfessor As Integer
    Private _pkMatricula As Integer
    Private _pkAluno As Integer
    Private _appConfig As MyApplicationHelper
    Private _appItem As AppItem
    Private _podeConsultarRegistoCompleto As Boolean
    Private _podeCriarEditar As Boolean

    ''' <summary>
    ''' Fields are assigned first because SetPermissions and Fill read them. DefineAcesso runs last,
    ''' so it can still remove the double-click handler that SetPermissions added.
    ''' </summary>
    Public Sub PopulateForm(appItem As AppItem, pkTurma As Integer, pkProfessor As Integer, pkMatricula As Integer, pkAluno As Integer, appConfig As MyApplicationHelper, podeConsultarRegistoCompleto As Boolean, podeCriarEditar As Boolean)
        _appItem = appItem
        _pkTurma = pkTurma
        _pkProfessor = pkProfessor
        _pkMatricula = pkMatricula
        _pkAluno = pkAluno
        _appConfig = appConfig
        _podeConsultarRegistoCompleto = podeConsultarRegistoCompleto
        _podeCriarEditar = podeCriarEditar

        SetPermissions(podeConsultarRegistoCompleto, podeCriarEditar)

        Fill()
        DefineAcesso()
    End Sub

    Public Sub SetConf(confp As ConfiguracaoDeAcesso)
        Me.Confp = confp
    End Sub

    ''' <summary>
    ''' Needs a parent control. Each column gets its percentage of the parent's width, for example
    ''' 15.5% of 800 px gives 124 px. The buttons are then placed just right of the first column.
    ''' </summary>
    Public Sub SetWidths()
        Dim GridWidth As Integer = Parent.Width
        Dim ColumnsWidth As Dictionary(Of Integer, Double) = SplitColumns()

        For Each column As DataGridViewColumn In DGV.Columns
            Dim percentageWidth As Double = ColumnsWidth(column.Index)
            column.Width = CInt(percentageWidth * GridWidth / 100)
        Next
        DGV.Update()

        btnNew.Left = DGV.Left + DGV.Columns(0).Width
        btnDel.Left = btnNew.Left + btnNew.Width
    End Sub

    ''' <summary>
    ''' The percentages add up to 100. Any grid column missing here makes the lookup in SetWidths
    ''' throw.
    ''' </summary>
    Private Function SplitColumns() As Dictionary(Of Integer, Double)
        Return New Dictionary(Of Integer, Double) From {
            {dgtDataOcorrencia.Index, 15.5},
            {dgtMotivo.Index, 26.1},
            {dgtProcDisciplinar.Index, 15.1},
            {dgtMedida.Index, 22.8},
            {dgtDataMedida.Index, 20.5}
            }
    End Function


    ''' <summary>
    ''' Clears the grid first so a reload after saving does not duplicate rows. Wrap mode and row
    ''' auto-resizing let long text span several lines.
    ''' </summary>
    Private Sub Fill()
        Clean()
        Dim service As New AccoesDisciplinaresService()

        For Each item As DTOAcaoDisciplinar In service.GetRegistosDisciplinares_Matriculas(_pkMatricula, _appItem)
            DGV.Rows.Add(item.DataOcorrencia.To_ddmmyyyy_ZeroPadded, item.DescricaoMotivo, item.NumProcessoDisciplinar, item.DescricaoPena, item.DataPena)
            DGV.LastRow.Tag = item
        Next

        DGV.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        DGV.AutoResizeRows()
    End Sub

    Public Sub Clean()
        DGV.Clear()
    End Sub
    ''' <summary>
    ''' Buttons show only with create/edit rights or full control, and never when the read-only
    ''' setting is on. For example, create/edit true with read-only true hides them. Removing the
    ''' handler before adding it keeps one subscription across repeated PopulateForm calls.
    ''' </summary>
    Private Sub SetPermissions(podeConsultarRegistoCompleto As Boolean, podeCriarEditar As Boolean)
        Dim visible = (podeCriarEditar OrElse _appConfig.ConfigExtra.AcoesDiscAlunoTurma_ControloTotal) AndAlso
                      Not _appConfig.ConfigExtra.AcoesDiscAlunoTurma_ApenasConsulta
        btnNew.Visible = visible
        btnDel.Visible = visible
        If podeConsultarRegistoCompleto Then
            RemoveHandler DGV.CellDoubleClick, AddressOf DGV_CellDoubleClick
            AddHandler DGV.CellDoubleClick, AddressOf DGV_CellDoubleClick
        Else
            RemoveHandler DGV.CellDoubleClick, AddressOf DGV_CellDoubleClick
        End If
    End Sub
    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) _
                                                    Handles DGV.CellClick
        ' The delete button stays disabled until a cell passes this check.
        If DGV.SkipCellClick(e) Then
            Return
        End If
        btnDel.Enabled = True
    End Sub

    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
                                                            Handles DGV.CellDoubleClick
        ' A row index below zero is the header row, which has no DTO in Tag.
        If e.RowIndex < 0 Then
            Return
        End If
        Dim item = DirectCast(DGV.Rows(e.RowIndex).Tag, DTOAcaoDisciplinar)

        Upsert(item.PK_RegistoDisciplinar)
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        If Not Pode() Then
            MyMsg.W("Não tem privilégios para efetuar a ação desejada")
            Exit Sub
        End If

        ' A key of 0 opens the dialog for a new record.
        Upsert(0)
    End Sub

    Private Sub Upsert(pk As Integer)
        ShowAddEditComportamento(pk)
    End Sub

    Private Sub ShowAddEditComportamento(pk As Integer)
        ' A new dialog is made each time, so Fill is hooked once per dialog. It also receives the
        ' read-only setting.
        Dim form As New JRegistoAcaoDisciplinarComportamento
        AddHandler form.GravouDados, AddressOf Fill
        form.PopulateForm(_appItem, _pkProfessor, pk,
                          _pkAluno, _pkMatricula, _pkTurma, _appConfig, _appConfig.ConfigExtra.AcoesDiscAlunoTurma_ApenasConsulta)
        form.ShowDialog()
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        If Not Pode() Then
            MyMsg.W("Não tem privilégios para efetuar a ação desejada")
            Exit Sub
        End If
        If DGV.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o registo que pretende eliminar.")
            Exit Sub
        End If

        ' Delete runs only as the confirmation callback.
        MyMsg.YN("Eliminar o Registo Disciplinar selecionado?", AddressOf Delete)
    End Sub

    ''' <summary>
    ''' Reads the row that is current when the user confirms. It removes that row locally instead of
    ''' reloading, then disables delete until the next cell click.
    ''' </summary>
    Private Sub Delete()
        Dim service As New AccoesDisciplinaresService()
        Dim item = DirectCast(DGV.CurrentRow.Tag, DTOAcaoDisciplinar)
        service.ApagaRegistoDisciplinar(item.PK_RegistoDisciplinar, Me.GetCallerIP(), _appConfig.User_Nome)
        DGV.Rows.Remove(DGV.CurrentRow)
        DGV.Update()
        btnDel.Enabled = False
    End Sub

    ''' <summary>
    ''' Same rule as button visibility, except the read-only setting is not checked.
    ''' </summary>
    Private Function Pode() As Boolean
        Return _appConfig.ConfigExtra.AcoesDiscAlunoTurma_ControloTotal OrElse _podeCriarEditar
    End Function
    ''' <summary>
    ''' Buttons start hidden, and only SetPermissions makes them visible.
    ''' </summary>
    Private Sub AccoesDisciplinaresDoAlunoTurma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnNew.Tag = "IgnoreByReflection"
        btnDel.Tag = "IgnoreByReflection"
        btnNew.Visible = False
        btnDel.Visible = False
    End Sub

    Private Sub DefineAcesso()
        If Confp Is Nothing Then
            Return
        End If

        ' Double-click stays enabled only when Confp grants both PCriar and PEditar.
        If Not Confp.PCriar OrElse Not Confp.PEditar Then
            RemoveHandler DGV.CellDoubleClick, AddressOf DGV_CellDoubleClick
        End If
    End Sub
End Class
