' Styles UserControlBase controls through BaseStyle and IStyle, forwarding Apply and ForceApply to
' the base class.
Imports Microsoft.VisualBasic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Imports InovarMais.Core.Web
Imports System.Drawing

Public Class UserControlStyler
    Inherits BaseStyle(Of UserControlBase)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As UserControlBase)

    End Sub

    Public Shadows Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Styles"

    ''' <summary>
    ''' #047792 is RGB 4,119,146.
    ''' </summary>
    Private Sub Header(c As UserControlBase)

        c.BackColor = ColorTranslator.FromHtml("#047792")

    End Sub

    ''' <summary>
    ''' Fixes the control at 328 pixels wide by 72 pixels high.
    ''' </summary>
    Private Sub PreImpressao(c As UserControlBase)
        c.Size = New Size(328, 72)
    End Sub

#End Region

End Class
