' Shows a warning text with yes and no buttons, created only through the nested UI class, which
' wraps it in a MyPopUp titled by the subject ("ERROS" by default). Each button runs its action
' and then publishes a MsgToDismiss, which the popup handles by dismissing itself.
Imports InovarMais.Core.Web

Friend Class MyPrintYN
    Inherits UserControlBase

    Private actionYes As Action
    Private actionNo As Action

    Friend Class UI

        Private pPopUp As MyPopUp
        Private pContainer As MyPrintYN

        Public Sub New(Optional ByVal subject As String = "ERROS")
            pContainer = New MyPrintYN
            pPopUp = New MyPopUp(pContainer)
            pPopUp.SetTitle(subject)
        End Sub

        Public Sub PopulateForm(ByVal warning As String)
            ' Turns off the popup's dirty warnings before the text is written into the hosted
            ' control.
            pPopUp.SetWarningsToEnableTo(False)
            pContainer.PopulateForm(warning)
        End Sub
        Public Sub ShowDialog()
            pPopUp.ShowDialog()
        End Sub
        Public Sub AddHandlerTo(ByVal yes As Action, ByVal no As Action)
            pContainer.actionYes = yes
            pContainer.actionNo = no
            ' Closing the window counts as "no" and closes it. Without a no action the popup gets
            ' no close action, so user closes are cancelled.
            If no IsNot Nothing Then
                pPopUp.SetCloseAction(no, True)
            End If
        End Sub
    End Class

    Private Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub PopulateForm(ByVal value As String)
        txtW.Text = value
    End Sub

    Private Sub btnY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnY.Click
        If actionYes IsNot Nothing Then actionYes.Invoke()
        ' The action runs first, then the message asks the hosting popup to dismiss itself.
        Bus.Publish(New MyPopUp.MsgToDismiss(SessionId))
    End Sub

    Private Sub btnN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnN.Click
        If actionNo IsNot Nothing Then actionNo.Invoke()
        Bus.Publish(New MyPopUp.MsgToDismiss(SessionId))
    End Sub
End Class
