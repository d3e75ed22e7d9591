Imports System.Data
Imports System.Drawing
Imports AcoesDisciplinares
Imports Gizmox.WebGUI.Common.Resources
Imports InovarServices.EnsinoBasico

''' <summary>Messages, styles, WarningOnDirty and the Utils/UiExtensions calls the screens rest on.</summary>
Public Class MyMsgStylesUtilsTests
    Inherits ScreenTest

    ''' <summary>
    ''' Reads the resource name of the button's background image, which the styles set; the CType
    ''' assumes an AssemblyResourceHandle.
    ''' </summary>
    Private Shared Function Icon(b As Button) As String
        Return CType(b.BackgroundImage, AssemblyResourceHandle).Name
    End Function

    <Fact>
    Public Sub YesNoBoxNeedsAnAnswerAndOnlySimRunsTheAction()
        ' ran counts how many times a Yes/No action has run.
        Dim ran = 0
        MyMsg.YN("Eliminar o motivo selecionado?", Sub() ran += 1)
        Dim box = Active
        Assert.IsType(Of MyYesOrNoMessageBox)(box)
        Assert.Equal("Eliminar o motivo selecionado?", Find(Of TextBox)(box, "txtMsg").Text)
        ' Closing the box without answering leaves it open, so an answer is needed.
        box.Close()
        Assert.Same(box, Active)
        ' BtNao closes the box without running the action.
        Answer("BtNao")
        Assert.Null(Active)
        Assert.Equal(0, ran)

        ' The same question can be asked through the String extension; BtSim runs the action once
        ' and closes the box.
        Call "Eliminar a medida selecionada?".YN(Sub() ran += 1)
        Answer("BtSim")
        Assert.Equal(1, ran)
        Assert.Null(Active)

        Dim removed As String = Nothing
        ' The generic form passes its extra argument to the action when Sim is chosen.
        MyMsg(Of String, String).YN("Deseja remover o ficheiro selecionado ?", Sub(f) removed = f, "ata.pdf")
        Answer("BtSim")
        Assert.Equal("ata.pdf", removed)
    End Sub

    <Fact>
    Public Sub WarningShowsTextAndTitleAndCallsBackWhenDismissed()
        ' The second argument becomes the title and the first becomes the text.
        MyMsg.W("Ajudou os colegas.", "Comportamento")
        Assert.Equal("Comportamento", Active.Text)
        Assert.Equal("Ajudou os colegas.", Dismiss())

        Dim closed = False
        ' When given a callback instead, W runs it only once the warning is dismissed.
        MyMsg.W("Não existem registos de comportamento para associar.", Sub() closed = True)
        Assert.False(closed)
        Dismiss()
        Assert.True(closed)

        ' BadDataOn shows only the failed checks, one a line.
        Assert.False(Utils.BadDataOn(New Dictionary(Of String, Boolean) From {{"Grau inválido.", False}}))
        ' A check set to False counts as passed, so when none fails BadDataOn returns False and
        ' shows nothing.
        Assert.Null(Active)
        ' Only the messages whose value is True are shown, in the order given and joined by
        ' vbNewLine, and the result is True.
        Assert.True(Utils.BadDataOn(New Dictionary(Of String, Boolean) From {{"Grau inválido.", True}, {"Data inválida.", False}, {"Não indicou o comportamento.", True}}))
        Assert.Equal("Grau inválido." & vbNewLine & "Não indicou o comportamento.", Dismiss())
        ' The tuple form takes the failed flag first and the message second.
        Assert.True(Utils.BadDataOn(Tuple.Create(False, "a"), Tuple.Create(True, "Hora inválida.")))
        Assert.Equal("Hora inválida.", Dismiss())
    End Sub

    <Fact>
    Public Sub DatePopUpHandsBackTheDateOrNothingWhenInvalid()
        Dim got As String = Nothing
        ' With True as the first argument the dialog hides btnDel; the given text fills txtData.
        MyMsg.Date(True, "05-03-2026", Sub(d) got = d)
        Dim txtData = Find(Of MaskedTextBox)(Active, "txtData")
        Assert.Equal("05-03-2026", txtData.Text)
        Assert.False(Find(Of Button)(Active, "btnDel").Visible)

        ' An impossible date is refused with a message, and the callback does not run.
        txtData.Text = "31-02-2026"
        Answer("btnOK")
        Assert.StartsWith("Data inválida!", Dismiss())
        Assert.Null(got)
        ' Picking a day in the calendar and accepting hands back the date as dd-MM-yyyy and closes
        ' the dialog.
        Find(Of MonthCalendar)(Active, "calendar").Value = New Date(2026, 12, 1)
        Answer("btnOK")
        Assert.Equal("01-12-2026", got)
        Assert.Null(Active)

        ' The overload that takes only a callback also hides btnDel.
        MyMsg.Date(Sub(d) got = d)
        Assert.False(Find(Of Button)(Active, "btnDel").Visible)
        ' With False, btnDel is offered and hands back an empty string.
        MyMsg.Date(False, "", Sub(d) got = d)
        Answer("btnDel")
        Assert.Equal("", got)
    End Sub

    <Fact>
    Public Sub ScreensGetDefaultsAndTheirTemplatesWhenLoaded()
        Dim relator As New AccoesDisciplinaresDoRelator
        ' Hosting the screen applies the module's styles: the grid defaults, the centred label and
        ' an export button with no text.
        Example.Program.Host(relator, "relator")
        Dim dgv = Find(Of DataGridView)(relator, "DGV")
        Assert.Equal(ScrollBars.Both, dgv.ScrollBars)
        Assert.Equal(Color.Silver, dgv.GridColor)
        Assert.Equal(Color.Black, dgv.ColumnHeadersDefaultCellStyle.ForeColor)
        Assert.False(dgv.RowHeadersVisible)
        Assert.Equal(ContentAlignment.MiddleCenter, Find(Of Label)(relator, "lblGridMedida").TextAlign)
        Assert.Equal("", Find(Of Button)(relator, "btnExportExcel").Text)

        ' JSelecionarDatas is styled when shown: a fixed tool window, period buttons labelled "1.º
        ' P" in black, and the inactive save icon.
        Dim datas As New JSelecionarDatas
        datas.ShowDialog()
        Assert.Equal(FormBorderStyle.FixedToolWindow, datas.FormBorderStyle)
        Dim periodo = Find(Of Button)(datas, "btnPrimeiroPeriodo")
        Assert.Equal("1.º P", periodo.Text)
        Assert.Equal(Color.Black, periodo.ForeColor)
        Assert.Equal("GuardarPequenoInativo.png", Icon(Find(Of Button)(datas, "btnGravar")))

        ' A plain user control screen in the host form gets its module's styles too.
        Dim comportamentos As New ComportamentosAlunoMatricula
        ' A user control screen hosted like the forms gets its module's styles, such as icon-only
        ' buttons and a 3D grid border.
        Example.Program.Host(comportamentos, "comportamentos")
        Dim novo = Find(Of Button)(comportamentos, "btNovoRegistoComportamental")
        Assert.Equal("", novo.Text)
        Assert.Equal("add2.png", Icon(novo))
        Assert.Equal(BorderStyle.Fixed3D, Find(Of DataGridView)(comportamentos, "DGRegistoComportamento").BorderStyle)

        ' The FullRowSelect template sets the selection mode on top of the usual grid style.
        Dim porLinha As New DataGridView With {.CustomTemplate = "FullRowSelect"}
        Call New DataGridViewStyler().Apply(porLinha)
        Assert.Equal(DataGridViewSelectionMode.FullRowSelect, porLinha.SelectionMode)
    End Sub

    <Fact>
    Public Sub NoStylerKeepsAGridOrCheckBoxAsDesigned()
        ' Without a template the styler hides row headers; the NoStyler template leaves the grid
        ' as designed.
        Dim styled As New DataGridView With {.RowHeadersVisible = True}
        Dim kept As New DataGridView With {.RowHeadersVisible = True, .CustomTemplate = "NoStyler"}
        Call New DataGridViewStyler().Apply(styled)
        Call New DataGridViewStyler().Apply(kept)
        Assert.False(styled.RowHeadersVisible)
        Assert.True(kept.RowHeadersVisible)

        ' In the same way, the check box styler turns the fore colour blue unless NoStyler is set.
        Dim cb As New CheckBox With {.ForeColor = Color.Green}
        Dim cbKept As New CheckBox With {.ForeColor = Color.Green, .CustomTemplate = "NoStyler"}
        Call New CheckBoxStyler().Apply(cb)
        Call New CheckBoxStyler().Apply(cbKept)
        Assert.Equal(Color.Blue, cb.ForeColor)
        Assert.Equal(Color.Green, cbKept.ForeColor)
    End Sub

    <Fact>
    Public Sub SaveButtonTurnsToAlertAfterAnEditAndBackWhenReset()
        Dim motivos As New JMotivoBasico
        motivos.ShowDialog()
        motivos.PopulateForm(1)
        Dim gravar = Find(Of Button)(motivos, "BtGravar")
        ' Before any edit, the save button uses the BtGravar_Style template.
        Assert.Equal("BtGravar_Style", gravar.CustomTemplate)

        ' An edit in the grid switches the save button to the AlertGravar template with the
        ' animated icon.
        Find(Of DataGridView)(motivos, "DGMotivo").PerformCellEndEdit(1, 0, "Falta de respeito")
        Assert.Equal("AlertGravar", gravar.CustomTemplate)
        Assert.Equal("guardarPequenoAnimado.gif", Icon(gravar))

        ' Populating the form again resets the button to its normal template and inactive icon.
        motivos.PopulateForm(1)
        Assert.Equal("BtGravar_Style", gravar.CustomTemplate)
        Assert.Equal("GuardarPequenoInativo.png", Icon(gravar))
    End Sub

    <Fact>
    Public Sub DateAndTimeChecks()
        ' EData accepts only real calendar dates and rejects an empty string.
        Assert.True(Utils.EData("15-12-2026"))
        Assert.False(Utils.EData("31-02-2026"))
        Assert.False(Utils.EData(""))
        Dim hora = "9:5"
        ' EHora rewrites a valid time in the variable passed, so "9:5" becomes "09:05"; 24:00 and
        ' 12:60 are refused.
        Assert.True(Utils.EHora(hora))
        Assert.Equal("09:05", hora)
        Assert.False(Utils.EHora("24:00"))
        Assert.False(Utils.EHora("12:60"))

        ' Equal start and end times give no error, and a start after the end gives the order
        ' message. Invalid times give one line each instead.
        Assert.Equal("", Utils.GetClockError("08:30", "08:30"))
        Assert.Equal("Hora de início tem que ser menor ou igual à de termo.", Utils.GetClockError("10:00", "9:00"))
        Assert.Equal("Hora de início inválida." & vbNewLine & "Hora de termo inválida.", Utils.GetClockError("x", "25:00"))

        ' CDateToStr pads day and month to two digits, and text that is not a date gives the empty
        ' mask.
        Assert.Equal("05-03-2026", Utils.CDateToStr("5-3-2026"))
        Assert.Equal("__-__-____", Utils.CDateToStr("amanhã"))
        ' With True, the long Portuguese date includes the weekday. DaNomeMes with True gives the
        ' short name, and month 13 gives "".
        Assert.Equal("terça-feira, 15 de dezembro de 2026", Utils.ConstroiDataExtenso(New Date(2026, 12, 15), True))
        Assert.Equal("mar", Utils.DaNomeMes(3, True))
        Assert.Equal("", Utils.DaNomeMes(13))
        ' Both limits are inclusive: 18 December is inside a range ending that day, and 19
        ' December is not.
        Assert.True(Utils.VerificaDataEntreLimites(New Date(2026, 12, 18), New Date(2026, 9, 14), New Date(2026, 12, 18), False))
        Assert.False(Utils.VerificaDataEntreLimites(New Date(2026, 12, 19), New Date(2026, 9, 14), New Date(2026, 12, 18), False))
        ' The 1 January 1900 default counts as empty even with a time of day, while a real date is
        ' shown as dd-MM-yyyy.
        Assert.Equal("", UiExtensions.IfDefaultDateReturnEmpty(New Date(1900, 1, 1, 8, 0, 0)))
        Assert.Equal("05-03-2026", UiExtensions.IfDefaultDateReturnEmpty(New Date(2026, 3, 5)))
    End Sub

    <Fact>
    Public Sub IdentityCardNumberAndCheckDigit()
        ' 1·9 + 2·8 + … + 8·2 = 156; 11 - 156 mod 11 = 9. For 10000001 the sum is 11, and 11 gives 0.
        Dim util As New InovarServices.GLOBAL_.UtilService
        Assert.Equal(9, util.DaDigitoBI("12345678"))
        Assert.Equal(0, util.DaDigitoBI("10000001"))
        ' BIValido trims spaces. With True, the given check digit must equal the computed one, so
        ' 9 passes and 8 fails for 12345678.
        Assert.True(Utils.BIValido(" 12345678 ", 9, True))
        Assert.False(Utils.BIValido("12345678", 8, True))
        ' With False the check digit is not compared; a 7-digit number or one ending in a letter
        ' is still refused.
        Assert.True(Utils.BIValido("12345678", 8, False))
        Assert.False(Utils.BIValido("1234567", 0, False))
        Assert.False(Utils.BIValido("1234567X", 0, False))
    End Sub

    <Fact>
    Public Sub TextIsCutForTheBrowserLimit()
        ' Without a limit argument, 2000 characters are cut to 1995 plus the five-character
        ' "(...)", so the result is 2000 long; 1999 characters pass unchanged.
        Assert.Equal(New String("a"c, 1995) & "(...)", Utils.TruncaTextoParaChrome(New String("a"c, 2000)))
        Assert.Equal(New String("a"c, 1999), Utils.TruncaTextoParaChrome(New String("a"c, 1999)))
        ' With a limit of 10 the text is cut after its first line break and marked with "(...)"; a
        ' limit of 0 leaves the text unchanged.
        Assert.Equal("ab" & vbCr & "(...)", Utils.TruncaTextoParaChrome("ab" & vbCr & "cd" & vbCr & "ef", 10))
        Assert.Equal("abc", Utils.TruncaTextoParaChrome("abc", 0))
    End Sub

    <Fact>
    Public Sub LessonSlotsAndEducationLevelsComeFromTheClassAndYear()
        Dim cmb As New ComboBox
        ' The combo gets an empty item, then the extra "Outra" item, then the class's lesson slots
        ' shown as start - end.
        Utils.PreencheComboTemposLectivosTurmaNovo(cmb, 2, True, 0, "Outra")
        Dim items = cmb.Items.Cast(Of Object).Select(Function(x) cmb.GetItemText(x)).ToList()
        Assert.Equal({"", "Outra", "08:30 - 09:20", "09:20 - 10:10"}, items.Take(4))
        cmb.SelectedIndex = 3
        ' The selected value is the slot's start time, and the HoraTermo field holds its end time.
        Assert.Equal("09:20", cmb.SelectedValue)
        Assert.Equal("10:10", cmb.GetSelectedItem("HoraTermo"))

        ' Year 7 belongs to TERCEIRO_CICLO and not SEGUNDO_CICLO, while year 5 belongs to
        ' SEGUNDO_CICLO.
        Assert.True(Utils.VerificaNivelEnsino(7)(NivelEnsino.TERCEIRO_CICLO))
        Assert.False(Utils.VerificaNivelEnsino(7)(NivelEnsino.SEGUNDO_CICLO))
        Assert.True(Utils.VerificaNivelEnsino(5)(NivelEnsino.SEGUNDO_CICLO))
    End Sub

    <Fact>
    Public Sub ExportsWriteTheHeaderThenOneRowPerRecord()
        Dim dt As New DataTable
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("Faltas", GetType(Integer))
        dt.Columns.Add("Data", GetType(Date))
        dt.Rows.Add("João", 3, New Date(2026, 12, 15))
        dt.Rows.Add("Rui", DBNull.Value, DBNull.Value)

        ' The .xls export holds a header row of column names and then one row per DataRow. Numbers
        ' stay numeric, dates come back as dates, and DBNull becomes a blank cell.
        Dim xls = New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(dt.ExportToNewByteArrayExcel())).GetSheetAt(0)
        Assert.Equal({"Nome", "Faltas", "Data"}, xls.GetRow(0).Cells.Select(Function(c) c.StringCellValue))
        Assert.Equal("João", xls.GetRow(1).GetCell(0).StringCellValue)
        Assert.Equal(3.0, xls.GetRow(1).GetCell(1).NumericCellValue)
        Assert.Equal(New Date(2026, 12, 15), CDate(xls.GetRow(1).GetCell(2).DateCellValue))
        Assert.Equal(NPOI.SS.UserModel.CellType.Blank, xls.GetRow(2).GetCell(1).CellType)
        ' LastRowNum is zero-based, so 2 means the header plus two data rows.
        Assert.Equal(2, xls.LastRowNum)

        ' ExportToExcel writes an .xlsx file and returns its path, which the test deletes
        ' afterwards.
        Dim path = dt.ExportToExcel()
        Dim xlsx = New NPOI.XSSF.UserModel.XSSFWorkbook(path).GetSheetAt(0)
        Assert.Equal("Rui", xlsx.GetRow(2).GetCell(0).StringCellValue)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub GridAndTableHelpers()
        Dim dt As New DataTable
        ' SetStructure gives the table the Key and Value columns, in that order, used below.
        dt.SetStructure()
        dt.Rows.Add(1, "Português")
        dt.Rows.Add(2, "Matemática")
        Dim grid As New DataGridView With {.Width = 300}
        ' ToDataGrid names the columns dgtKey and dgtValue, and column 0 takes 150 of the grid's
        ' 300 width.
        dt.ToDataGrid(grid)
        Assert.Equal({"dgtKey", "dgtValue"}, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name))
        Assert.Equal(150, grid.Columns(0).Width)
        Assert.Equal(1, grid.LastRow().Index)
        ' ToDataTable copies the grid back using the grid's column names.
        Dim back = grid.ToDataTable()
        Assert.Equal("Matemática", back.Rows(1)("dgtValue"))
        ' Hidden columns left out: one value a column.
        grid.Columns(0).Visible = False
        ' With False, hidden columns are left out, whether the table is built by column name or by
        ' header text.
        Assert.Equal({"Matemática"}, grid.ToDataTable(False).Rows(1).ItemArray)
        Assert.Equal({"Matemática"}, grid.ToDataTableByHeaderText(False).Rows(1).ItemArray)
        grid.Columns(0).Visible = True

        grid.Rows(1).Tag = "disciplina 2"
        ' A cell click makes row 1 current, so CurrentTag returns its Tag; SkipCellClick is True
        ' for the header row index -1.
        grid.PerformCellClick(0, 1)
        Assert.Equal("disciplina 2", grid.CurrentTag(Of String)())
        Assert.True(grid.SkipCellClick(New DataGridViewCellEventArgs(0, -1)))
        Assert.False(grid.SkipCellClick(New DataGridViewCellEventArgs(0, 1)))

        Dim cmb As New ComboBox
        ' After SetDataSource, GetSelectedItem returns the selected item's key by default and
        ' another field when named.
        cmb.SetDataSource(dt)
        cmb.SelectedIndex = 1
        Assert.Equal(2, cmb.GetSelectedItem())
        Assert.Equal("Matemática", cmb.GetSelectedItem("Value"))
        ' The same value again is skipped, though each read boxes it anew.
        Assert.False(cmb.SkipSelectedValueChanged(Of Integer)())
        Assert.True(cmb.SkipSelectedValueChanged(Of Integer)())

        ' Line 5 at 10 a page is on page 1.
        grid.UseInternalPaging = True
        grid.ItemsPerPage = 10
        grid.SetPage(5)
        Assert.Equal(1, grid.CurrentPage)

        ' An empty cell is no integer, and a null first cell gives the fallback.
        Dim sortArgs As New DataGridViewSortCompareEventArgs(Nothing, 3)
        ' Cells that are Nothing are not compared as integers, so the event stays unhandled.
        UiExtensions.SortCompareInt(grid, sortArgs)
        Assert.False(sortArgs.Handled)
        dt.Rows(0)("Value") = DBNull.Value
        ' TryFirstCell returns the fallback when the first row's cell is DBNull.
        Assert.Equal("-", dt.Select().TryFirstCell("Value", "-"))

        ' A grid combo column: a value with an apostrophe is found; a list source gives the fallback.
        dt.Rows(0)("Value") = "O'Neil"
        Dim pessoas As New DataGridView
        Dim col As New DataGridViewComboBoxColumn With {.DataSource = dt, .ValueMember = "Value"}
        pessoas.Columns.Add(col)
        pessoas.Rows.Add("O'Neil")
        ' The lookup finds the row whose Value is "O'Neil" and returns its Key, 1, despite the
        ' apostrophe.
        Assert.Equal(1, pessoas.Rows(0).GetSelectedItem(col, "Key", 0))
        col.DataSource = New List(Of String) From {"O'Neil"}
        ' A List(Of String) source has no Key field, so the fallback 0 comes back.
        Assert.Equal(0, pessoas.Rows(0).GetSelectedItem(col, "Key", 0))
        Dim lista As New ComboBox With {.DataSource = New List(Of String) From {"O'Neil"}, .DropDownWidth = 80}
        ' For a plain list source, the drop-down width stays at 80.
        lista.TrySetAutoDropDownWidth(300)
        Assert.Equal(80, lista.DropDownWidth)
    End Sub

    <Fact>
    Public Sub TextHelpersKeepTheirContent()
        Dim dt As New DataTable
        dt.Columns.Add("Obs", GetType(String))
        dt.Rows.Add("<b>1 & 2</b>")
        ' ToHTML puts each value in a td and escapes <, > and &.
        Assert.Contains("<td>&lt;b&gt;1 &amp; 2&lt;/b&gt;</td>", dt.ToHTML())

        ' Pieces within the limit, cut after punctuation, that join back to the text.
        Dim texto = "Chegou atrasado. Não trouxe o material! Perturbou a aula sem parar e foi advertido"
        ' Here the first piece stops right after "Chegou atrasado.", and no piece is empty or
        ' longer than 30 characters.
        Dim pedacos = texto.MidToList(30)
        Assert.Equal(texto, String.Concat(pedacos))
        Assert.Equal("Chegou atrasado.", pedacos(0))
        Assert.All(pedacos, Sub(p) Assert.InRange(p.Length, 1, 30))
    End Sub

End Class
