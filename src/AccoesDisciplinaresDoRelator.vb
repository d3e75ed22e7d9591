' Lists one teacher's disciplinary actions for the school year and a date range in a grid, with a
' filter combo above each column. PopulateForm stores the teacher key and configuration, sets the
' default range and loads. GetRegistos fetches the full list into _registos, and Filtrar narrows
' it into _registosFiltrados. Filtrar then fills the grid and rebuilds the combos from that
' narrowed list, and changing a combo's selection runs Filtrar again. Each grid row keeps its
' record in Tag, which editing and deletion read back, and saving an edit, deleting or picking new
' dates all reload the list.
#Region " Imports "
Imports System.Drawing
Imports EnsinoBasico
Imports EnsinoBasico.UiExtensions
Imports EnsinoBasico.Extensions
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarServices.GLOBAL_
Imports InovarServices.DALDTOs
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Web
Imports InovarServices

Imports Gizmox.WebGUI.Forms
Imports InovarServices.Extensions
#End Region

Public Class AccoesDisciplinaresDoRelator
    Inherits UserControlBase

#Region " Declarations "
    ''' <summary>
    ''' Teacher key, passed both to the service query and to the edit form.
    ''' </summary>
    Private _pkProfessor As Integer = 0

    Private ReadOnly _service As AccoesDisciplinaresService = New AccoesDisciplinaresService

    ''' <summary>
    ''' Everything the service returned for the current date range, before any combo filter is
    ''' applied.
    ''' </summary>
    Private _registos As List(Of DTOAcaoDisciplinar) = New List(Of DTOAcaoDisciplinar)

    ''' <summary>
    ''' The subset that the grid, the filter combos and the Excel export are built from.
    ''' </summary>
    Private _registosFiltrados As List(Of DTOAcaoDisciplinar) = New List(Of DTOAcaoDisciplinar)
    Private _dataInicio As DateTime
    Private _dataFim As DateTime
    Private _canDelete As Boolean
    Private _appConfig As MyApplicationHelper
    ''' <summary>
    ''' Cleared while several combos are reset at once, so that each index change does not run a
    ''' full filter pass.
    ''' </summary>
    Private _isFiltrarEnabled As Boolean = True
#End Region

#Region " Public "
    ''' <summary>
    ''' _appConfig must be assigned first, because SetDatas_Defeito reads AnoLectivo and its load
    ''' reads ConfigExtra. The delete button is shown only with full control.
    ''' </summary>
    Public Sub PopulateForm(pkProfessor As Integer, appConfig As MyApplicationHelper)
        _appConfig = appConfig
        _pkProfessor = pkProfessor
        PopulateDesign()
        SetDatas_Defeito()
        _canDelete = _appConfig.ConfigExtra.AcoesDiscRelator_ControloTotal
        btnDelete.Visible = _canDelete
        GetRegistos()
    End Sub
#End Region

#Region " Private "

    ''' <summary>
    ''' Places each filter combo directly over its grid column, with the same width, chaining them
    ''' left to right from the grid's left edge.
    ''' </summary>
    Private Sub PopulateDesign()
        cmbAno.Width = colAno.Width
        cmbTurma.Width = colTurma.Width
        cmbNome.Width = colNome.Width
        cmbProcesso.Width = colProcesso.Width

        cmbDataOcorrencia.Width = colDataOcorrencia.Width
        cmbMotivo.Width = colMotivo.Width
        cmbRelator.Width = colRelator.Width
        cmbMedida.Width = colMedida.Width
        cmbDataMedida.Width = colDataMedida.Width

        cmbAno.Left = DGV.Left
        cmbTurma.Left = cmbAno.Right
        cmbNome.Left = cmbTurma.Right
        cmbProcesso.Left = cmbNome.Right

        cmbDataOcorrencia.Left = cmbProcesso.Right
        cmbMotivo.Left = cmbDataOcorrencia.Right
        cmbRelator.Left = cmbMotivo.Right
        ' Date comes before measure here, matching the column order used in FillDG.
        cmbDataMedida.Left = cmbRelator.Right
        cmbMedida.Left = cmbDataMedida.Right

        cmbAno.DropDownWidth = colAno.Width + 50

        pnlDatas.Left = cmbAno.Left
        ' Right-aligns the state panel with the last combo in the chain.
        pnlEstado.Left = cmbMedida.Right - pnlEstado.Width

        ' These header labels each span the two columns of their group.
        lblGridOcorrencia.Width = colDataOcorrencia.Width + colMotivo.Width
        lblGridOcorrencia.Left = cmbDataOcorrencia.Left

        lblGridMedida.Width = colDataMedida.Width + colMedida.Width
        lblGridMedida.Left = cmbDataMedida.Left
    End Sub

    ''' <summary>
    ''' Loads only with the full-control or consult permission. Without either, _registos keeps its
    ''' earlier contents, which start as an empty list.
    ''' </summary>
    Private Sub GetRegistos()
        If _appConfig.ConfigExtra.AcoesDiscRelator_ControloTotal OrElse
           _appConfig.ConfigExtra.AcoesDiscRelator_Consulta Then

            _registos = _service.GetRegistosDisciplinares(_appConfig.AnoLectivo.Inteiro, _dataInicio, _dataFim, _pkProfessor)
            Filtrar()

        End If
    End Sub

    ''' <summary>
    ''' Each row's Tag holds its DTO, which ShowEdit and OnDelete read back later. The occurrence
    ''' date is shown as a zero-padded day/month/year string, and DataPena is used as it stands.
    ''' </summary>
    Private Sub FillDG()
        Clean()
        For Each item In _registosFiltrados
            DGV.Rows.Add(item.TurmaAno, item.Turma, item.AlunoNome, item.AlunoProcesso, item.DataOcorrencia.To_ddmmyyyy_ZeroPadded, item.DescricaoMotivo, item.NomeRelator, item.DataPena, item.DescricaoPena)
            DGV.LastRow.Tag = item
        Next
    End Sub

    ''' <summary>
    ''' The dialog opens on the current range, and its EscolheuDatas event goes to SetDatas, which
    ''' stores the new range and reloads.
    ''' </summary>
    Private Sub SelectDatas()
        Dim form As JSelecionarDatas = New JSelecionarDatas()
        form.PopulateForm(_dataInicio.To_ddmmyyyy_ZeroPadded, _dataFim.To_ddmmyyyy_ZeroPadded, _appConfig.AnoLectivo)
        AddHandler form.EscolheuDatas, AddressOf SetDatas
        form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Default range runs from the start of the first period of the school year up to now.
    ''' </summary>
    Private Sub SetDatas_Defeito()
        SetDatas(_appConfig.AnoLectivo.Inicio1P, Date.Now)
    End Sub

    ''' <summary>
    ''' If either date is missing, the default range is used instead of keeping a half-set range.
    ''' </summary>
    Private Sub SetDatas(d1 As Date?, d2 As Date?)
        If Not d1.HasValue OrElse Not d2.HasValue Then
            SetDatas_Defeito()
            Exit Sub
        End If

        _dataInicio = d1.Value
        _dataFim = d2.Value

        lblFiltroInicio.Text = _dataInicio.To_ddmmyyyy_ZeroPadded
        lblFiltroFim.Text = _dataFim.To_ddmmyyyy_ZeroPadded

        GetRegistos()
    End Sub

    ''' <summary>
    ''' Builds the choices from the filtered list, so each combo offers only values present in the
    ''' current result. The ContainsKey checks drop duplicates.
    ''' </summary>
    Private Sub SetFiltros()
        Dim listPropsAno As New Dictionary(Of Integer, String)
        Dim listPropsTurma As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsProcesso As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsNome As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsDataOcorrencia As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsMotivo As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsMedida As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsDataMedida As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        Dim listPropsRelator As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()

        For Each item In _registosFiltrados
            If Not listPropsAno.ContainsKey(item.IDAno) Then
                listPropsAno.Add(item.IDAno, item.TurmaAno)
            End If

            If Not listPropsTurma.ContainsKey(item.Turma) Then
                listPropsTurma.Add(item.Turma, item.Turma)
            End If

            If Not listPropsProcesso.ContainsKey(item.AlunoProcesso.ToString) Then
                listPropsProcesso.Add(item.AlunoProcesso.ToString, item.AlunoProcesso.ToString)
            End If

            If Not listPropsNome.ContainsKey(item.AlunoNome) Then
                listPropsNome.Add(item.AlunoNome, item.AlunoNome)
            End If

            If Not listPropsDataOcorrencia.ContainsKey(item.DataOcorrencia.To_ddmmyyyy_ZeroPadded) Then
                listPropsDataOcorrencia.Add(item.DataOcorrencia.To_ddmmyyyy_ZeroPadded, item.DataOcorrencia.To_ddmmyyyy_ZeroPadded)
            End If

            ' Motivo, Medida and Relator are keyed by their foreign key and display a description.
            ' If two records share a key, the first description seen is the one shown.
            If Not listPropsMotivo.ContainsKey(item.FK_MotivoDisciplinar.ToString) Then
                listPropsMotivo.Add(item.FK_MotivoDisciplinar.ToString, item.DescricaoMotivo)
            End If

            If Not listPropsMedida.ContainsKey(item.FK_PenaDisciplinar.ToString) Then
                listPropsMedida.Add(item.FK_PenaDisciplinar.ToString, item.DescricaoPena)
            End If

            If Not listPropsDataMedida.ContainsKey(item.DataPena) Then
                listPropsDataMedida.Add(item.DataPena, item.DataPena)
            End If

            If Not listPropsRelator.ContainsKey(item.FK_Relator.ToString) Then
                listPropsRelator.Add(item.FK_Relator.ToString, item.NomeRelator)
            End If

        Next

        ' Ano is ordered by its integer key before the keys become strings. For example, 5, 7 and
        ' 10 keep that order instead of "10", "5", "7". It uses the list overload, so it is not
        ' re-sorted by text.
        Dim listPropsSorted = listPropsAno.OrderBy(Function(a) a.Key)
        Dim listPropsSortedSource = listPropsSorted.Select(Function(a) New KeyValuePair(Of String, String)(a.Key.ToString, a.Value)).ToList

        Filtros_SetDataSource(cmbAno, listPropsSortedSource, "<Ano>")
        Filtros_SetDataSource(cmbTurma, listPropsTurma, "<Turma>")
        Filtros_SetDataSource(cmbProcesso, listPropsProcesso, "<Proc.>")
        Filtros_SetDataSource(cmbNome, listPropsNome, "<Nome>")
        Filtros_SetDataSource(cmbDataOcorrencia, listPropsDataOcorrencia, "<Data>")
        Filtros_SetDataSource(cmbMotivo, listPropsMotivo, "<Motivo>")
        Filtros_SetDataSource(cmbMedida, listPropsMedida, "<Medida>")
        Filtros_SetDataSource(cmbDataMedida, listPropsDataMedida, "<Data>")
        Filtros_SetDataSource(cmbRelator, listPropsRelator, "<Relator>")

        ' Estado values are fixed, and Filtrar checks them: "1" keeps records with no measure
        ' (FK_PenaDisciplinar <= 0), and "2" keeps those with one.
        Dim listEstados As Dictionary(Of String, String) = Filtros_GetDefaultDictionary()
        listEstados.Add("1", "Abertos")
        listEstados.Add("2", "Encerrados")

        Filtros_SetDataSource(cmbEstado, listEstados, "Todos")
    End Sub

    Private Function Filtros_GetDefaultDictionary(Optional allRecordsText As String = "--") As Dictionary(Of String, String)
        Return New Dictionary(Of String, String)
    End Function

    ''' <summary>
    ''' The handler is detached while the data source is replaced, so rebuilding a combo inside
    ''' Filtrar does not call Filtrar again. The previous selection is then put back. The "-1" entry
    ''' at index 0 is the "all" choice that FiltraPorComboBox skips and that clearing the filters
    ''' selects.
    ''' </summary>
    Private Sub Filtros_SetDataSource(cmb As ComboBox, source As List(Of KeyValuePair(Of String, String)), Optional allRecordsText As String = "--")
        RemoveHandler cmb.SelectedIndexChanged, AddressOf FiltrarEvent
        Dim selectedValue = cmb.SelectedValue
        Dim newList = source.Clone()
        newList.Insert(0, New KeyValuePair(Of String, String)("-1", allRecordsText))
        cmb.SetDataSource(newList, "Key", "Value")
        If selectedValue IsNot Nothing Then cmb.SelectedValue = selectedValue
        AddHandler cmb.SelectedIndexChanged, AddressOf FiltrarEvent
    End Sub

    ''' <summary>
    ''' Non-Ano combos are ordered by their display text before the "all" entry is added.
    ''' </summary>
    Private Sub Filtros_SetDataSource(cmb As ComboBox, source As Dictionary(Of String, String), Optional allRecordsText As String = "--")
        Dim newList = source.OrderBy(Function(x) x.Value).ToList
        Filtros_SetDataSource(cmb, newList, allRecordsText)
    End Sub

    Private Sub FiltrarEvent(sender As Object, arg As EventArgs)
        Filtrar()
    End Sub

    ''' <summary>
    ''' Starts from the full list and applies each active combo in turn, so the filters combine as
    ''' AND. Example: with Estado "1" and one Turma chosen, only open records of that class remain.
    ''' </summary>
    Private Sub Filtrar()
        If Not _isFiltrarEnabled Then Exit Sub

        Dim qry As New List(Of DTOAcaoDisciplinar)(_registos)

        If cmbEstado.SelectedValue IsNot Nothing AndAlso cmbEstado.SelectedValue.ToString <> "-1" Then
            If cmbEstado.SelectedValue.ToString = "1" Then 'Abertos
                qry = qry.Where(Function(x) x.FK_PenaDisciplinar <= 0).ToList()
            Else
                qry = qry.Where(Function(x) x.FK_PenaDisciplinar > 0).ToList()
            End If
        End If

        qry = FiltraPorComboBox(qry, cmbAno, Function(x) x.IDAno.ToString = cmbAno.SelectedValue.ToString) 'Ano
        qry = FiltraPorComboBox(qry, cmbTurma, Function(x) x.Turma = cmbTurma.SelectedValue.ToString) 'Turma
        qry = FiltraPorComboBox(qry, cmbProcesso, Function(x) x.AlunoProcesso.ToString = cmbProcesso.SelectedValue.ToString) 'Processo
        qry = FiltraPorComboBox(qry, cmbNome, Function(x) x.AlunoNome = cmbNome.SelectedValue.ToString) 'Nome 
        qry = FiltraPorComboBox(qry, cmbMotivo, Function(x) x.FK_MotivoDisciplinar.ToString = cmbMotivo.SelectedValue.ToString) 'Motivo
        qry = FiltraPorComboBox(qry, cmbMedida, Function(x) x.FK_PenaDisciplinar.ToString = cmbMedida.SelectedValue.ToString) 'Medida
        qry = FiltraPorComboBox(qry, cmbDataOcorrencia, Function(x) x.DataOcorrencia.To_ddmmyyyy_ZeroPadded = cmbDataOcorrencia.SelectedValue.ToString) 'Data ocorrencia
        qry = FiltraPorComboBox(qry, cmbDataMedida, Function(x) x.DataPena = cmbDataMedida.SelectedValue.ToString) 'Data e/ou duração pena 
        qry = FiltraPorComboBox(qry, cmbRelator, Function(x) x.FK_Relator.ToString = cmbRelator.SelectedValue.ToString) 'Relator

        _registosFiltrados = qry
        FillDG()

        ' Combos are rebuilt after the grid, from the result just shown.
        SetFiltros()
        lblTotalRegistos.Text = "Contagem de registos: {0}".FormatWith(qry.Count)

    End Sub

    ''' <summary>
    ''' Returns the list unchanged when nothing is selected or the "all" entry is selected.
    ''' Otherwise the predicate reads the combo's current value during ToList.
    ''' </summary>
    Private Function FiltraPorComboBox(registos As List(Of DTOAcaoDisciplinar), cmb As ComboBox, wherePredicate As Func(Of DTOAcaoDisciplinar, Boolean)) As List(Of DTOAcaoDisciplinar)
        If cmb.SelectedValue Is Nothing Then Return registos
        If cmb.SelectedValue.ToString = "-1" Then Return registos 'Todos
        Return registos.Where(wherePredicate).ToList
    End Function

    ''' <summary>
    ''' Ignores out-of-range indexes, such as the -1 that a header double-click gives.
    ''' </summary>
    Private Sub ShowEdit(rowIndex As Integer)
        If rowIndex < 0 OrElse rowIndex >= DGV.Rows.Count Then Exit Sub

        Dim registo = TryCast(DGV.Rows(rowIndex).Tag, DTOAcaoDisciplinar)
        ShowEditComportamento(registo)
    End Sub

    ''' <summary>
    ''' The edit form opens for this record, and its GravouDados event reloads the list after a
    ''' save.
    ''' </summary>
    Private Sub ShowEditComportamento(registo As DTOAcaoDisciplinar)
        If registo Is Nothing Then Exit Sub

        Dim form As JRegistoAcaoDisciplinarComportamento = New JRegistoAcaoDisciplinarComportamento()
        AddHandler form.GravouDados, AddressOf GetRegistos
        form.PopulateForm(registo.AppItem, _pkProfessor, registo.PK_RegistoDisciplinar, registo.FK_Aluno, registo.FK_Matricula, registo.FK_Turma, _appConfig, False)
        form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the permission, then that a row is selected, and only deletes after the user confirms
    ''' in the Yes/No prompt.
    ''' </summary>
    Private Sub Delete()
        If Not _canDelete Then
            MyMsg.W("Não tem privilégios para efetuar a ação desejada")
            Exit Sub
        End If

        If DGV.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou a ação disciplinar que pretende eliminar.")
            Exit Sub
        End If

        MyMsg.YN("Eliminar a ação disciplinar selecionada?", AddressOf OnDelete)
    End Sub

    ''' <summary>
    ''' Reads the current row when the confirmation arrives. The caller IP and user name are passed
    ''' along with the record key.
    ''' </summary>
    Private Sub OnDelete()
        Dim item As DTOAcaoDisciplinar = DirectCast(DGV.CurrentRow.Tag, DTOAcaoDisciplinar)

        _service.ApagaRegistoDisciplinar(item.PK_RegistoDisciplinar, Me.GetCallerIP(), _appConfig.User_Nome)

        ' Reloaded, so the count, the combos and the export no longer hold the deleted record.
        GetRegistos()
        ' Disabled until another cell click picks a row.
        btnDelete.Enabled = False
    End Sub

    ''' <summary>
    ''' Exports only the filtered records, and does nothing when there are none.
    ''' </summary>
    Private Sub ExportToExcel()
        If _registosFiltrados Is Nothing OrElse Not _registosFiltrados.Any Then Exit Sub

        Dim dt = _service.RegistosToDataTable(_registosFiltrados)
        Me.SendFile(dt.ExportToNewByteXLSXArrayExcel(), "{0}.xlsx".FormatWith("AcoesDisciplinares"), DownloadContentType.Excel)
    End Sub
#End Region

#Region " Events "

    Private Sub btnDatas_Click(sender As Object, e As EventArgs) Handles btnDatas.Click
        SelectDatas()
    End Sub

#End Region

#Region "DataGrid Events"

    ''' <summary>
    ''' Delete becomes available once a cell is clicked, unless SkipCellClick rejects the click.
    ''' </summary>
    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        If DGV.SkipCellClick(e) Then Exit Sub
        btnDelete.Enabled = True
    End Sub

    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        ShowEdit(e.RowIndex)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Delete()
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        ExportToExcel()
    End Sub

#End Region

    Public Sub Clean()
        DGV.Clear()
    End Sub

    ''' <summary>
    ''' Filtering is turned off while every combo goes back to index 0, the "all" entry, and then
    ''' runs once for the final state. Estado is reset on its own, apart from the combos in
    ''' pnlFiltros.
    ''' </summary>
    Private Sub btnLimparFiltros_Click(sender As Object, e As EventArgs) Handles btnLimparFiltros.Click
        _isFiltrarEnabled = False
        cmbEstado.SelectedIndex = 0

        For Each comboBox As ComboBox In pnlFiltros.Controls.OfType(Of ComboBox)()
            comboBox.SelectedIndex = 0
        Next

        _isFiltrarEnabled = True
        Filtrar()
    End Sub
End Class
