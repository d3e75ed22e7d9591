' Lets the user choose a start and end date, held as text in two labels, and passes the pair to
' the caller through EscolheuDatas. PopulateForm must run first, because it stores the school year
' that the period buttons read. Clicking a label opens a date prompt, and its callback writes that
' label and marks the form as edited. The period buttons overwrite both labels at once. Saving
' parses the labels into nullable dates, Button1 sends two Nothing values, and either way the form
' then closes.
Imports InovarMais.Core.Extensions

Public Class JSelecionarDatas
    Inherits InovarMais.Core.Web.FormBase

    Public Event EscolheuDatas(inicio As Date?, fim As Date?)
    ''' <summary>
    ''' Tracks unsaved edits; the Load handler ties it to btnGravar and to the whole form.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty
    Private _anoLectivo As AnoLetivo

    Public Sub PopulateForm(inicio As String, fim As String, anoLectivo As AnoLetivo)
        ' Warnings stay off while the labels are filled, so the starting values do not count as
        ' user edits.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()
        _anoLectivo = anoLectivo
        Me.lblDataInicio.Text = inicio
        Me.lblDataFim.Text = fim
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub lblDataInicio_Click(sender As Object, e As EventArgs) Handles lblDataInicio.Click
        EnsinoBasico.MyMsg.Date(AddressOf DataInicioValueChanged)
    End Sub

    Private Sub lblDataFim_Click(sender As Object, e As EventArgs) Handles lblDataFim.Click
        EnsinoBasico.MyMsg.Date(AddressOf DataFimValueChanged)
    End Sub

    Private Sub DataInicioValueChanged(d As String)
        lblDataInicio.Text = d
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub DataFimValueChanged(d As String)
        lblDataFim.Text = d
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        ' CData turns each label's text into the Date? value the event carries.
        RaiseEvent EscolheuDatas(EnsinoBasico.Utils.CData(lblDataInicio.Text), EnsinoBasico.Utils.CData(lblDataFim.Text))
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the date as short text only when its date part falls between Inicio1P and Fim3P
    ''' inclusive; a date one day after Fim3P returns an empty string.
    ''' </summary>
    Private Function ValidaAoMudarData(data As Date) As String
        Dim lstDatasAnoLectivo As List(Of Date) = {_anoLectivo.Inicio1P, _anoLectivo.Fim3P}.ToList
        If data.Date >= lstDatasAnoLectivo.First.Date Then
            If data.Date <= lstDatasAnoLectivo.Last.Date Then
                Return data.ToShortDateString
            End If
        End If
        Return ""
    End Function

    Private Sub UpdateDatasPeriodo(p As Integer)
        If p = 1 Then
            lblDataInicio.Text = _anoLectivo.Inicio1P.To_ddmmyyyy_ZeroPadded
            lblDataFim.Text = _anoLectivo.Fim1P.To_ddmmyyyy_ZeroPadded
        ElseIf p = 2 Then
            lblDataInicio.Text = _anoLectivo.Inicio2P.To_ddmmyyyy_ZeroPadded
            lblDataFim.Text = _anoLectivo.Fim2P.To_ddmmyyyy_ZeroPadded
        ElseIf p = 3 Then
            lblDataInicio.Text = _anoLectivo.Inicio3P.To_ddmmyyyy_ZeroPadded
            lblDataFim.Text = _anoLectivo.Fim3P.To_ddmmyyyy_ZeroPadded
        End If
        ' This runs even when p is not 1 to 3, in which case the labels stay unchanged.
        dirtyWarning.IsInEditMode = True
    End Sub

    Private Sub btnPrimeiroPeriodo_Click(sender As Object, e As EventArgs) Handles btnPrimeiroPeriodo.Click
        UpdateDatasPeriodo(1)
    End Sub

    Private Sub btnSegundoPeriodo_Click(sender As Object, e As EventArgs) Handles btnSegundoPeriodo.Click
        UpdateDatasPeriodo(2)
    End Sub

    Private Sub btnTreceiroPeriodo_Click(sender As Object, e As EventArgs) Handles btnTreceiroPeriodo.Click
        UpdateDatasPeriodo(3)
    End Sub

    Private Sub JSelecionarDatas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btnGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent EscolheuDatas(Nothing, Nothing)
        Me.Close()
        Me.Dispose()
    End Sub
End Class
