' Styles Gizmox Label controls through the BaseStyle(Of Label) framework and the IStyle interface.
' Apply and ForceApply pass straight to the base class, so this class does no selection of its
' own. Each private routine overwrites a fixed group of appearance properties on the label it
' receives: font, colours, border, alignment or padding. Any property a routine does not list
' keeps its current value, so the result can depend on what was set before.
Imports Microsoft.VisualBasic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Imports System.Drawing

Public Class LabelStyler
    Inherits BaseStyle(Of Label)
    Implements IStyle

    ''' <summary>
    ''' The body is empty, so this styler adds no default properties for labels.
    ''' </summary>
    Protected Overrides Sub ApplyDefaultStyles(c As Label)

    End Sub

    ''' <summary>
    ''' Calls made through IStyle arrive here and go unchanged to BaseStyle's Apply. Shadows hides
    ''' the base member of the same name, so the interface binding needs this explicit forward.
    ''' </summary>
    Public Shadows Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Shadows Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Styles"

    Private Sub Normal(c As Label)
        c.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' This is a bordered header look: bold 8.25-point Trebuchet MS in centred blue text, on a
    ''' light grey where each RGB channel is 240 of 255.
    ''' </summary>
    Private Sub DataGridViewHeader(c As Label)

        c.TextAlign = ContentAlignment.MiddleCenter
        c.ForeColor = Color.Blue
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.BackColor = Color.FromArgb(240, 240, 240)
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    ''' <summary>
    ''' This matches DataGridViewHeader except that the text is left-aligned, so keep the shared
    ''' values of the two in step.
    ''' </summary>
    Private Sub DataGridViewHeaderLeft(c As Label)

        c.TextAlign = ContentAlignment.MiddleLeft
        c.ForeColor = Color.Blue
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.BackColor = Color.FromArgb(240, 240, 240)
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    ''' <summary>
    ''' Sets grey #878787 text (RGB 135,135,135) in regular 8.25-point type, right-aligned, with the
    ''' border off. The Left and Header variants below differ only in alignment.
    ''' </summary>
    Private Sub TemporarioLegendas(c As Label)
        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleRight
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = ColorTranslator.FromHtml("#878787")
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub TemporarioLegendasLeft(c As Label)
        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = ColorTranslator.FromHtml("#878787")
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub TemporarioLegendasHeader(c As Label)
        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleCenter
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = ColorTranslator.FromHtml("#878787")
        c.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Uses the same font, colour and border as the TemporarioLegendas group but leaves TextAlign
    ''' untouched.
    ''' </summary>
    Private Sub LegendasFonteECor(c As Label)

        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = ColorTranslator.FromHtml("#878787")
        c.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Changes only the text colour, to #595959 (RGB 89,89,89), which is darker than the #878787
    ''' used nearby.
    ''' </summary>
    Private Sub LegendaCinzentoEscuro(c As Label)
        c.ForeColor = ColorTranslator.FromHtml("#595959")
    End Sub

    ''' <summary>
    ''' The Bold and size routines replace only the Font. Legendas8 uses 8 points rather than 8.25.
    ''' </summary>
    Private Sub LegendasBold8(c As Label)

        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    Private Sub Legendas8(c As Label)

        c.Font = New Font("Trebuchet MS", 8F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    Private Sub LegendasBold9(c As Label)

        c.Font = New Font("Trebuchet MS", 9.0F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    Private Sub LegendasBold10(c As Label)

        c.Font = New Font("Trebuchet MS", 10.0F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    Private Sub LegendasCorPreto(c As Label)

        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
        c.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this routine uses Tahoma and a dark grey single border. Padding(4, 0,
    ''' 0, 0) sets 4 pixels on the left only.
    ''' </summary>
    Private Sub LegendasCorPretoComBorder(c As Label)

        c.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
        c.BorderColor = Color.DarkGray
        c.BorderStyle = BorderStyle.FixedSingle
        c.Padding = New Padding(4, 0, 0, 0)
    End Sub

    Private Sub LegendasLetrasMaiores(c As Label)
        c.Font = New Font("Trebuchet MS", 9.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' This is LegendasLetrasMaiores plus the #878787 grey text, which that routine leaves unset.
    ''' </summary>
    Private Sub LegendasLetrasMaioresCorCastanhoEscuro(c As Label)
        c.Font = New Font("Trebuchet MS", 9.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.BorderStyle = BorderStyle.None
        c.ForeColor = ColorTranslator.FromHtml("#878787")
    End Sub

    Private Sub LegendasTamanhoLetra10(c As Label)

        c.Font = New Font("Trebuchet MS", 10.0F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub AlinhaTextoEsquerda(c As Label)
        c.TextAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' The three background routines set only BackColor and clear the border. #F1F1F1 is RGB
    ''' 241,241,241 and #d5d5d5 is RGB 213,213,213.
    ''' </summary>
    Private Sub LabelComFundo(c As Label)

        c.BackColor = ColorTranslator.FromHtml("#F1F1F1")
        c.BorderStyle = BorderStyle.None

    End Sub

    Private Sub LabelFundoCinzento(c As Label)

        c.BackColor = ColorTranslator.FromHtml("#d5d5d5")
        c.BorderStyle = BorderStyle.None

    End Sub

    Private Sub LabelFundoBranco(c As Label)

        c.BackColor = Color.White
        c.BorderStyle = BorderStyle.None

    End Sub

    ''' <summary>
    ''' #28517A is RGB 40,81,122, the same blue that LabelMaskedDate writes as FromArgb(40, 81,
    ''' 122).
    ''' </summary>
    Private Sub LabelData(c As Label)

        c.ForeColor = ColorTranslator.FromHtml("#28517A")
        c.BorderColor = Color.DarkGray
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    Private Sub TemporarioDGHeader(c As Label)

        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleCenter
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
        c.BackColor = ColorTranslator.FromHtml("#F1F1F1")
        c.BorderColor = Color.White
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    Private Sub TemporarioDGHeaderLeft(c As Label)

        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
        c.BackColor = ColorTranslator.FromHtml("#F1F1F1")
        c.BorderColor = Color.White
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    ''' <summary>
    ''' This is the only border-only routine that also sets BorderWidth, here to 1. Its grey matches
    ''' LabelFundoCinzento's background.
    ''' </summary>
    Private Sub LabelBorderCinzaSuave(c As Label)
        c.BorderColor = ColorTranslator.FromHtml("#d5d5d5")
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = 1


    End Sub

    Private Sub SoBorder(c As Label)

        c.BorderColor = Color.DarkGray
        c.BorderStyle = BorderStyle.FixedSingle

    End Sub

    Private Sub SoBorderBranco(c As Label)


        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderColor = Color.White

    End Sub

    Private Sub LblAviso(c As Label)
        c.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Maroon
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub LblAvisoDarkRed(c As Label)
        ' LblAviso runs first and sets Maroon. DarkRed must be assigned after that call, or the
        ' Maroon would remain.
        LblAviso(c)
        c.ForeColor = Color.DarkRed
    End Sub

    ''' <summary>
    ''' Uses Arial instead of the usual Trebuchet MS or Tahoma. It combines a white background, a
    ''' 1-pixel dark grey border, centred text and a hand cursor.
    ''' </summary>
    Private Sub LabelMaskedDate(c As Label)

        c.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.FromArgb(40, 81, 122)
        c.BackColor = Color.White
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = 1
        c.BorderColor = Color.DarkGray
        c.Cursor = Cursors.Hand
        c.TextAlign = Global.System.Drawing.ContentAlignment.MiddleCenter

    End Sub


#End Region

End Class
