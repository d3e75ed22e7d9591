' Edits one school's list of disciplinary measures in a grid, where each row carries its DTO in
' Tag. PopulateForm must run first, because it stores the school id that the save later passes to
' the service. New rows carry a DTO with key 0, and both delete and save read that key as "not yet
' stored". Deleting a stored row calls the service at once and raises GravouDados, and so does
' saving changed rows, which also closes the form.
Imports EnsinoBasico
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarServices
Imports InovarServices.DALDTOs
Imports InovarServices.GLOBAL_

Public Class JMedidaDisciplinarBasico
    Inherits FormBase

    ''' <summary>
    ''' Raised after a stored measure is deleted or after changed measures are sent to the service;
    ''' handlers are detached when the form closes.
    ''' </summary>
    Public Event GravouDados()

    Dim dirtyWarning As New WarningOnDirty
    Dim sReg As New AccoesDisciplinaresService
    Dim _idEscola As Integer

    Public Sub PopulateForm(ByVal idEscola As Integer)

        _idEscola = idEscola

        ' Warnings are off while rows are loaded, so filling the grid does not count as a user
        ' edit; they are switched back on at the end.
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        Me.dirtyWarning.SetOriginalWarningControlTemplate()

        For Each pena In Me.sReg.GetPenasDisciplinares(idEscola)
            Me.DGMedidaDisciplinar.Rows.Add(pena.Codigo, pena.Descricao)
            ' Delete and save read this DTO for the key, and save compares it with the cells to
            ' detect changes.
            Me.DGMedidaDisciplinar.LastRow().Tag = pena
        Next

        Me.DGMedidaDisciplinar.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.DGMedidaDisciplinar.AutoResizeRows()

        Me.dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Me.DGMedidaDisciplinar.Rows.Add("", "")
        ' An empty DTO has key 0, so save treats the row as new and delete removes it without
        ' calling the service.
        Me.DGMedidaDisciplinar.LastRow().Tag = New DTOPenaDisciplinar()
        Me.DGMedidaDisciplinar.CellSelect(0, Me.DGMedidaDisciplinar.LastRow.Index)
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If Me.DGMedidaDisciplinar.CurrentRow Is Nothing Then
            Call "Não indicou a medida que pretende eliminar.".W()
            Exit Sub
        End If

        Dim pena As DTOPenaDisciplinar = Me.DGMedidaDisciplinar.CurrentRow.Tag

        ' Only stored measures (key above 0) are checked for links to disciplinary records;
        ' unsaved rows can be removed directly.
        If pena.PK_PenaDisciplinar > 0 Then
            If Not Me.sReg.VerificaPodeApagarMedidaDisciplinar(pena.PK_PenaDisciplinar) Then
                Call "Não é possível eliminar a medida selecionada pois está associada a registos disciplinares.".W()
                Exit Sub
            End If
        End If

        ' The removal runs only as the callback of the yes/no prompt, so ApagaMedida acts on
        ' whichever row is current when the user answers.
        Call "Eliminar a medida selecionada?".YN(AddressOf ApagaMedida)
    End Sub

    Private Sub ApagaMedida()
        Me.Cursor = Cursors.WaitCursor

        Dim pena As DTOPenaDisciplinar = Me.DGMedidaDisciplinar.CurrentRow.Tag

        ' A stored measure is deleted in the service right away, without waiting for the Save
        ' button.
        If pena.PK_PenaDisciplinar > 0 Then
            Me.sReg.ApagaMedidaDisciplinar(pena.PK_PenaDisciplinar)
            RaiseEvent GravouDados()
        End If

        Me.DGMedidaDisciplinar.Rows.Remove(Me.DGMedidaDisciplinar.CurrentRow)
        Me.DGMedidaDisciplinar.Update()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtGravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGravar.Click

        'Prepara os dados a gravar
        Me.Cursor = Cursors.WaitCursor

        'Guarda todas as medidas disciplinares
        Dim todasMedidas As New List(Of DTOPenaDisciplinar)
        'Guarda as medidas disciplinares para gravar (novas ou alteradas)
        Dim medidasGravar As New List(Of DTOPenaDisciplinar)

        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In Me.DGMedidaDisciplinar.Rows
            Dim pena As DTOPenaDisciplinar = Row.Tag

            Dim codigo As String = Trim(Row.Cells(Me.dgtCodigo.Index).Value)
            Dim descricao As String = Trim(Row.Cells(Me.dgtDescricao.Index).Value)

            ' A row is saved if it is new (key 0) or its trimmed code or description differs from
            ' the stored DTO. The trimmed values go into a copy shared by both lists, so the row's
            ' DTO still shows the change if the validation below refuses the save.
            If pena.PK_PenaDisciplinar = 0 OrElse Trim(pena.Codigo) <> codigo OrElse Trim(pena.Descricao) <> descricao Then
                pena = New DTOPenaDisciplinar With {.PK_PenaDisciplinar = pena.PK_PenaDisciplinar, .Codigo = codigo, .Descricao = descricao}
                medidasGravar.Add(pena)
            End If

            todasMedidas.Add(pena)
        Next

        'Faz validações
        Dim erros As New List(Of String)
        For Each pena In medidasGravar
            If pena.Codigo = "" Then
                erros.Add("Existem registos sem código preenchido.")
            End If

            If pena.Descricao = "" Then
                erros.Add("Existem registos sem descrição preenchida.")
            End If

            ' Counting against todasMedidas includes the measure itself, so a count above 1 means
            ' another row shares the code; e.g. an edited row "A1" next to an untouched row "A1"
            ' gives 2.
            If todasMedidas.Where(Function(x) x.Codigo = pena.Codigo).Count > 1 Then
                erros.Add("Existem registos com códigos iguais.")
            End If

            If todasMedidas.Where(Function(x) x.Descricao = pena.Descricao).Count > 1 Then
                erros.Add("Existem registos com descrições iguais.")
            End If

            ' Checking stops at the first pending measure with any error, so one measure's
            ' messages, up to four, are shown together.
            If erros.Any Then Exit For
        Next

        Me.Cursor = Cursors.Default

        If erros.Any Then
            String.Join(Environment.NewLine, erros).W()
            Exit Sub
        End If

        'Grava
        If medidasGravar.Any Then
            Me.Cursor = Cursors.WaitCursor

            Me.sReg.GravaPenaDisciplinar(medidasGravar, _idEscola)

            ' Raised when something was sent to the service, as a delete does.
            RaiseEvent GravouDados()

            Me.Cursor = Cursors.Default
        End If

        Me.Close()
        Me.Dispose()

        DisposeHandlers()
    End Sub

    Private Sub DisposeHandlers()
        ' GravouDadosEvent is the backing delegate VB creates for the event; each subscribed
        ' handler is removed, so no subscriber stays attached to the closed form.
        If Not Me.GravouDadosEvent Is Nothing Then
            For Each Handler As [Delegate] In GravouDadosEvent.GetInvocationList()
                RemoveHandler GravouDados, DirectCast(Handler, GravouDadosEventHandler)
            Next
        End If
    End Sub

    Private Sub JMedidaDisciplinarBasico_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
        DisposeHandlers()
    End Sub

    Private Sub JMedidaDisciplinarBasico_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The save button is registered as the warning control, and edits in the grid are what
        ' mark the form dirty.
        Me.dirtyWarning.SetWarningControl(Me.BtGravar)
        Me.dirtyWarning.SetControlsToHandlerWhenDirty(Me.DGMedidaDisciplinar)
    End Sub
End Class
