' Styles Gizmox WebGUI ComboBox controls through BaseStyle(Of ComboBox), passing IStyle calls on
' to the base. Default styling changes nothing.
Imports InovarMais.Core.Web.Style

Imports Gizmox.WebGUI.Forms.ComboBox
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Public Class ComboBoxStyler
    Inherits BaseStyle(Of ComboBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As ComboBox)

    End Sub
    Public Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    ''' <summary>
    ''' ByRef has no effect here because c is never reassigned. Only properties of the combo box it
    ''' refers to are changed.
    ''' </summary>
    Private Sub TemporarioComboBox(ByRef c As ComboBox)
        c.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Drawing.Color.DarkGray
        c.ForeColor = Color.Black
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = 1
    End Sub
End Class
