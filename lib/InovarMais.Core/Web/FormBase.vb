Namespace Web

    ''' <summary>
    ''' Base of every pop-up form of the modules. Styles the form and its controls when it loads.
    ''' </summary>
    Public Class FormBase
        Inherits Form

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Address of the client behind the request that reached this control.
        ''' </summary>
        Public Function GetCallerIP(ByVal ctrl As Control) As String
            Return Global.InovarMais.Core.Web.Extensions.UI.General.GetCallerIP(ctrl)
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Global.InovarMais.Core.Web.Style.StyleWalker.StyleTree(Me)
            MyBase.OnLoad(e)
        End Sub

    End Class

End Namespace
