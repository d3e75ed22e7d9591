' Styles Gizmox MaskedTextBox controls through BaseStyle and IStyle. Apply and ForceApply forward
' to the base class and no defaults are added. The single routine sets 8.25-point Tahoma in
' #28517A (RGB 40,81,122) inside a 1-pixel dark grey single border.
Imports Microsoft.VisualBasic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Imports System.Drawing

Public Class MaskedTextBoxStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.MaskedTextBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As MaskedTextBox)

    End Sub

    Public Shadows Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Styles"

    Private Sub TemporarioMaskedTextBox(ByRef c As Gizmox.WebGUI.Forms.MaskedTextBox)

        c.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Color.DarkGray
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = 1
        c.ForeColor = ColorTranslator.FromHtml("#28517A")

    End Sub

#End Region


End Class
