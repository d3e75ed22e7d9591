Imports AcoesDisciplinares
Imports InovarMais.Core.Shared

Public Class AccoesDisciplinaresDoAlunoTests
    Inherits ScreenTest

    Private ReadOnly screen As New AccoesDisciplinaresDoAluno

    Private Function Open(user As Integer) As DataGridView
        Example.Program.Host(screen, "aluno")
        screen.SetConf(Example.Program.Acesso(user))
        screen.PopulateForm(AppItem.ENSINO_BASICO, 1, 2, 2, Example.Program.SignIn(user))
        Return Find(Of DataGridView)(screen, "DGV")
    End Function

    <Fact>
    Public Sub ListsEveryYearAndDeletesAfterSim()
        Dim grid = Open(1)
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal("PD-2025/003", grid.Rows(2).Cells(4).Value)

        grid.PerformCellClick(0, 2)
        Find(Of Button)(screen, "btnDel").PerformClick()
        Answer("BtSim")

        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM registo_disciplinar WHERE num_processo = 'PD-2025/003'"))
    End Sub

End Class
