' A selection form that lists behaviour records for one enrolment and hands the ones the user
' picks to a callback supplied by the caller. PopulateForm must be called first: it stores the app
' context, the enrolment key, the callback and the ids to skip, then loads the grid. Each grid row
' keeps its record in its Tag. Both ways of confirming read the records back from there:
' double-clicking a row, or ticking rows and pressing the save button. After the callback runs,
' the form closes unless CloseOnConfirm is False.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports EnsinoBasico
Imports EnsinoBasico.UiExtensions
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared
Imports InovarServices
Imports InovarServices.DALDTOs
Imports InovarServices.GLOBAL_


Public Class JEscolheComportamentos
    Inherits FormBase

    Dim _service As New ComportamentoAlunoService
    Dim _pkmatricula As Integer
    Dim _appItem As AppItem

    Public Property OnConfirmAction As Action(Of List(Of DTOComportamentoAluno))
    Public Property CloseOnConfirm As Boolean = True

    ''' <summary>
    ''' Ids sent to the service so those records are left out of the list. PopulateForm replaces
    ''' this list with a copy only when it receives a non-null sequence; otherwise the current
    ''' contents are kept.
    ''' </summary>
    Public Property IdsToIgnore As New List(Of Integer)


    Public Sub PopulateForm(app As AppItem, pkMatricula As Integer, onConfirm As Action(Of List(Of DTOComportamentoAluno)), Optional ignoredIds As IEnumerable(Of Integer) = Nothing)
        _appItem = app
        _pkmatricula = pkMatricula
        OnConfirmAction = onConfirm

        If ignoredIds IsNot Nothing Then
            IdsToIgnore = New List(Of Integer)(ignoredIds)
        End If

        ' LoadData reads the fields assigned above, so it has to run after them.
        LoadData()
    End Sub

    Private Sub LoadData()
        Dim comportamentos = _service.GetComportamentosAlunoConhecimentoDirecao(_appItem, _pkmatricula, IdsToIgnore)

        If Not comportamentos.Any() Then
            ' Close is passed as the warning's callback, so the form closes once the message is
            ' dismissed and the grid is never filled.
            MyMsg.W("Não existem registos de comportamento para associar.", AddressOf Close)
            Return
        End If

        FillDG(comportamentos)
    End Sub


    Private Sub FillDG(registos As List(Of DTOComportamentoAluno))
        ' Clearing first stops rows from piling up if the grid is loaded more than once.
        dg.Clear()
        For Each obj In registos
            Dim DadosDocente As String = "{0} ({1})".FormatWith(obj.ProfessorNomeReduzido, obj.Nome_Disciplina)

            Dim rowIndex = dg.Rows.Add()
            dg(colData.Index, rowIndex).Value = obj.Data.To_ddmmyyyy_ZeroPadded
            dg(colHora.Index, rowIndex).Value = obj.HoraInicio & "-" & obj.HoraTermo
            dg(colGrau.Index, rowIndex).Value = obj.Grau
            dg(colDocente.Index, rowIndex).Value = DadosDocente

            Dim gridRow = dg.Rows(rowIndex)
            ' Both confirm paths read the record back from this Tag.
            gridRow.Tag = obj


            If gridRow.Cells(colGrau.Index).Value IsNot DBNull.Value Then
                ' Grades 1 to 6 colour the grade text in progressively darker blues; for example,
                ' a Grau of 3 gives SteelBlue. Any other grade leaves the text colour unchanged
                ' and sets the row background to transparent.
                Select Case obj.Grau
                    Case 1
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.LightSteelBlue
                    Case 2
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.CornflowerBlue
                    Case 3
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.SteelBlue
                    Case 4
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.RoyalBlue
                    Case 5
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.MediumBlue
                    Case 6
                        gridRow.Cells(colGrau.Index).Style.ForeColor = Color.MidnightBlue
                    Case Else
                        gridRow.DefaultCellStyle.BackColor = Color.Transparent
                End Select
            End If

        Next
        ' Wrapping and resizing the rows lets long teacher and subject text show in full.
        dg.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        dg.AutoResizeRows()
    End Sub


    Private Function GetSelectedByCheckBox() As List(Of DTOComportamentoAluno)
        ' Pairs each row with each of its cells and keeps the rows whose select-column cell is
        ' True. The result is one record per ticked row, in grid order.
        Dim result = From row As DataGridViewRow In dg.Rows
                     From cel As DataGridViewCell In row.Cells
                     Where cel.ColumnIndex = colSelect.Index AndAlso cel.Value = True
                     Select CType(row.Tag, DTOComportamentoAluno)

        Return New List(Of DTOComportamentoAluno)(result)
    End Function
    Private Sub Confirm(rowIndex As Integer)
        ' A negative row index, which comes from double-clicking a header, is ignored.
        If OnConfirmAction IsNot Nothing AndAlso rowIndex >= 0 Then
            Dim dto = CType(dg.Rows(rowIndex).Tag, DTOComportamentoAluno)

            If dto IsNot Nothing Then
                InvokeSelectedChanged(New DTOComportamentoAluno() {dto}.ToList)
            End If
        End If
    End Sub

    Private Sub Confirm()
        If OnConfirmAction IsNot Nothing Then
            InvokeSelectedChanged(GetSelectedByCheckBox)
        End If
    End Sub


    Private Sub InvokeSelectedChanged(selected As List(Of DTOComportamentoAluno))

        ' An empty selection does nothing: the callback is not run and the form stays open.
        If selected.Any Then
            OnConfirmAction.Invoke(selected)
            If CloseOnConfirm Then Me.Close()
        End If

    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Confirm()
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        Confirm(e.RowIndex)
    End Sub
End Class
