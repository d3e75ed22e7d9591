' Styles Gizmox WebGUI Button controls on top of the shared BaseStyle(Of Button) class, passing
' IStyle's Apply and ForceApply calls on to the base. The default style leaves buttons unchanged.
' Most private routines clear the caption and show an icon from this assembly, loaded through
' MyResources.GetIcon and centred. Several also fix the button's size, flat style and border.
Imports InovarMais.Core.Web.Style
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports System.Drawing


Public Class ButtonStyler
    Inherits BaseStyle(Of Button)
    Implements IStyle

    ''' <summary>
    ''' Sets nothing, so the default styling step leaves every button property as it was.
    ''' </summary>
    Protected Overrides Sub ApplyDefaultStyles(c As Button)
    End Sub
    ''' <summary>
    ''' Links the non-generic IStyle.Apply to the base class, which takes the control as a plain
    ''' Control.
    ''' </summary>
    Public Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    ''' <summary>
    ''' Marked Overloads so it sits beside the base ForceApply while still satisfying
    ''' IStyle.ForceApply.
    ''' </summary>
    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    Private Sub Apagar(ByVal c As Button)
        c.Text = "X"
    End Sub

    Private Sub BtGravar_Style(ByVal c As Button)
        ' The caption is cleared so that only the icon shows.
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarPequenoInativo)
        c.BackgroundImageLayout = ImageLayout.Center
        c.BackColor = Color.White
        c.FlatStyle = FlatStyle.Standard
    End Sub
    Private Sub BtGravarGrandeInativo(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarGrandeInativo)
        c.BackgroundImageLayout = ImageLayout.Center
        c.FlatStyle = FlatStyle.Flat
        c.BorderStyle = BorderStyle.None
        ' This is the same 72x29 size that AlertGravarGrande sets, so switching between the
        ' inactive and animated save icons keeps the button's footprint.
        c.Size = New Size(72, 29)
    End Sub

    Private Sub BtAdicionar_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Add)
        c.BackgroundImageLayout = ImageLayout.Center
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Color.Transparent
        c.BorderStyle = BorderStyle.None
    End Sub

    Private Sub BtSoTexto(ByVal c As Button)
        c.BackColor = Color.White
        ' The final argument is the GDI character set taken by the Font constructor.
        c.Font = New Font("Arial", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Black
    End Sub

    Private Sub BtExcel_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.ExcelIcon)
        c.BackgroundImageLayout = ImageLayout.Center
    End Sub

    Private Sub BtReportExcel_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.ExcelIcon)
        c.BackgroundImageLayout = ImageLayout.Center
        c.BackColor = Color.Transparent
        c.FlatStyle = FlatStyle.Flat

        ' A transparent hover colour and a zero border width mean hovering shows no highlight or
        ' frame around the 20x20 icon.
        c.FlatAppearance.MouseOverBackColor = Color.Transparent
        c.FlatAppearance.BorderSize = 0

        c.Size = New Size(20, 20)
    End Sub

    Private Sub Standard(ByVal c As Button)
        c.BackColor = Color.White
        c.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.Blue
        c.Size = New Size(23, 25)
        c.FlatStyle = FlatStyle.Standard
        c.CustomStyle = ""
    End Sub

    ''' <summary>
    ''' Only the image is swapped, so the caption, layout and colours stay as an earlier style such
    ''' as BtGravar_Style left them.
    ''' </summary>
    Private Sub AlertGravar(ByVal c As Button)
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarPequenoAnimado)
    End Sub
    ''' <summary>
    ''' Layout and FlatStyle are not set here, so they carry over from whatever style the button had
    ''' before, for example BtGravarGrandeInativo.
    ''' </summary>
    Private Sub AlertGravarGrande(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarGrandeAnimado)
        c.BorderStyle = BorderStyle.None
        c.Size = New Size(72, 29)
    End Sub

    Private Sub BtPesquisar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Pesquisar)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New Size(25, 25)
    End Sub

    ''' <summary>
    ''' Sim_Style and Nao_Style share the 31x20 size, so a yes button and a no button placed side by
    ''' side line up.
    ''' </summary>
    Private Sub Sim_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraSim)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New Size(31, 20)
    End Sub
    Private Sub Nao_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraNao)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New Size(31, 20)
    End Sub

End Class
