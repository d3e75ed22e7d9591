' A Gizmox Web GUI control that lists a student's disciplinary records in a grid and lets the user
' add, edit or delete them. PopulateForm must be called first: it stores the student, enrolment,
' class and config, then Fill reloads the grid from the service. New and double-click open an
' editor dialog whose GravouDados event triggers a refill. Button visibility comes from the access
' settings passed to SetConf, while every action is gated by Pode.
Imports EnsinoBasico
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarServices
Imports InovarServices.DALDTOs
Imports InovarServices.GLOBAL_

Public Class AccoesDisciplinaresDoAluno

#Region "Vars"

	Dim sGestor As New AccoesDisciplinaresService

	Private _pkAluno As Integer
	Private _appConfig As MyApplicationHelper
	Private _pkMatriculaAtual As Integer
	Private _pkTurma As Integer
	Private _appItem As InovarMais.Core.Shared.AppItem
	Private Confp As AcessoMenusAlunos.ConfiguracaoDeAcesso

#End Region

#Region "Metodos públicos"

	Public Sub SetConf(ByVal confp As AcessoMenusAlunos.ConfiguracaoDeAcesso)
		Me.Confp = confp
	End Sub

	Public Sub PopulateForm(ByVal appItem As InovarMais.Core.Shared.AppItem, ByVal idAluno As Integer, ByVal pkMatriculaAtual As Integer, ByVal pkTurma As Integer, ByVal appConfig As MyApplicationHelper)
		_appItem = appItem
		_pkAluno = idAluno
		_pkMatriculaAtual = pkMatriculaAtual
		_pkTurma = pkTurma
		_appConfig = appConfig
		' New is disabled when there is no current enrolment (0), because new records are created
		' against _pkMatriculaAtual.
		btnNew.Enabled = (pkMatriculaAtual <> 0)
		Fill()
	End Sub

	Private Sub Fill()
		Clean()
		' Clean runs first so the refill after each save does not duplicate rows.
		For Each AD As DTOAcaoDisciplinar In sGestor.GetRegistosDisciplinares_Aluno(_pkAluno)
			DGV.Rows.Add(AD.AnoLetivo, AD.TurmaAno & " " & AD.Turma, AD.DataOcorrencia.To_ddmmyyyy_ZeroPadded(), AD.DescricaoMotivo, AD.NumProcessoDisciplinar, AD.DescricaoPena, AD.DataPena)
			' The row keeps its DTO so double-click and Delete can read the record keys without
			' querying again.
			DGV.LastRow.Tag = AD
		Next
		DGV.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
		DGV.AutoResizeRows()
		' If SetConf has not been called by now, Confp is Nothing and the buttons keep their
		' current visibility.
		DefineAcesso()
	End Sub

	Public Sub Clean()
		DGV.Clear()
	End Sub

#End Region

#Region "Eventos UI"

	Private Sub DGV_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellClick
		If DGV.SkipCellClick(e) Then
			Return
		End If
		btnDel.Enabled = True
	End Sub

	Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
		If Not Me.Pode Then
			MyMsg.W("Não tem privilégios para efetuar a ação desejada")
			Return
		End If
		' A header click gives RowIndex -1 and has no DTO behind it.
		If e.RowIndex < 0 Then Return

		Dim AD As DTOAcaoDisciplinar = CType(DGV.Rows(e.RowIndex).Tag, DTOAcaoDisciplinar)
		UpSert(AD.PK_RegistoDisciplinar, AD.FK_Matricula)
	End Sub

	Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
		If Not Me.Pode Then
			MyMsg.W("Não tem privilégios para efetuar a ação desejada")
			Return
		End If
		' A key of 0 asks the editor for a new record.
		UpSert(0, _pkMatriculaAtual)
	End Sub

	Private Sub UpSert(pk As Integer, pkMatricula As Integer)
		ShowAddEditComportamento(pk, pkMatricula)
	End Sub

	Private Sub ShowAddEditComportamento(pk As Integer, pkMatricula As Integer)
		Dim form As New JRegistoAcaoDisciplinarComportamento
		AddHandler form.GravouDados, AddressOf Fill
		form.PopulateForm(_appItem, _appConfig.User_IdProfessor, pk, _pkAluno, pkMatricula, _pkTurma, _appConfig, False)
		form.ShowDialog()
	End Sub

	Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
		If Not Me.Pode Then
			MyMsg.W("Não tem privilégios para efetuar a ação desejada")
			Return
		End If
		If DGV.CurrentRow Is Nothing Then
			MyMsg.W("Não indicou o registo que pretende eliminar.")
			Return
		End If
		' Delete runs only if the user confirms, and acts on whichever row is current at that
		' moment.
		MyMsg.YN("Eliminar o Registo Disciplinar selecionado?", AddressOf Delete)
	End Sub

	Private Sub Delete()
		Dim AD As DTOAcaoDisciplinar = CType(DGV.CurrentRow.Tag, DTOAcaoDisciplinar)
		sGestor.ApagaRegistoDisciplinar(AD.PK_RegistoDisciplinar, Extensions.UI.General.GetCallerIP(Me), _appConfig.User_Nome)
		' The row is removed locally instead of reloading the whole grid.
		DGV.Rows.Remove(DGV.CurrentRow)
		DGV.Update()
		btnDel.Enabled = False
	End Sub

#End Region

	Private Function Pode() As Boolean
		Return _appConfig.ConfigExtra.AcoesDiscAluno_ControloTotal
	End Function

	Private Sub DefineAcesso()
		If Confp Is Nothing Then Return
		Me.btnDel.Visible = Confp.PApagar
		Me.btnNew.Visible = Confp.PCriar

	End Sub

End Class
