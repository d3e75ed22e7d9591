' Styles forms derived from FormBase through BaseStyle; since the default pass changes nothing,
' the private variants supply all of the styling. PopUp and PopUp3D share a steel-blue background
' and a three-pixel blue border and differ in the window frame. PopUpMove gives a white tool
' window, and the last two variants only set a background colour.
Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms

Public Class FormStyler
    Inherits BaseStyle(Of InovarMais.Core.Web.FormBase)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(ByVal c As InovarMais.Core.Web.FormBase)

    End Sub

    Public Shadows Sub Apply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub PopUp(ByVal c As InovarMais.Core.Web.FormBase)
        c.BackColor = System.Drawing.Color.LightSteelBlue
        c.BorderColor = New BorderColor(System.Drawing.Color.Blue)
        c.BorderStyle = Forms.BorderStyle.FixedSingle
        c.BorderWidth = New BorderWidth(3)
        c.StartPosition = FormStartPosition.CenterScreen
        ' With FormBorderStyle None the form has no title bar, so the three-pixel border set above
        ' is its only visible edge.
        c.FormBorderStyle = FormBorderStyle.None

    End Sub

    Private Sub PopUp3D(ByVal c As InovarMais.Core.Web.FormBase)
        c.BackColor = System.Drawing.Color.LightSteelBlue
        c.BorderColor = New BorderColor(System.Drawing.Color.Blue)
        c.BorderStyle = Forms.BorderStyle.FixedSingle
        c.BorderWidth = New BorderWidth(3)
        c.StartPosition = FormStartPosition.CenterScreen
        c.FormBorderStyle = FormBorderStyle.Fixed3D
        ' Fixed3D keeps a title bar, so the minimize and maximize boxes are switched off here,
        ' which PopUp leaves untouched.
        c.MinimizeBox = False
        c.MaximizeBox = False
    End Sub

    Private Sub PopUpMove(ByVal c As InovarMais.Core.Web.FormBase)
        c.BackColor = Drawing.Color.White
        c.BorderStyle = BorderStyle.None
        c.FormBorderStyle = FormBorderStyle.FixedToolWindow
        c.StartPosition = FormStartPosition.CenterScreen
    End Sub


    Private Sub PopUpMoveFundoBranco(ByVal c As InovarMais.Core.Web.FormBase)
        ' Only the white background is set, the one setting this shares with PopUpMove.
        c.BackColor = Drawing.Color.White
    End Sub

    Private Sub FundoCinza(ByVal c As InovarMais.Core.Web.FormBase)
        c.BackColor = Drawing.Color.Gainsboro
    End Sub


End Class
