' Styles DateTimePicker controls through BaseStyle, and because the default pass is empty, Apply
' and ForceApply add nothing beyond the base class's own work. TemporarioDateTimePicker supplies
' the look: Tahoma text, a one-pixel dark grey border, a blue-grey text colour and a height of 20.
Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms

Public Class DateTimePickerStyler
    Inherits BaseStyle(Of DateTimePicker)
    Implements IStyle


    Protected Overrides Sub ApplyDefaultStyles(ByVal c As Gizmox.WebGUI.Forms.DateTimePicker)

    End Sub

    Public Shadows Sub Apply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.Apply
        MyBase.Apply(c)


    End Sub

    Public Shadows Sub ForceApply(ByVal c As Gizmox.WebGUI.Forms.Control) Implements InovarMais.Core.Web.Style.IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub TemporarioDateTimePicker(ByRef c As DateTimePicker)
        c.Font = New Drawing.Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = System.Drawing.Color.DarkGray
        c.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
        c.BorderStyle = Forms.BorderStyle.FixedSingle
        c.BorderWidth = New BorderWidth(1)
        c.Height = 20
    End Sub
End Class
