' Styles Gizmox TextBox controls through BaseStyle and IStyle. Apply and ForceApply forward to the
' base class and no defaults are added. The routines give either a light steel blue border or the
' Tahoma, #28517A, dark-grey-bordered look also used for masked text boxes.
Imports Microsoft.VisualBasic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Imports System.Drawing

Public Class TextBoxStyler
    Inherits BaseStyle(Of TextBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As TextBox)

    End Sub

    Public Shadows Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Styles"

    Private Sub BorderPopUp(ByRef c As TextBox)

        c.BorderColor = Color.LightSteelBlue
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    Private Sub TemporarioTextBox(ByRef c As TextBox)

        c.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Color.DarkGray
        c.ForeColor = ColorTranslator.FromHtml("#28517A")
        c.BorderStyle = BorderStyle.FixedSingle
        c.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Left

    End Sub

    ''' <summary>
    ''' This matches TemporarioTextBox but centres the text. TextBox alignment takes
    ''' HorizontalAlignment, not the ContentAlignment used for labels.
    ''' </summary>
    Private Sub TemporarioTextBox_Center(ByRef c As TextBox)

        c.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Color.DarkGray
        c.ForeColor = ColorTranslator.FromHtml("#28517A")
        c.BorderStyle = BorderStyle.FixedSingle
        c.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center

    End Sub

#End Region

End Class
