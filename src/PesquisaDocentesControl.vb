' Loads a school's teachers from the service, shows their names in a grid and passes the chosen
' teacher to an optional callback. PopulateForm must run first, because it stores the
' configuration and callback and then loads the list into _allDocentes. Every search is run in
' memory against that cached list. Toggling the active checkbox reloads the list from the service.
' A selection reaches the callback when a row is double-clicked, or straight away when a load or
' filter yields exactly one teacher.
Imports System.Globalization
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarServices
Imports InovarServices.DALDTOs
Imports InovarServices.EnsinoBasico
Imports EnsinoBasico

Public Class PesquisaDocentesControl
    Inherits UserControlBase

    Private _onSelectedChangedAction As Action(Of DTOProfessores)
    Private _allDocentes As New List(Of DTOProfessores)
    ''' <summary>
    ''' Stays False while PopulateForm sets the checkbox, so the CheckedChanged handler does not
    ''' reload the list before the configuration and callback are stored.
    ''' </summary>
    Private _isFormLoaded As Boolean = False
    Private _appConfig As MyApplicationHelper

    Public Sub PopulateForm(appConfig As MyApplicationHelper,
                            Optional onSelectedChangedAction As Action(Of DTOProfessores) = Nothing)
        _isFormLoaded = False
        _appConfig = appConfig
        _onSelectedChangedAction = onSelectedChangedAction

        ' Default value for Active checkbox
        chkActivos.Checked = True

        PreencheLista()

        _isFormLoaded = True
    End Sub

    Private Sub PreencheLista()
        Cursor = Cursors.WaitCursor

        Dim profService As ProfessorService = New ProfessorService
        ' The checkbox state goes into the service query, so a change to it only takes effect
        ' through a reload.
        Dim mResultado As List(Of DTOProfessores) = profService.DaListaProfessores(_appConfig.Escola_ID, chkActivos.Checked)

        ' Se não pode ver todos os professores
        ' Então remove tudo aquilo que não é docente do coordenador
        If _appConfig.ConfigExtra.PesquisaDocentes_ControloTotal = False Then
            ' Without full control, only a school coordinator's list is narrowed; other users keep
            ' the whole list.
            If _appConfig.User_E_CoordenadorEscola Then
                Dim pkDocentes As List(Of Integer) = profService.DaListaPKProfessoresParaCoordenador(_appConfig.User_IdProfessor, _appConfig.AnoLectivo.Inteiro)
                ' Keeps only the teachers whose PK is in the coordinator's list for the current
                ' school year.
                mResultado.RemoveAll(Function(x) Not pkDocentes.Contains(x.PK_Professor))
            End If
        End If

        _allDocentes = mResultado
        FillDataGrid(_allDocentes)

        Cursor = Cursors.Default
    End Sub

    Private Sub FillDataGrid(docentes As List(Of DTOProfessores))
        dgPesquisa.Clear()

        Dim count As Integer = 0
        If docentes IsNot Nothing AndAlso docentes.Count > 0 Then
            count = docentes.Count

            ' Caso exista apenas um registo, inicia imediatamente a seleção
            If count = 1 Then
                InvokeSelectedChangedAction(docentes.FirstOrDefault)
                Exit Sub
            End If

            For Each oDocente As DTOProfessores In docentes
                dgPesquisa.Rows.Add(oDocente.Nome)
                ' The row's Tag holds the DTO, so GetSelected can get the teacher back from the
                ' selected row.
                dgPesquisa.LastRow.Tag = oDocente
            Next
        End If

        ' The count stays 0 for Nothing or an empty list, which shows "0 registos".
        lblResultadoPesquisa.Text = count & " registos"
    End Sub

    Private Sub Filter()
        Dim strPesquisa As String = txtPesquisa.Text.Trim
        ' Empty or whitespace-only text shows the whole cached list again without calling the
        ' service.
        If String.IsNullOrEmpty(strPesquisa) Then
            FillDataGrid(_allDocentes)
            Exit Sub
        End If
        ' A teacher matches if the name or short name contains the text, or if the tax number or
        ' phone passes LikeAny; the null checks skip teachers who have no tax number or phone.
        Dim temp = From d As DTOProfessores In _allDocentes
                   Where Me.ContainsTexto(d.Nome, strPesquisa) _
                   Or Me.ContainsTexto(d.NomeReduzido, strPesquisa) _
                   Or (Not d.NumeroContribuinte Is Nothing AndAlso d.NumeroContribuinte.LikeAny(strPesquisa)) _
                   Or (Not d.Telefone Is Nothing AndAlso d.Telefone.LikeAny(strPesquisa))
                   Select d
        Dim result = temp.ToList
        FillDataGrid(result)
    End Sub

    Private Function ContainsTexto(value As String, toCompare As String) As Boolean
        ' IgnoreNonSpace ignores accents and IgnoreCase ignores case, so "jose" finds "José"; any
        ' index of zero or more counts as a match.
        Return CultureInfo.InvariantCulture.CompareInfo.IndexOf(value, toCompare, CompareOptions.IgnoreCase Or CompareOptions.IgnoreNonSpace) >= 0
    End Function

    Private Sub chkActivos_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivos.CheckedChanged
        If _isFormLoaded = False Then Exit Sub

        PreencheLista()
    End Sub

    Private Sub InvokeSelectedChangedAction(docente As DTOProfessores)
        ' Chama o método de callback, caso tenha sido passado
        If Not _onSelectedChangedAction Is Nothing Then
            _onSelectedChangedAction.Invoke(docente)
        End If
    End Sub

    Private Sub InvokeSelectedChangedAction()
        Dim docente As DTOProfessores = GetSelected()
        ' With no row selected the callback is not invoked.
        If docente Is Nothing Then
            Exit Sub
        End If
        InvokeSelectedChangedAction(docente)
    End Sub

    Private Sub dgPesquisa_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgPesquisa.CellDoubleClick
        InvokeSelectedChangedAction()
    End Sub

    Public Function GetSelected() As DTOProfessores
        If dgPesquisa.SelectedRows.Count = 0 Then
            Return Nothing
        End If
        ' Only the first selected row is used.
        Return CType(dgPesquisa.SelectedRows(0).Tag, DTOProfessores)
    End Function

    Private Sub txtPesquisa_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtPesquisa.EnterKeyDown
        Filter()
    End Sub

    Private Sub btnPesquisa_Click(sender As Object, e As EventArgs) Handles btnPesquisa.Click
        Filter()
    End Sub

    Private Sub btnApagar_Click(sender As Object, e As EventArgs) Handles btnApagar.Click
        ' Clearing the text before filtering makes Filter show the whole cached list.
        txtPesquisa.Text = ""
        Filter()
    End Sub
End Class
