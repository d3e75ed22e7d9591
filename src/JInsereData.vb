' A date-entry dialog: PopulateForm sets whether a date is required and seeds a calendar and a
' dd-mm-yyyy text box, which follows the calendar as it changes. Confirming checks the text with
' EData and raises NovaData with it. When the date is optional, an invalid date or the delete
' button raises an empty string instead. Either way the form then closes, disposes itself and
' detaches every NovaData subscriber.
#Region " Imports"

Imports InovarMais.Core.Extensions
Imports System.Globalization

#End Region

Public Class JInsereData
    Inherits InovarMais.Core.Web.FormBase

#Region " Events "

    Public Event NovaData(ByVal data As String)

#End Region

#Region "Variáveis"

    Dim sUtil As New InovarServices.GLOBAL_.UtilService
    Private _obrigatoria As Boolean

#End Region

#Region "Métodos"

    Public Sub PopulateForm(ByVal obrigatoria As Boolean, Optional ByVal data As String = "")

        _obrigatoria = obrigatoria

        ' Delete is offered only when the date is optional, since it reports an empty date.
        btnDel.Visible = Not obrigatoria

        ' When EData rejects the given data, the calendar starts at the current date and time.
        If sUtil.EData(data) Then
            calendar.Value = CDate(data)
        Else
            calendar.Value = Now
        End If

        txtData.Text = InovarMais.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(calendar.Value)
        txtData.Focus()

    End Sub

#End Region

#Region "Subs"

    Private Sub calendar_ValueChanged(sender As Object, e As EventArgs) Handles calendar.ValueChanged

        txtData.Text = InovarMais.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(calendar.Value)

    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click

        ' Unhooked first so that Close does not also run JInsereData_FormClosing.
        RemoveHandler Me.FormClosing, AddressOf JInsereData_FormClosing

        RaiseEvent NovaData("")
        Me.Close()
        Me.Dispose()

        DisposeHandlers()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim b As Boolean = sUtil.EData(txtData.Text)

        ' A required invalid date warns and keeps the dialog open. An optional invalid date is
        ' blanked so that subscribers receive an empty string.
        If _obrigatoria AndAlso Not b Then
            Call EnsinoBasico.MyMsg.W("Data inválida!" &
                         vbCrLf & "Formato da data: dd-mm-aaaa.")
            Exit Sub
        ElseIf Not b Then
            txtData.Text = ""
        End If

        RemoveHandler Me.FormClosing, AddressOf JInsereData_FormClosing

        Me.Close()
        Me.Dispose()

        RaiseEvent NovaData(txtData.Text)

        DisposeHandlers()

    End Sub

    Private Sub DisposeHandlers()

        ' Removes each NovaData subscriber so the closed form keeps no references to handlers.
        If NovaDataEvent IsNot Nothing Then

            For Each del As [Delegate] In NovaDataEvent.GetInvocationList
                RemoveHandler Me.NovaData, CType(del, NovaDataEventHandler)
            Next

        End If

    End Sub

    Private Sub txtData_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtData.EnterKeyDown

        ' Pressing Enter confirms, the same as clicking OK.
        btnOK.PerformClick()

    End Sub

    ''' <summary>
    ''' Closing by any route other than OK or delete raises no NovaData.
    ''' </summary>
    Private Sub JInsereData_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

        DisposeHandlers()

    End Sub

#End Region

End Class
