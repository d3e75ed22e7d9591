' Styles Gizmox WebGUI CheckBox controls through BaseStyle(Of CheckBox), passing IStyle calls on
' to the base. By default it makes the text blue unless the checkbox opts out.
Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms.CheckBox
Imports Gizmox.WebGUI.Forms
Imports System.Drawing


Public Class CheckBoxStyler
    Inherits BaseStyle(Of CheckBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As CheckBox)
        ' A checkbox whose CustomTemplate is "NoStyler" skips default styling and keeps its own
        ' fore colour.
        If c.CustomTemplate = "NoStyler" Then
            Exit Sub
        Else
            c.ForeColor = Color.Blue
        End If
    End Sub
    Public Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub TemporarioCheckBox(ByVal c As CheckBox)
        c.Font = New Font("Trebuchet MS", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Drawing.Color.DarkGray
        c.ForeColor = Color.Gray
        ' Aligns the check mark to the middle-left, next to gray Trebuchet text.
        c.CheckAlign = Drawing.ContentAlignment.MiddleLeft
    End Sub

End Class
