Imports System.IO
Imports AcoesDisciplinares
Imports NPOI.XSSF.UserModel

''' <summary>
''' Opens the relator overview for one teacher or for all, and checks its listing, record count,
''' filters, date range, delete and spreadsheet export against the seeded records.
''' </summary>
Public Class AccoesDisciplinaresDoRelatorTests
    Inherits ScreenTest

    ''' <summary>
    ''' Replaced by each Open, so Cmb, Contagem and Click on the screen always reach the screen
    ''' opened last.
    ''' </summary>
    Private screen As AccoesDisciplinaresDoRelator

    ''' <summary>Opens the overview as the example does; professor Nothing = the user's own teacher.</summary>
    Private Function Open(user As Integer, Optional professor As Integer? = Nothing, Optional semPermissao As Boolean = False) As DataGridView
        Dim app = Example.Program.SignIn(user)
        If semPermissao Then
            app.ConfigExtra.AcoesDiscRelator_ControloTotal = False
            app.ConfigExtra.AcoesDiscRelator_Consulta = False
        End If
        screen = New AccoesDisciplinaresDoRelator
        Example.Program.Host(screen, "relator")
        screen.PopulateForm(If(professor, app.User_IdProfessor), app)
        Return Find(Of DataGridView)(screen, "DGV")
    End Function

    Private Function Cmb(name As String) As ComboBox
        Return Find(Of ComboBox)(screen, name)
    End Function

    Private Sub Click(root As Control, name As String)
        Find(Of Control)(root, name).PerformClick()
    End Sub

    ''' <summary>
    ''' Returns one column's values in grid row order; grid columns 2, 4 and 8 hold name, occurrence
    ''' date and measure, the same places they take in the exported sheet.
    ''' </summary>
    Private Function Coluna(grid As DataGridView, col As Integer) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
    End Function

    Private ReadOnly Property Contagem As String
        Get
            Return Find(Of Label)(screen, "lblTotalRegistos").Text
        End Get
    End Property

    <Fact>
    Public Sub ListsTheRelatorsRecordsOpensEditsAndDeletes()
        ' Ana (teacher 1) reports records 4 and 2 of this year; record 1 is of the former year.
        Dim grid = Open(1)
        Assert.Equal({"Inês Carvalho Nunes", "João Pedro Martins"}, Coluna(grid, 2))
        Assert.Equal({"05-11-2026", "20-10-2026"}, Coluna(grid, 4))
        Assert.Equal("Contagem de registos: 2", Contagem)
        ' cmbNome holds one item more than the two names listed, so the count minus one gives 2.
        Assert.Equal(2, Cmb("cmbNome").Items.Count - 1)
        Assert.True(Find(Of Button)(screen, "btnDelete").Visible)

        ' 0 = every relator. The editor opens on the record and its save reloads the overview.
        Application.Reset()
        grid = Open(1, 0)
        Assert.Equal(4, grid.Rows.Count)
        ' Column 2, row 0 opens PD-2026/004; its editor sets the measure at index 1, and the
        ' reloaded row then shows Advertência in column 8.
        grid.PerformCellDoubleClick(2, 0)
        Assert.IsType(Of JRegistoAcaoDisciplinarComportamento)(Active)
        Assert.Equal("PD-2026/004", Find(Of TextBox)(Active, "txtNumeroProcessoDisciplinar").Text)
        Find(Of ComboBox)(Active, "CmbMedida").SelectedIndex = 1
        Click(Active, "btnSave")
        Assert.Equal("Advertência", grid.Rows(0).Cells(8).Value)

        ' Delete: a warning with no row; Não keeps it; Sim removes it for good.
        Click(screen, "btnDelete")
        Assert.Equal("Não indicou a ação disciplinar que pretende eliminar.", Dismiss())
        ' Row 1 is record 5, which the count by id checks once Sim has been answered.
        grid.PerformCellClick(2, 1)
        Assert.True(grid.Rows(1).Selected)
        Click(screen, "btnDelete")
        Answer("BtNao")
        Assert.Equal(4, grid.Rows.Count)
        Click(screen, "btnDelete")
        Answer("BtSim")
        Assert.Equal(0L, InovarDal.Db.Scalar("SELECT count(*) FROM registo_disciplinar WHERE id = 5"))
        Assert.Equal(3, grid.Rows.Count)
        Assert.Equal("Contagem de registos: 3", Contagem)
        ' The deleted record does not come back with the next filter.
        Cmb("cmbTurma").SelectedValue = "A"
        Assert.Equal({"João Pedro Martins", "João Pedro Martins"}, Coluna(grid, 2))
    End Sub

    <Fact>
    Public Sub PermissionsDecideWhatIsLoadedAndWhetherDeleteShows()
        ' Bruno: consultation only, his own record 3; no delete button.
        Dim grid = Open(2)
        Assert.Equal({"02-12-2026"}, Coluna(grid, 4))
        Assert.False(Find(Of Button)(screen, "btnDelete").Visible)

        Application.Reset()
        grid = Open(1, 0, semPermissao:=True)
        ' With both flags cleared nothing loads and cmbNome has no items at all, not even the
        ' extra one counted in the first test.
        Assert.Equal(0, grid.Rows.Count)
        Assert.Equal(0, Cmb("cmbNome").Items.Count)
    End Sub

    <Fact>
    Public Sub FiltersNarrowTheGridAndEachOtherAndClearResetsThemAll()
        Dim grid = Open(1, 0)
        ' The items are KeyValuePair values: after the <Relator> placeholder come an empty entry
        ' and then the two teachers.
        Assert.Equal({"<Relator>", "", "Ana Maria Ferreira Costa", "Bruno Miguel Santos Lopes"},
                     Cmb("cmbRelator").Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(i) i.Value).ToArray())

        Cmb("cmbTurma").SelectedValue = "A"
        Assert.Equal(3, grid.Rows.Count)
        ' Choosing class A also narrows cmbTurma itself to two items while keeping A selected, and
        ' cmbNome shrinks to match the three rows.
        Assert.Equal(2, Cmb("cmbTurma").Items.Count)
        Assert.Equal("A", Cmb("cmbTurma").SelectedValue)
        Assert.Equal(3, Cmb("cmbNome").Items.Count)

        Cmb("cmbNome").SelectedValue = "João Pedro Martins"
        Assert.Equal({"02-12-2026", "20-10-2026"}, Coluna(grid, 4))
        Assert.Equal(3, Cmb("cmbMotivo").Items.Count)
        ' Motivo key 1 on top of João's name leaves one of his two records.
        Cmb("cmbMotivo").SelectedValue = "1"
        Assert.Equal({"20-10-2026"}, Coluna(grid, 4))
        Assert.Equal("Contagem de registos: 1", Contagem)

        Click(screen, "btnLimparFiltros")
        Assert.Equal(4, grid.Rows.Count)
        Assert.Equal("Contagem de registos: 4", Contagem)
        For Each name In {"cmbAno", "cmbTurma", "cmbProcesso", "cmbNome", "cmbDataOcorrencia", "cmbMotivo", "cmbRelator", "cmbDataMedida", "cmbMedida", "cmbEstado"}
            Assert.Equal(0, Cmb(name).SelectedIndex)
        Next
        ' cmbNome is refilled from all four rows, back to four items.
        Assert.Equal(4, Cmb("cmbNome").Items.Count)
    End Sub

    <Fact>
    Public Sub StateFilterSplitsOpenAndClosedRecords()
        Dim grid = Open(1, 0)
        Cmb("cmbEstado").SelectedValue = "1"
        ' State 1 gives the two records whose column 8 is empty; state 2 gives the other two.
        Assert.Equal({"02-12-2026", "20-11-2026"}, Coluna(grid, 4))
        Assert.Equal({"", ""}, Coluna(grid, 8))
        Cmb("cmbEstado").SelectedValue = "2"
        Assert.Equal({"05-11-2026", "20-10-2026"}, Coluna(grid, 4))
        Assert.Equal(3, Cmb("cmbMedida").Items.Count)
        ' Another filter keeps the state.
        Cmb("cmbTurma").SelectedValue = "A"
        ' Class A together with state 2 leaves only the 20-10-2026 record.
        Assert.Equal({"20-10-2026"}, Coluna(grid, 4))
        Assert.Equal("2", Cmb("cmbEstado").SelectedValue)
    End Sub

    <Fact>
    Public Sub DateRangeFromTheDialogPeriodsAndClear()
        Dim grid = Open(1, 0)
        ' With no range chosen, the start shows 14-09-2026 and the end shows today.
        Assert.Equal("14-09-2026", Find(Of Label)(screen, "lblFiltroInicio").Text)
        Assert.Equal(Date.Today.ToString("dd-MM-yyyy"), Find(Of Label)(screen, "lblFiltroFim").Text)

        ' Both ends are included.
        Click(screen, "btnDatas")
        Dim datas = Active
        Assert.IsType(Of JSelecionarDatas)(datas)
        ' Each pair is a label on the dialog and the date to set through JInsereData; once OK is
        ' answered, the label shows that date.
        For Each pair In {({"lblDataInicio", "05-11-2026"}), ({"lblDataFim", "02-12-2026"})}
            Click(datas, pair(0))
            Assert.IsType(Of JInsereData)(Active)
            Find(Of MonthCalendar)(Active, "calendar").Value = Date.ParseExact(pair(1), "dd-MM-yyyy", Nothing)
            Answer("btnOK")
            Assert.Equal(pair(1), Find(Of Label)(datas, pair(0)).Text)
        Next
        Click(datas, "btnGravar")
        ' 20-10-2026 falls before the start and drops out, while 05-11-2026 and 02-12-2026, the
        ' two ends themselves, stay.
        Assert.Equal({"02-12-2026", "20-11-2026", "05-11-2026"}, Coluna(grid, 4))
        Assert.Equal("05-11-2026", Find(Of Label)(screen, "lblFiltroInicio").Text)

        ' Second period: nothing yet, and nothing to export.
        Click(screen, "btnDatas")
        Click(Active, "btnSegundoPeriodo")
        Click(Active, "btnGravar")
        Assert.Equal("05-01-2027", Find(Of Label)(screen, "lblFiltroInicio").Text)
        Assert.Equal("27-03-2027", Find(Of Label)(screen, "lblFiltroFim").Text)
        Assert.Equal(0, grid.Rows.Count)
        Click(screen, "btnExportExcel")
        Assert.Empty(Application.Downloads)

        Click(screen, "btnDatas")
        ' Button1 on the dialog restores the default range without btnGravar, giving back all four
        ' records.
        Click(Active, "Button1")
        Assert.Equal("14-09-2026", Find(Of Label)(screen, "lblFiltroInicio").Text)
        Assert.Equal(4, grid.Rows.Count)
    End Sub

    <Fact>
    Public Sub ExportWritesTheFilteredRecordsAsXlsx()
        Open(1, 0)
        Cmb("cmbEstado").SelectedValue = "2"
        Click(screen, "btnExportExcel")
        ' Assert.Single also returns the one download path.
        Dim path = Assert.Single(Application.Downloads)
        Assert.EndsWith(".xlsx", path)
        Using fs = File.OpenRead(path)
            Dim sheet = New XSSFWorkbook(fs).GetSheetAt(0)
            ' LastRowNum is zero-based, so 2 means the header row plus the two state-2 records.
            Assert.Equal(2, sheet.LastRowNum)
            ' Reads a sheet row as the text of each cell, so the process number 1004 is compared
            ' as a string.
            Dim linha = Function(r As Integer) sheet.GetRow(r).Cells.Select(Function(c) c.ToString()).ToArray()
            Assert.Equal({"Ano", "Turma", "Nome", "Proc.", "Data ocorrência", "Motivo", "Relator", "Data medida", "Medida"}, linha(0))
            ' Row 1 is Inês's record of 05-11-2026, the first state-2 record in the grid's order,
            ' with its relator, measure date and measure.
            Assert.Equal({"8º ano", "B", "Inês Carvalho Nunes", "1004", "05-11-2026", "Desrespeito ao professor",
                          "Ana Maria Ferreira Costa", "06-11-2026", "Ordem de saída da sala de aula"}, linha(1))
            Assert.Equal("João Pedro Martins", linha(2)(2))
        End Using
    End Sub

End Class
