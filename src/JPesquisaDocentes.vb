' Hosts the pesquisaDocente search control and passes the chosen DTOProfessores to the caller's
' callback; the control's own confirmation and the btConfirm button both go through
' ConfirmAdicionar.
Imports EnsinoBasico
Imports InovarServices.DALDTOs

Public Class JPesquisaDocentes
    Inherits InovarMais.Core.Web.FormBase

    Public Property OnConfirmAction As Action(Of DTOProfessores)

    Public Property CloseOnConfirm As Boolean = True

    Public Overloads Sub PopulateForm(appConfig As MyApplicationHelper,
                                      onConfirm As Action(Of DTOProfessores))

        OnConfirmAction = onConfirm

        Me.Text = "Pesquisa de docentes"

        ' The inner control gets ConfirmAdicionar rather than onConfirm, so the empty-selection
        ' warning and the optional close apply there too.
        Dim onConfirmAdicionar = New Action(Of DTOProfessores)(AddressOf ConfirmAdicionar)
        pesquisaDocente.PopulateForm(appConfig, onConfirmAdicionar)

    End Sub

    Private Sub btConfirm_Click(sender As Object, e As EventArgs) Handles btConfirm.Click
        ConfirmAdicionar(pesquisaDocente.GetSelected)
    End Sub

    Private Sub ConfirmAdicionar(docente As DTOProfessores)

        ' Until PopulateForm sets a callback, confirming does nothing and shows no warning.
        If OnConfirmAction Is Nothing Then Exit Sub

        If docente Is Nothing Then
            MyMsg.W("Não selecionou nenhum docente.")
            Exit Sub
        End If

        OnConfirmAction.Invoke(docente)

        If CloseOnConfirm Then Me.Close()

    End Sub

End Class
