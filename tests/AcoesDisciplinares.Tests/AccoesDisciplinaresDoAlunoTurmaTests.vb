Imports AcoesDisciplinares
Imports InovarMais.Core.Shared

''' <summary>
''' Exercises the class-context screen for one enrolment: its listing, column widths, create, edit
''' and delete, and how the two flags passed to PopulateForm and the user's rights show or hide its
''' buttons.
''' </summary>
Public Class AccoesDisciplinaresDoAlunoTurmaTests
    Inherits ScreenTest

    ''' <summary>
    ''' Reassigned by every Open, so a test may reopen the screen with other flags and users, and
    ''' Botao always looks in the latest one.
    ''' </summary>
    Private screen As AccoesDisciplinaresDoAlunoTurma

    ''' <summary>As the example host opens it: enrolment 2 of student 1 in class 2.</summary>
    Private Function Open(user As Integer, consulta As Boolean, criar As Boolean) As DataGridView
        Application.Reset()
        screen = New AccoesDisciplinaresDoAlunoTurma
        Example.Program.Host(screen, "turma")
        screen.SetConf(Example.Program.Acesso(user))
        Dim app = Example.Program.SignIn(user)
        screen.PopulateForm(AppItem.ENSINO_BASICO, 2, app.User_IdProfessor, 2, 1, app, consulta, criar)
        screen.SetWidths()
        Return Find(Of DataGridView)(screen, "DGV")
    End Function

    Private Function Botao(name As String) As Button
        Return Find(Of Button)(screen, name)
    End Function

    <Fact>
    Public Sub ListsTheEnrolmentAndCreatesEditsAndDeletes()
        Dim grid = Open(1, True, True)
        Assert.Equal({"PD-2026/004", "PD-2026/001"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray())
        ' Host form 1000 wide: 15.5% and 26.1% of it, the buttons after the first column.
        Assert.Equal(155, grid.Columns(0).Width)
        Assert.Equal(261, grid.Columns(1).Width)
        Assert.Equal(grid.Left + 155, Botao("btnNew").Left)

        Botao("btnNew").PerformClick()
        Find(Of TextBox)(Active, "txtNumeroProcessoDisciplinar").Text = "PD-2026/010"
        Answer("btnSave")
        ' The save refills the grid: two records plus the new one make three, and it is stored on
        ' enrolment 2, the one the screen was opened for.
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal(2, InovarDal.Db.Scalar("SELECT matricula_id FROM registo_disciplinar WHERE num_processo = 'PD-2026/010'"))

        ' PD-2026/001 has moved from row 1 to row 2 now that PD-2026/010 is listed.
        grid.PerformCellDoubleClick(0, 2)
        Dim editor = Active
        Assert.Equal("PD-2026/001", Find(Of TextBox)(editor, "txtNumeroProcessoDisciplinar").Text)
        Assert.True(Find(Of Button)(editor, "btnSave").Visible)
        editor.Close()

        grid.PerformCellClick(0, 2)
        Assert.True(grid.Rows(2).Selected)
        Botao("btnDel").PerformClick()
        Answer("BtSim")
        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM registo_disciplinar WHERE num_processo = 'PD-2026/001'"))
    End Sub

    <Fact>
    Public Sub ButtonsAndDoubleClickFollowTheirPermissions()
        ' Only consulting here: no buttons, and the editor opens read-only.
        InovarDal.Db.Execute("UPDATE utilizador SET acoes_disc_aluno_turma_apenas_consulta = true WHERE id = 1")
        ' Both flags are passed as true, so the hidden buttons and the read-only editor come from
        ' the consult-only column set just above.
        Dim grid = Open(1, True, True)
        Assert.False(Botao("btnNew").Visible OrElse Botao("btnDel").Visible)
        grid.PerformCellDoubleClick(0, 0)
        Assert.False(Find(Of Button)(Active, "btnSave").Visible)
        Assert.True(Find(Of TextBox)(Active, "txtNumeroProcessoDisciplinar").ReadOnly)

        ' No full record: double-click opens nothing.
        grid = Open(1, False, True)
        grid.PerformCellDoubleClick(0, 0)
        Assert.Equal(1, Application.OpenForms.Count)

        ' SetConf without PEditar removes double-click editing too.
        InovarDal.Db.Execute("UPDATE utilizador SET p_editar = false, acoes_disc_aluno_turma_apenas_consulta = false WHERE id = 1")
        grid = Open(1, True, True)
        grid.PerformCellDoubleClick(0, 0)
        Assert.Equal(1, Application.OpenForms.Count)

        ' User 2 has no full control: the buttons follow podeCriarEditar, and so does the action.
        InovarDal.Db.Execute("UPDATE utilizador SET acoes_disc_aluno_turma_apenas_consulta = false WHERE id = 2")
        Open(2, True, True)
        Assert.True(Botao("btnNew").Visible AndAlso Botao("btnDel").Visible)
        ' Same user with criar now false: both buttons hide, and clicking the hidden Delete still
        ' gives the privilege warning, so the action checks the right itself.
        Open(2, True, False)
        Assert.False(Botao("btnNew").Visible OrElse Botao("btnDel").Visible)
        Botao("btnDel").PerformClick()
        Assert.Equal("Não tem privilégios para efetuar a ação desejada", Dismiss())
    End Sub

End Class
