' Styles Gizmox RadioButton controls through BaseStyle and IStyle, with Apply and ForceApply
' forwarding to the base class.
Imports Microsoft.VisualBasic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Imports System.Drawing

Public Class RadioButtonStyler
    Inherits BaseStyle(Of RadioButton)
    Implements IStyle

    ''' <summary>
    ''' Unlike the other stylers, this default override is not empty: it sets the same blue that
    ''' Normal sets.
    ''' </summary>
    Protected Overrides Sub ApplyDefaultStyles(c As RadioButton)
        c.ForeColor = Color.Blue
    End Sub

    Public Shadows Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub Normal(c As RadioButton)
        c.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Sets grey regular 8.25-point text with the check mark aligned middle-left.
    ''' </summary>
    Private Sub TemporarioRadioButtonStyler(ByRef c As RadioButton)

        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.DarkGray
        c.CheckAlign = Global.System.Drawing.ContentAlignment.MiddleLeft

    End Sub

End Class
