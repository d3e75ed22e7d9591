' Lets the user edit a school's disciplinary reasons in a grid. PopulateForm fills the rows from
' the service and stores each row's DTO in its Tag, and the add, delete and save buttons work on
' those rows. A delete reaches the service as soon as the user confirms it. New and edited rows
' are checked and then sent together when the user saves. GravouDados is raised after each delete
' or save that reaches the service, and DisposeHandlers detaches its subscribers. PopulateForm
' must run first because it sets the school id that the save uses.
Imports EnsinoBasico
Imports Gizmox.WebGUI.Forms

Public Class JMotivoBasico
    Inherits InovarMais.Core.Web.FormBase

    Public Event GravouDados()

    Dim dirtyWarning As New WarningOnDirty
    Dim sReg As New InovarServices.GLOBAL_.AccoesDisciplinaresService
    ''' <summary>
    ''' Set only by PopulateForm and passed to GravaMotivoDisciplinar when saving.
    ''' </summary>
    Dim _idEscola As Integer

    Public Sub PopulateForm(ByVal idEscola As Integer)
        _idEscola = idEscola

        ' Warnings are switched off while the grid is filled and switched back on at the end, so
        ' loading rows does not count as an edit.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        'Carrega Motivos
        For Each Motivo As InovarServices.DALDTOs.DTOMotivoDisciplinar In sReg.GetMotivosDisciplinares(idEscola)
            DGMotivo.Rows.Add(Motivo.Codigo, Motivo.Descricao)
            ' Delete and save read the primary key and the stored values from this Tag, so every
            ' row must have a DTO here.
            DGMotivo.LastRow.Tag = Motivo
        Next

        DGMotivo.RowsDefaultCellStyle.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.True
        DGMotivo.AutoResizeRows()

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        DGMotivo.Rows.Add("", "")
        ' A fresh DTO's key is treated as 0, so delete and save handle this row as unsaved.
        DGMotivo.LastRow.Tag = New InovarServices.DALDTOs.DTOMotivoDisciplinar
        DGMotivo.CellSelect(0, DGMotivo.LastRow.Index)
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        If DGMotivo.CurrentRow Is Nothing Then
            MyMsg.W("Não indicou o motivo que pretende eliminar.")
            Exit Sub
        End If

        Dim Motivo As InovarServices.DALDTOs.DTOMotivoDisciplinar = DGMotivo.CurrentRow.Tag

        ' Rows with key 0 were never stored, so the usage check is skipped and they can always be
        ' removed.
        If Motivo.PK_MotivoDisciplinar > 0 AndAlso sReg.VerificaPodeApagarMotivoDisciplinar(Motivo.PK_MotivoDisciplinar) = False Then
            MyMsg.W("Não é possível eliminar o motivo selecionado pois está associado a registos disciplinares.")
            Exit Sub
        End If

        ' ApagaMotivo runs only if the user confirms, and it reads CurrentRow again at that
        ' moment.
        MyMsg.YN("Eliminar o motivo selecionado?", AddressOf ApagaMotivo)
    End Sub

    Private Sub ApagaMotivo()
        Me.Cursor = Cursors.WaitCursor
        Dim Motivo As InovarServices.DALDTOs.DTOMotivoDisciplinar = DGMotivo.CurrentRow.Tag
        ' An unsaved row is only removed from the grid, with no service call and no event.
        If Motivo.PK_MotivoDisciplinar > 0 Then
            sReg.ApagaMotivoDisciplinar(Motivo.PK_MotivoDisciplinar)
            RaiseEvent GravouDados()
        End If
        DGMotivo.Rows.Remove(DGMotivo.CurrentRow)
        DGMotivo.Update()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtGravar.Click
        Me.Cursor = Cursors.WaitCursor
        Dim lMotivosBD As New List(Of InovarServices.DALDTOs.DTOMotivoDisciplinar)
        Dim lMotivosAlterados As New List(Of InovarServices.DALDTOs.DTOMotivoDisciplinar)

        'Atualiza os objetos de motivos
        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In DGMotivo.Rows
            Dim Motivo As InovarServices.DALDTOs.DTOMotivoDisciplinar = Row.Tag
            ' VB's Trim turns an empty cell (Nothing) into "", which the empty-field checks below
            ' then reject.
            Dim Codigo As String = Trim(Row.Cells(dgtCodigoMotivo.Index).Value)
            Dim Desc As String = Trim(Row.Cells(dgtDescricaoMotivo.Index).Value)

            ' PK_MotivoDisciplinar 0 marks a row not yet saved, so it always counts as changed.
            ' Other rows count only when the trimmed code or description differs.
            ' The new values go into a copy, so the row's DTO still shows the change if the
            ' validation below refuses the save.
            If Motivo.PK_MotivoDisciplinar = 0 OrElse Trim(Motivo.Codigo) <> Codigo OrElse Trim(Motivo.Descricao) <> Desc Then
                Motivo = New InovarServices.DALDTOs.DTOMotivoDisciplinar With {.PK_MotivoDisciplinar = Motivo.PK_MotivoDisciplinar, .Codigo = Codigo, .Descricao = Desc}
                lMotivosAlterados.Add(Motivo)
            End If

            ' lMotivosBD holds every row, with changed ones as copies, so the duplicate checks
            ' compare against the whole grid.
            lMotivosBD.Add(Motivo)
        Next

        'Validações
        Dim lErro As New List(Of String)
        For Each Motivo As InovarServices.DALDTOs.DTOMotivoDisciplinar In lMotivosAlterados
            If Motivo.Codigo = "" Then
                lErro.Add("Existem registos sem código preenchido.")
            End If
            If Motivo.Descricao = "" Then
                lErro.Add("Existem registos sem descrição preenchida.")
            End If
            ' The changed row matches itself once, so a count above 1 means another row has the
            ' same value; for example, two rows coded "A" give a count of 2. Rows that did not
            ' change are never checked against each other.
            If lMotivosBD.Where(Function(x) x.Codigo = Motivo.Codigo).Count > 1 Then
                lErro.Add("Existem registos com códigos iguais.")
            End If
            If lMotivosBD.Where(Function(x) x.Descricao = Motivo.Descricao).Count > 1 Then
                lErro.Add("Existem registos com descrições iguais.")
            End If

            'não continua a verificação
            If lErro.Any Then Exit For
        Next

        Me.Cursor = Cursors.Default

        ' Any error stops the save and leaves the form open with the user's edits still in the
        ' grid.
        If lErro.Count > 0 Then
            MyMsg.W(String.Join(Environment.NewLine, lErro))
            Exit Sub
        End If

        'Alterações à BD
        If lMotivosAlterados.Any Then
            Me.Cursor = Cursors.WaitCursor
            ' The whole list is sent, not just the changed rows. Nothing is sent when nothing
            ' changed; a delete has already raised the event.
            sReg.GravaMotivoDisciplinar(lMotivosBD, _idEscola)
            RaiseEvent GravouDados()
            Me.Cursor = Cursors.Default
        End If

        ' The form closes after a successful save even when nothing changed.
        Me.Close()
        Me.Dispose()
        DisposeHandlers()
    End Sub

    Private Sub DisposeHandlers()
        If GravouDadosEvent IsNot Nothing Then
            ' GravouDadosEvent is the delegate field VB generates for the event, and removing each
            ' entry in its invocation list detaches every subscriber.
            For Each d As [Delegate] In GravouDadosEvent.GetInvocationList()
                RemoveHandler GravouDados, DirectCast(d, GravouDadosEventHandler)
            Next
        End If
    End Sub

    Private Sub JMotivoBasico_FormClosing(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form any other way also disposes it and detaches the event's subscribers.
        Me.Dispose()
        DisposeHandlers()
    End Sub

    Private Sub JMotivoBasico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'WarningOnDirty (para confirmar Save caso seja fechado)
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(New Gizmox.WebGUI.Forms.Control() {DGMotivo})
    End Sub

End Class
