Imports System.IO
Imports AcoesDisciplinares
Imports EnsinoBasico
Imports InovarMais.Core.Shared

''' <summary>
''' The tests drive the editor for a disciplinary record the way a user would, through the list
''' screens, dialogs and buttons, and check the results both on screen and in the database. Several
''' checks depend on what earlier steps in the same test changed, such as record 2 losing its file.
''' </summary>
Public Class JRegistoAcaoDisciplinarComportamentoTests
    Inherits ScreenTest

    Private Shared Function Db(sql As String, ParamArray valores() As Object) As Object
        Return InovarDal.Db.Scalar(sql, valores)
    End Function

    ''' <summary>The student's list screen, as the aluno start command opens it.</summary>
    Private Function OpenList(user As Integer) As AccoesDisciplinaresDoAluno
        ' The list is hosted under the "aluno" name before SetConf and PopulateForm, and both get
        ' the configuration of the same user. Records created from this list are later found with
        ' matricula_id = 2.
        Dim screen As New AccoesDisciplinaresDoAluno
        Example.Program.Host(screen, "aluno")
        screen.SetConf(Example.Program.Acesso(user))
        screen.PopulateForm(AppItem.ENSINO_BASICO, 1, 2, 2, Example.Program.SignIn(user))
        Return screen
    End Function

    ''' <summary>The editor opened as its callers open it (pk 0 = new).</summary>
    Private Function OpenEditor(pk As Integer, cfg As MyApplicationHelper, Optional isReadonly As Boolean = False) As JRegistoAcaoDisciplinarComportamento
        Dim x As New JRegistoAcaoDisciplinarComportamento
        ' The same three numbers follow pk as in OpenList, so the editor and the list work in the
        ' same context. The teacher id is read from cfg, so the caller's sign-in decides who is
        ' editing.
        x.PopulateForm(AppItem.ENSINO_BASICO, cfg.User_IdProfessor, pk, 1, 2, 2, cfg, isReadonly)
        ' ShowDialog hands control back to the test while the form stays open, which is why
        ' callers inspect it and later call Close themselves.
        x.ShowDialog()
        Return x
    End Function

    <Fact>
    Public Sub EditsRecordFromTheStudentListAndSaves()
        Dim list = OpenList(1)
        ' Double-clicking row 0 opens the editor for record 2, whose files and links are checked
        ' in the database at the end.
        Find(Of DataGridView)(list, "DGV").PerformCellDoubleClick(0, 1)
        Dim ed = CType(Active, JRegistoAcaoDisciplinarComportamento)
        ' The title ends with the student's number and name in brackets.
        Assert.EndsWith("(1001 - João Pedro Martins)", ed.Text)
        Assert.Equal("PD-2026/001", Find(Of TextBox)(ed, "txtNumeroProcessoDisciplinar").Text)
        Assert.Equal("20-10-2026", Find(Of Control)(ed, "msktxtDataOcorrencia").Text)
        Dim cmbTipo = Find(Of ComboBox)(ed, "cmbTipo")
        Assert.Equal("M01 » Agressão física a colega", cmbTipo.GetItemText(cmbTipo.SelectedItem))
        ' Item 0 is the "--" placeholder, so codes M01 to M04 sit at indexes 1 to 4.
        Assert.Equal("--", cmbTipo.GetItemText(cmbTipo.Items(0)))
        Dim longo = cmbTipo.GetItemText(cmbTipo.Items(4))
        ' A long description is cut to its first 50 characters by Mid and followed by " ...",
        ' while a short one such as M01's is shown whole.
        Assert.Equal("M04 » " & Mid(CStr(Db("SELECT descricao FROM motivo_disciplinar WHERE id = 4")), 1, 50) & " ...", longo)
        Assert.Equal("Ana Maria Ferreira Costa", Find(Of TextBox)(ed, "txtRelator").Text)
        ' Record 2 starts with one stored file in DGV and one linked behaviour record.
        Assert.Equal(1, Find(Of DataGridView)(ed, "DGV").Rows.Count)
        Assert.Equal("Registos de comportamento associados (1)", Find(Of Label)(ed, "lblComportamentos").Text)

        ' Occurrence date through the calendar dialog, Enter in its box is OK.
        Find(Of Control)(ed, "msktxtDataOcorrencia").PerformClick()
        ' Setting the calendar fills the dialog's text box in dd-MM-yyyy form, and Enter there
        ' accepts the date like OK.
        Find(Of MonthCalendar)(Active, "calendar").Value = New Date(2026, 12, 3)
        Assert.Equal("03-12-2026", Find(Of TextBoxBase)(Active, "txtData").Text)
        Find(Of TextBoxBase)(Active, "txtData").PerformEnterKeyDown()
        ' Optional measure date cleared.
        Find(Of Control)(ed, "msktxtDataMedida").PerformClick()
        ' The measure date dialog offers btnDel, which empties the field back to its mask. After
        ' saving, the empty field is stored as a null data_pena.
        Answer("btnDel")
        Assert.Equal("__-__-____", Find(Of Control)(ed, "msktxtDataMedida").Text)

        ' A behaviour record known to management linked by double-click.
        Find(Of Button)(ed, "btnAddComportamentos").PerformClick()
        ' Only one behaviour record is offered. Double-clicking it links it and closes the
        ' chooser, so the editor is active again and its count rises to 2.
        Dim dg = Find(Of DataGridView)(Active, "dg")
        Assert.Equal(1, dg.Rows.Count)
        dg.PerformCellDoubleClick(0, 0)
        Assert.Same(ed, Active)
        Assert.Equal("Registos de comportamento associados (2)", Find(Of Label)(ed, "lblComportamentos").Text)

        ' The text goes into column 1 of row 0 of the file grid, which is the file's description.
        Find(Of DataGridView)(ed, "DGV").PerformCellEndEdit(1, 0, "Relatório")
        ' A successful save closes the editor and refreshes the list, whose row 0 then shows the
        ' new occurrence date in column 2.
        Find(Of Button)(ed, "btnSave").PerformClick()
        Assert.False(Application.OpenForms.Contains(ed))
        ' string_agg joins every description of record 2's files, so this single value shows there
        ' is exactly one file row.
        Assert.Equal("Relatório", Db("SELECT string_agg(description, ',') FROM registo_disciplinar_ficheiro WHERE registo_disciplinar_id = 2"))
        Assert.Equal("03-12-2026", Find(Of DataGridView)(list, "DGV").Rows(0).Cells(2).Value)
        ' After the save, both behaviour links are stored against record 2.
        Assert.Equal(2L, Db("SELECT count(*) FROM comportamento WHERE registo_disciplinar_id = 2"))
        Assert.Null(Db("SELECT data_pena FROM registo_disciplinar WHERE id = 2"))
    End Sub

    <Fact>
    Public Sub SaveNeedsCaseNumberThenStoresNewRecordWithFiles()
        Dim list = OpenList(1)
        Find(Of Button)(list, "btnNew").PerformClick()
        Dim ed = Active
        ' With the case number empty, saving stops at the mandatory-field message, the editor
        ' stays active, and the table still holds its 5 records.
        Find(Of Button)(ed, "btnSave").PerformClick()
        Assert.Equal("O nº de processo disciplinar é obrigatório.", Dismiss())
        Assert.Same(ed, Active)
        Assert.Equal(5L, Db("SELECT count(*) FROM registo_disciplinar"))

        ' The file name is fixed because the check constraint added below refuses exactly this
        ' name.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "ata-i8.txt")
        File.WriteAllText(path, "ata")
        Find(Of TextBox)(ed, "txtNumeroProcessoDisciplinar").Text = "PD-2026/009"
        ' SelectedValue takes the motive id; the stored record is later found with motivo_id = 2.
        Find(Of ComboBox)(ed, "cmbTipo").SelectedValue = 2
        Find(Of Button)(ed, "btnAdd").PerformClick()
        ' OpenFileDialog.Current stands for the dialog opened by btnAdd. Accepting the path adds a
        ' row to DGV, whose description is then set to "Ata".
        OpenFileDialog.Current.PerformFileOk({path})
        Find(Of DataGridView)(ed, "DGV").PerformCellEndEdit(1, 0, "Ata")
        ' A file the database refuses keeps the editor open; saving again updates the same record.
        InovarDal.Db.Execute("ALTER TABLE registo_disciplinar_ficheiro ADD CONSTRAINT recusa CHECK (file_name <> 'ata-i8.txt')")
        Find(Of Button)(ed, "btnSave").PerformClick()
        ' The refused files are listed by name after a line break in the message.
        Assert.Equal("Não foi possível gravar os seguintes ficheiros: " & Environment.NewLine & "ata-i8.txt", Dismiss())
        ' The constraint is removed before the retry so the file can be stored the second time.
        InovarDal.Db.Execute("ALTER TABLE registo_disciplinar_ficheiro DROP CONSTRAINT recusa")
        Find(Of Button)(ed, "btnSave").PerformClick()
        ' A count of 1 shows that the second save did not insert another record with the same
        ' number.
        Assert.Equal(1L, Db("SELECT count(*) FROM registo_disciplinar WHERE num_processo = 'PD-2026/009'"))

        Assert.False(Application.OpenForms.Contains(ed))
        ' The new record's key is looked up by num_processo, motivo_id and matricula_id, and
        ' passed as @p0 below.
        Dim pk = Db("SELECT id FROM registo_disciplinar WHERE num_processo = 'PD-2026/009' AND motivo_id = 2 AND matricula_id = 2")
        Assert.NotNull(pk)
        Assert.Equal("Ata", Db("SELECT description FROM registo_disciplinar_ficheiro WHERE registo_disciplinar_id = @p0 AND file_name = 'ata-i8.txt'", pk))
        ' The list has been refreshed to include the new record.
        Assert.Equal(4, Find(Of DataGridView)(list, "DGV").Rows.Count)
    End Sub

    <Fact>
    Public Sub DatesAreCheckedAndOnlyTheMeasureDateIsOptional()
        ' Record 3 has an occurrence date of 02-12-2026, which is kept when its dialog is closed
        ' without a valid date.
        Dim ed = OpenEditor(3, Example.Program.SignIn(1))
        Find(Of Control)(ed, "msktxtDataOcorrencia").PerformClick()
        ' The occurrence date is required, so its dialog offers no btnDel.
        Assert.False(Find(Of Button)(Active, "btnDel").Visible)
        Find(Of TextBoxBase)(Active, "txtData").Text = "31-02-2026"
        ' An impossible day such as 31 February is refused with a message, and the JInsereData
        ' dialog stays open until it is closed.
        Answer("btnOK")
        Assert.StartsWith("Data inválida!", Dismiss())
        Assert.IsType(Of JInsereData)(Active)
        Active.Close()
        Assert.Equal("02-12-2026", Find(Of Control)(ed, "msktxtDataOcorrencia").Text)

        ' The measure date behaves differently: the same invalid input closes the dialog with no
        ' message and leaves the field empty.
        Find(Of Control)(ed, "msktxtDataMedida").PerformClick()
        Find(Of TextBoxBase)(Active, "txtData").Text = "31-02-2026"
        Answer("btnOK")
        Assert.Same(ed, Active)
        Assert.Equal("__-__-____", Find(Of Control)(ed, "msktxtDataMedida").Text)
    End Sub

    <Fact>
    Public Sub PermissionsLockHideOrAllowTheRightParts()
        ' Read-only: buttons hidden, fields locked, dates not clickable, a file still downloads.
        Dim ed = OpenEditor(2, Example.Program.SignIn(1), True)
        ' Read-only mode hides the save and add-file buttons, locks the number field and disables
        ' the motive combo.
        Assert.False(Find(Of Button)(ed, "btnSave").Visible)
        Assert.False(Find(Of Button)(ed, "btnAdd").Visible)
        Assert.True(Find(Of TextBox)(ed, "txtNumeroProcessoDisciplinar").ReadOnly)
        Assert.False(Find(Of ComboBox)(ed, "cmbTipo").Enabled)
        ' A click on a date opens no dialog, so the editor stays active.
        Find(Of Control)(ed, "msktxtDataOcorrencia").PerformClick()
        Assert.Same(ed, Active)
        ' Double-clicking a file still downloads it; the downloaded file's name begins with
        ' "participacao".
        Find(Of DataGridView)(ed, "DGV").PerformCellDoubleClick(0, 0)
        Assert.StartsWith("participacao", Path.GetFileName(Application.Downloads.Single()))
        ed.Close()

        ' Bruno, without full control, is the reporter of record 3: edits, but not the number,
        ' the reporter, the motives or the measures.
        ed = OpenEditor(3, Example.Program.SignIn(2))
        Assert.True(Find(Of Button)(ed, "btnSave").Visible)
        Assert.True(Find(Of TextBox)(ed, "txtNumeroProcessoDisciplinar").ReadOnly)
        Assert.False(Find(Of Button)(ed, "btnPesquisaRelator").Visible)
        Assert.False(Find(Of Button)(ed, "BtNovoMotivo").Visible)
        Assert.False(Find(Of Button)(ed, "BtNovaMedida").Visible)
        ' The motive combo stays enabled, so picking among existing motives is still allowed.
        Assert.True(Find(Of ComboBox)(ed, "cmbTipo").Enabled)
        ed.Close()
        ' ...and only views record 2, whose reporter is Ana.
        ed = OpenEditor(2, Example.Program.SignIn(2))
        ' For a record reported by someone else, the same user gets no save button and locked
        ' fields such as the measure notes.
        Assert.False(Find(Of Button)(ed, "btnSave").Visible)
        Assert.True(Find(Of TextBox)(ed, "txtObsMedida").ReadOnly)
        ed.Close()

        ' Full control without advanced editing: only the reporter search goes; panels follow their flags.
        Dim cfg = Example.Program.SignIn(1)
        cfg.ConfigExtra.AcoesDiscAddEdit_EdicaoAvancada = False
        cfg.ConfigExtra.AcoesDiscAddEdit_UsaComportamentos = False
        ed = OpenEditor(2, cfg)
        Assert.False(Find(Of Button)(ed, "btnPesquisaRelator").Visible)
        Assert.True(Find(Of Button)(ed, "BtNovoMotivo").Visible)
        ' With UsaComportamentos off, the behaviour panel is hidden, while pnlRelator stays
        ' visible until UsaRelator is also turned off.
        Assert.False(Find(Of Panel)(ed, "pnlComportamentos").Visible)
        Assert.True(Find(Of Panel)(ed, "pnlRelator").Visible)
        ed.Close()
        cfg.ConfigExtra.AcoesDiscAddEdit_UsaRelator = False
        ed = OpenEditor(2, cfg)
        Assert.False(Find(Of Panel)(ed, "pnlRelator").Visible)
    End Sub

    <Fact>
    Public Sub MotiveAndMeasureListsCheckTheirRules()
        ' A new record's editor (pk 0) is enough to reach the motive list.
        Dim ed = OpenEditor(0, Example.Program.SignIn(1))
        Find(Of Button)(ed, "BtNovoMotivo").PerformClick()
        Dim grid = Find(Of DataGridView)(Active, "DGMotivo")
        Assert.Equal(4, grid.Rows.Count)
        ' Row 0 (M01) is used by records, so deleting it is refused with a message and no question
        ' is asked.
        grid.PerformCellClick(0, 0)
        Answer("btnDel")
        Assert.Contains("associado a registos disciplinares", Dismiss())
        ' Row 3 (M04) is unused, so a confirmation is asked; BtNao keeps all 4 rows.
        grid.PerformCellClick(0, 3)
        Answer("btnDel")
        Answer("BtNao")
        Assert.Equal(4, grid.Rows.Count)

        Answer("btnAdd")
        Answer("BtGravar")
        ' With both fields of the new row empty, both missing-field messages appear, code first,
        ' joined by line breaks.
        Assert.Equal({"Existem registos sem código preenchido.", "Existem registos sem descrição preenchida."}, Dismiss().Split({Environment.NewLine}, StringSplitOptions.None))
        ' Cell arguments are column then row, so row 4 is the new row, and M01 repeats an existing
        ' code.
        grid.PerformCellEndEdit(0, 4, "M01")
        grid.PerformCellEndEdit(1, 4, "Atraso reiterado")
        Answer("BtGravar")
        Assert.Equal("Existem registos com códigos iguais.", Dismiss())
        ' M05 is a new code, but the description repeats an existing one.
        grid.PerformCellEndEdit(0, 4, "M05")
        grid.PerformCellEndEdit(1, 4, "Desrespeito ao professor")
        Answer("BtGravar")
        Assert.Equal("Existem registos com descrições iguais.", Dismiss())
        grid.PerformCellEndEdit(1, 4, "Atraso reiterado")
        ' Once code and description are both unique, the dialog closes and the new motive joins
        ' the editor's combo after M04, at index 5.
        Answer("BtGravar")
        Assert.Same(ed, Active)
        Dim cmbTipo = Find(Of ComboBox)(ed, "cmbTipo")
        Assert.Equal("M05 » Atraso reiterado", cmbTipo.GetItemText(cmbTipo.Items(5)))

        Find(Of Button)(ed, "BtNovoMotivo").PerformClick()
        Find(Of DataGridView)(Active, "DGMotivo").PerformCellClick(0, 3)
        Answer("btnDel")
        ' BtSim deletes the unused motive from the database and from the combo at once.
        Answer("BtSim")
        Assert.Equal(0L, Db("SELECT count(*) FROM motivo_disciplinar WHERE id = 4"))
        Assert.DoesNotContain(cmbTipo.Items.Cast(Of Object), Function(i) cmbTipo.GetItemText(i).StartsWith("M04"))

        ' The measure list is its own code: same refusal, and an edit reaches the combo.
        Find(Of Button)(ed, "BtNovaMedida").PerformClick()
        ' The measure list also refuses to delete its first row because it is in use, with its own
        ' message.
        Find(Of DataGridView)(Active, "DGMedidaDisciplinar").PerformCellClick(0, 0)
        Answer("btnDel")
        Assert.Contains("associada a registos disciplinares", Dismiss())
        Dim medidas = Find(Of DataGridView)(Active, "DGMedidaDisciplinar")
        ' This edit to row 0 is made before the failing save below.
        medidas.PerformCellEndEdit(1, 0, "Advertência escrita")
        ' A save refused for a new row keeps the edit of the existing one for the next save.
        Answer("btnAdd")
        Answer("BtGravar")
        Assert.StartsWith("Existem registos sem código preenchido.", Dismiss())
        medidas.PerformCellEndEdit(0, 4, "P05")
        medidas.PerformCellEndEdit(1, 4, "Repreensão registada")
        ' The new row now has a code and a description, so the save succeeds and the edited text
        ' reaches CmbMedida at index 1.
        Answer("BtGravar")
        Dim cmbMedida = Find(Of ComboBox)(ed, "CmbMedida")
        Assert.Equal("P01 » Advertência escrita", cmbMedida.GetItemText(cmbMedida.Items(1)))
        Find(Of Button)(ed, "BtNovaMedida").PerformClick()
        Find(Of DataGridView)(Active, "DGMedidaDisciplinar").PerformCellClick(0, 3)
        Answer("btnDel")
        ' Confirming the deletion of row 3 removes P04 from the combo.
        Answer("BtSim")
        Assert.DoesNotContain(cmbMedida.Items.Cast(Of Object), Function(i) cmbMedida.GetItemText(i).StartsWith("P04"))
    End Sub

    <Fact>
    Public Sub TeacherSearchListsTheRightTeachers()
        Dim cfg = Example.Program.SignIn(1)
        ' Without full control of the teacher search, only two teachers are listed by default.
        cfg.ConfigExtra.PesquisaDocentes_ControloTotal = False
        Dim ed = OpenEditor(2, cfg)
        Find(Of Button)(ed, "btnPesquisaRelator").PerformClick()
        Dim grid = Find(Of DataGridView)(Active, "dgPesquisa")
        Assert.Equal({"Bruno Miguel Santos Lopes", "Carla Sofia Pereira Dias"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        ' Toggling chkActivos widens the list to 3.
        Find(Of CheckBox)(Active, "chkActivos").PerformClick()
        Assert.Equal(3, grid.Rows.Count)
        ' Confirming with no row selected is refused.
        Answer("btConfirm")
        Assert.Equal("Não selecionou nenhum docente.", Dismiss())
        ' Selecting row 1 and confirming fills the reporter field with that teacher and closes the
        ' search.
        grid.PerformCellClick(0, 1)
        Answer("btConfirm")
        Assert.Same(ed, Active)
        Assert.Equal("Carla Sofia Pereira Dias", Find(Of TextBox)(ed, "txtRelator").Text)

        ' The whole school, active only by default.
        ed.Close()
        ed = OpenEditor(2, Example.Program.SignIn(1))
        Find(Of Button)(ed, "btnPesquisaRelator").PerformClick()
        grid = Find(Of DataGridView)(Active, "dgPesquisa")
        ' With full control, 4 active teachers are listed.
        Assert.Equal(4, grid.Rows.Count)
        Dim search = Sub(text As String)
                         ' The helper reopens the search only if a previous search closed it; a
                         ' search that leaves several matches keeps the dialog open.
                         If Not TypeOf Active Is JPesquisaDocentes Then Find(Of Button)(ed, "btnPesquisaRelator").PerformClick()
                         Find(Of TextBox)(Active, "txtPesquisa").Text = text
                         Find(Of TextBox)(Active, "txtPesquisa").PerformEnterKeyDown()
                     End Sub
        search("2345")
        ' "2345" matches 3 teachers, so the dialog stays open and lists them.
        Assert.Equal(3, grid.Rows.Count)
        ' The match ignores case and accents, and a single match closes the dialog and sets the
        ' reporter at once.
        search("bRÚno")
        Assert.Same(ed, Active)
        Assert.Equal("Bruno Miguel Santos Lopes", Find(Of TextBox)(ed, "txtRelator").Text)
        ' The words need not be adjacent: "eva silva" finds "Eva Marques Silva".
        search("eva silva")
        Assert.Equal("Eva Marques Silva", Find(Of TextBox)(ed, "txtRelator").Text)
        ' A digit string that matches only Bruno's record selects him as well.
        search("912000002")
        Assert.Equal("Bruno Miguel Santos Lopes", Find(Of TextBox)(ed, "txtRelator").Text)
        Find(Of Button)(ed, "btnSave").PerformClick()
        ' Saving stores the chosen teacher as relator_id 2.
        Assert.Equal(2, Db("SELECT relator_id FROM registo_disciplinar WHERE id = 2"))
    End Sub

    <Fact>
    Public Sub BehaviourLinksAndFilesAreAddedAndRemoved()
        Dim ed = OpenEditor(2, Example.Program.SignIn(1))
        Find(Of Button)(ed, "btnAddComportamentos").PerformClick()
        Dim dg = Find(Of DataGridView)(Active, "dg")
        ' Ticking the check box in column 4 of row 0 and saving the chooser links that behaviour
        ' record.
        dg.Rows(0).Cells(4).Value = True
        Answer("btnGravar")
        Dim lbl = Find(Of Label)(ed, "lblComportamentos")
        Assert.Equal("Registos de comportamento associados (2)", lbl.Text)
        Find(Of Button)(ed, "btnAddComportamentos").PerformClick()
        ' The chooser is the form opened just before the warning, so it is second to last in
        ' OpenForms; dismissing the warning closes it too.
        Dim chooser = Application.OpenForms(Application.OpenForms.Count - 2)
        Assert.Equal("Não existem registos de comportamento para associar.", Dismiss())
        Assert.False(Application.OpenForms.Contains(chooser))

        Dim linked = Find(Of DataGridView)(ed, "dgComportamentos")
        ' Clicking column 0 of a linked row shows that row's full text in a warning.
        linked.PerformCellClick(0, 0)
        Assert.Equal("Perturbou a aula repetidamente e não acatou as indicações do professor.", Dismiss())
        ' Column 5 removes the link after confirmation; BtNao keeps both rows.
        linked.PerformCellClick(5, 0)
        Answer("BtNao")
        Assert.Equal(2, linked.Rows.Count)
        linked.PerformCellClick(5, 0)
        Answer("BtSim")
        Assert.Equal("Registos de comportamento associados (1)", lbl.Text)

        ' A stored file is deleted at once, before any save.
        Dim files = Find(Of DataGridView)(ed, "DGV")
        ' Double-clicking the stored file writes a download to disk.
        files.PerformCellDoubleClick(0, 0)
        Assert.True(File.Exists(Application.Downloads.Single()))
        ' Column 2 of the file row is the delete action. After BtSim, both the grid and
        ' registo_disciplinar_ficheiro are empty.
        files.PerformCellClick(2, 0)
        Answer("BtSim")
        Assert.Equal(0, files.Rows.Count)
        Assert.Equal(0L, Db("SELECT count(*) FROM registo_disciplinar_ficheiro"))

        Find(Of Button)(ed, "btnSave").PerformClick()
        ' After saving, the one remaining link of record 2 is behaviour 2.
        Assert.Equal(2, Db("SELECT id FROM comportamento WHERE registo_disciplinar_id = 2"))

        ' Behaviour 2 now belongs to record 2, so record 3 is offered only the freed behaviour 1.
        ed = OpenEditor(3, Example.Program.SignIn(1))
        Find(Of Button)(ed, "btnAddComportamentos").PerformClick()
        ' Each chooser row carries its DTOComportamentoAluno in Tag, and only
        ' Pk_MatriculaComportamentoAluno 1 is offered.
        Assert.Equal({1}, Find(Of DataGridView)(Active, "dg").Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.Tag, InovarServices.DALDTOs.DTOComportamentoAluno).Pk_MatriculaComportamentoAluno))
    End Sub

End Class
