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
        ''' True while the form is built by a designer, so constructors can skip run-time work.
        ''' </summary>
        Public Shadows ReadOnly Property IsInDesignMode As Boolean
            Get
                Return System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime
            End Get
        End Property

        ''' <summary>
        ''' Id of the current web session.
        ''' </summary>
        Public Shadows ReadOnly Property SessionId As String
            Get
                Return Application.SessionId
            End Get
        End Property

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
