' Dialog that asks which e-mail address types to use: PopulateForm stores a callback and
' pre-checks the personal box, and confirming passes the chosen types to that callback, then
' closes.
Imports EnsinoBasico
Imports InovarServices.GLOBAL_

Public Class JEscolheTipoEmail

    Private _action As Action(Of ComportamentoAlunoService.TipoEmails)

    Public Sub PopulateForm(ByVal action As Action(Of ComportamentoAlunoService.TipoEmails))
        _action = action

        chkPessoal.Checked = True

    End Sub

    Private Sub btnConfirm_Click(sender As Object, e As EventArgs) Handles btnConfirm.Click
        ' At least one type must be ticked; otherwise it warns and the dialog stays open.
        If (Not chkPessoal.Checked AndAlso Not chkInstitucional.Checked) Then
            MyMsg.W("Não escolheu qualquer tipo de endereço de correio eletrónico.")
            Return
        End If

        If (_action IsNot Nothing) Then

            Dim TiposEmails As New ComportamentoAlunoService.TipoEmails
            TiposEmails.Pessoal = chkPessoal.Checked
            TiposEmails.Institucional = chkInstitucional.Checked

            _action(TiposEmails)

        End If

        Me.Close()
    End Sub
End Class
