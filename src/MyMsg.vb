Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms

Namespace Global.EnsinoBasico

    ''' <summary>
    ''' The module's messages. Pop-ups do not block, so every answer arrives through a callback.
    ''' </summary>
    Public Class MyMsg

        Public Shared Sub W(ByVal message As String, Optional ByVal subject As String = "")
            MessageBox.Show(message, subject)
        End Sub

        Public Shared Sub W(ByVal message As String, ByVal onClose As Action)
            MessageBox.Show(message, "", Sub(sender, e) onClose())
        End Sub

        Public Shared Sub W(ByVal lines As IEnumerable(Of String), ByVal separator As String)
            W(String.Join(separator, lines))
        End Sub

        ''' <summary>
        ''' Asks with MyYesOrNoMessageBox, which cannot be closed without an answer; only Sim runs
        ''' the action.
        ''' </summary>
        Public Shared Sub YN(ByVal message As String, ByVal onYes As Action)
            Dim box As New MyYesOrNoMessageBox
            box._TituloMensagem = "Confirmação"
            box._ConteudoMensagem = message
            AddHandler box.BotaoSimClicked, Sub() onYes()
            box.ShowDialog()
        End Sub

        ''' <summary>
        ''' A required date: the callback gets dd-mm-aaaa; an invalid one is refused by JInsereData.
        ''' </summary>
        Public Shared Sub [Date](ByVal onPicked As Action(Of String))
            [Date](True, "", onPicked)
        End Sub

        Public Shared Sub [Date](ByVal obrigatoria As Boolean, ByVal data As String, ByVal onPicked As Action(Of String))
            Dim f As New JInsereData
            AddHandler f.NovaData, Sub(d) onPicked(d)
            f.ShowDialog()
            f.PopulateForm(obrigatoria, data)
        End Sub

    End Class

    Public Class MyMsg(Of T1, T2)

        Public Shared Sub YN(ByVal message As String, ByVal onYes As Action(Of T1), ByVal arg As T1)
            MyMsg.YN(message, Sub() onYes(arg))
        End Sub

    End Class

    Public Module MyMsgExtensions

        <Extension()>
        Public Sub W(ByVal message As String)
            MyMsg.W(message)
        End Sub

        <Extension()>
        Public Sub YN(ByVal message As String, ByVal onYes As Action)
            MyMsg.YN(message, onYes)
        End Sub

    End Module

End Namespace
