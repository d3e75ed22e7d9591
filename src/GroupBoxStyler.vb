' Styles GroupBox controls through BaseStyle, and because the default pass is empty, Apply and
' ForceApply change nothing by themselves. TemporarioTitulo supplies the look: a bold Trebuchet MS
' font, black text and a dark grey border.
Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms

Public Class GroupBoxStyler
    Inherits BaseStyle(Of GroupBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(ByVal c As GroupBox)

    End Sub

    Public Shadows Sub Apply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub TemporarioTitulo(ByVal c As GroupBox)
        c.Font = New Drawing.Font("Trebuchet MS", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = System.Drawing.Color.Black
        c.BorderColor = System.Drawing.Color.DarkGray

    End Sub
End Class
