Imports AcoesDisciplinares
Imports InovarMais.Core.Shared

''' <summary>
''' Drives the student's disciplinary-records screen through its grid and buttons against the seeded
''' database, checking both what it shows and what it writes.
''' </summary>
Public Class AccoesDisciplinaresDoAlunoTests
    Inherits ScreenTest

    ''' <summary>
    ''' xUnit builds a new instance of the class for each Fact, so every test starts with its own
    ''' screen, which Open then hosts and fills.
    ''' </summary>
    Private ReadOnly screen As New AccoesDisciplinaresDoAluno

    ''' <summary>
    ''' Hosts the screen, applies the given user's access, fills it for that user and enrolment and
    ''' returns the grid named DGV; passing matricula 0 is how a test opens it with no current
    ''' enrolment.
    ''' </summary>
    Private Function Open(user As Integer, Optional matricula As Integer = 2) As DataGridView
        Example.Program.Host(screen, "aluno")
        screen.SetConf(Example.Program.Acesso(user))
        screen.PopulateForm(AppItem.ENSINO_BASICO, 1, matricula, 2, Example.Program.SignIn(user))
        Return Find(Of DataGridView)(screen, "DGV")
    End Function

    <Fact>
    Public Sub ListsEveryYearAndDeletesAfterSim()
        Dim grid = Open(1)
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal("PD-2025/003", grid.Rows(2).Cells(4).Value)

        ' PerformCellClick takes the column first and then the row, so this selects row 2, the
        ' PD-2025/003 record, before Delete asks for confirmation.
        grid.PerformCellClick(0, 2)
        Find(Of Button)(screen, "btnDel").PerformClick()
        Answer("BtNao")
        Assert.Equal(3, grid.Rows.Count)

        Find(Of Button)(screen, "btnDel").PerformClick()
        Answer("BtSim")

        Assert.Equal(2, grid.Rows.Count)
        ' count(*) comes back as a Long, so the expected value must be 0L: a boxed Integer 0 would
        ' not be equal to it.
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM registo_disciplinar WHERE num_processo = 'PD-2025/003'"))
        Assert.False(Find(Of Button)(screen, "btnDel").Enabled)
    End Sub

    <Fact>
    Public Sub NewSavesOnTheCurrentEnrolmentAndOldRecordsOpenUnderTheirOwn()
        Dim grid = Open(1)
        grid.PerformCellClick(0, 0)
        Find(Of Button)(screen, "btnNew").PerformClick()
        Find(Of TextBox)(Active, "txtNumeroProcessoDisciplinar").Text = "PD-2026/009"
        Answer("btnSave")

        ' The save refills the list; the new record sits on enrolment 2.
        Assert.Same(screen.FindForm(), Active)
        Assert.Equal(4, grid.Rows.Count)
        ' matricula_id is matched against an Integer 2, so that column must come back as Integer,
        ' not Long as the counts do.
        Assert.Equal(2, InovarDal.Db.Scalar("SELECT matricula_id FROM registo_disciplinar WHERE num_processo = 'PD-2026/009'"))
        ' The refill left no row chosen while Delete stayed enabled.
        Find(Of Button)(screen, "btnDel").PerformClick()
        Assert.Equal("Não indicou o registo que pretende eliminar.", Dismiss())

        ' The 2025 record opens under enrolment 1, whose only behaviour is already linked to it.
        grid.PerformCellDoubleClick(0, 3)
        Assert.Equal("PD-2025/003", Find(Of TextBox)(Active, "txtNumeroProcessoDisciplinar").Text)
        Answer("btnAddComportamentos")
        Assert.Equal("Não existem registos de comportamento para associar.", Dismiss())
    End Sub

    <Fact>
    Public Sub WithoutFullControlEveryActionWarnsAndSetConfHidesButtons()
        ' Even with p_apagar set, user 2 lacks full control, so New, double-click and Delete all
        ' warn and none of them opens a form.
        InovarDal.Db.Execute("UPDATE utilizador SET p_apagar = true WHERE id = 2")
        Dim grid = Open(2)
        Assert.True(Find(Of Button)(screen, "btnNew").Visible)
        Assert.True(Find(Of Button)(screen, "btnDel").Visible)

        Find(Of Button)(screen, "btnNew").PerformClick()
        Assert.Equal("Não tem privilégios para efetuar a ação desejada", Dismiss())
        grid.PerformCellDoubleClick(0, 0)
        Assert.Equal("Não tem privilégios para efetuar a ação desejada", Dismiss())
        Find(Of Button)(screen, "btnDel").PerformClick()
        Assert.Equal("Não tem privilégios para efetuar a ação desejada", Dismiss())
        Assert.Equal(1, Application.OpenForms.Count)
        Assert.Equal(3, grid.Rows.Count)

        ' Seed user 2 may create but not delete; without a current enrolment New is disabled.
        InovarDal.Db.Execute("UPDATE utilizador SET p_apagar = false WHERE id = 2")
        Application.Reset()
        Open(2, 0)
        Assert.True(Find(Of Button)(screen, "btnNew").Visible)
        Assert.False(Find(Of Button)(screen, "btnDel").Visible)
        Assert.False(Find(Of Button)(screen, "btnNew").Enabled)
    End Sub

End Class
