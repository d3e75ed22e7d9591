' A yes/no dialog form. Its setters fill in the upper-cased title and the message. The form
' refuses to close until a button is clicked or closing is allowed through _MostraBotaoFechar.
' Each button lifts that block, closes and disposes the form, raises its event, and then detaches
' every subscriber from both events.
Imports InovarMais.Core.Web
Imports Gizmox.WebGUI.Forms

Public Class MyYesOrNoMessageBox
    Inherits FormBase

    Public Event BotaoNaoClicked()
    Public Event BotaoSimClicked()

    Private canClose As Boolean

    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _TituloMensagem() As String
        Set(ByVal value As String)
            ' A Nothing value throws here because ToUpper is called on it.
            Me.Text = value.ToUpper
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _ConteudoMensagem() As String
        Set(ByVal value As String)
            txtMsg.Text = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _MostraBotaoFechar() As Boolean
        Set(ByVal value As Boolean)
            ' When True, the FormClosing handler stops cancelling, so the window can be closed
            ' without choosing an answer.
            canClose = value
        End Set
    End Property


    Private Sub BtNao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNao.Click
        ' This must come before Close, or the FormClosing handler would cancel it.
        canClose = True
        Me.Close()
        Me.Dispose()
        ' Subscribers are notified only after the form has been closed and disposed.
        RaiseEvent BotaoNaoClicked()

        ' Detaching every handler after the event is raised lets the disposed form release its
        ' subscribers.
        DisposeHandlers()
    End Sub

    Private Sub BtSim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSim.Click
        canClose = True
        Me.Close()
        Me.Dispose()
        RaiseEvent BotaoSimClicked()

        DisposeHandlers()
    End Sub

    ''' <summary>
    ''' Cancels every close request, including the window's own close box, while canClose is False.
    ''' </summary>
    Private Sub MyYesOrNoMessageBox_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not canClose Then
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Uses the hidden backing fields that VB creates for each event. They are Nothing when nobody
    ''' subscribed, and each delegate in their invocation list is removed one by one.
    ''' </summary>
    Private Sub DisposeHandlers()
        If BotaoNaoClickedEvent IsNot Nothing Then
            For Each d As [Delegate] In BotaoNaoClickedEvent.GetInvocationList()
                RemoveHandler BotaoNaoClicked, CType(d, BotaoNaoClickedEventHandler)
            Next
        End If
        If BotaoSimClickedEvent IsNot Nothing Then
            For Each d As [Delegate] In BotaoSimClickedEvent.GetInvocationList()
                RemoveHandler BotaoSimClicked, CType(d, BotaoSimClickedEventHandler)
            Next
        End If
    End Sub
End Class
