<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRegistoComportamentoAluno
    Inherits InovarMais.Core.Web.FormBase

    'Form invalida Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSave = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAviso = New Gizmox.WebGUI.Forms.Label()
        Me.ComportamentoControl = New AcoesDisciplinares.RegistoComportamentoAluno()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.CustomTemplate = "BtGravar_Style"
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Blue
        Me.btnSave.Location = New System.Drawing.Point(500, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 25)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Gravar")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblAviso)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 263)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 45)
        Me.Panel1.TabIndex = 8
        '
        'lblAviso
        '
        Me.lblAviso.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gray)
        Me.lblAviso.CustomTemplate = "LblAvisoDarkRed"
        Me.lblAviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAviso.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAviso.Location = New System.Drawing.Point(10, 7)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(487, 34)
        Me.lblAviso.TabIndex = 0
        Me.lblAviso.Text = "Há navegadores (browsers) que poderão não suportar a visualização de textos com m" & _
            "ais de x caracteres."
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAviso.Visible = False
        '
        'ComportamentoControl
        '
        Me.ComportamentoControl.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ComportamentoControl.BackColor = System.Drawing.Color.Transparent
        Me.ComportamentoControl.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Blue)
        Me.ComportamentoControl.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.ComportamentoControl.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ComportamentoControl.Location = New System.Drawing.Point(0, 0)
        Me.ComportamentoControl.Name = "ComportamentoControl"
        Me.ComportamentoControl.Size = New System.Drawing.Size(532, 263)
        Me.ComportamentoControl.TabIndex = 0
        Me.ComportamentoControl.Text = "REGISTO DE COMPORTAMENTO"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ComportamentoControl)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(532, 263)
        Me.Panel2.TabIndex = 9
        '
        'JRegistoComportamentoAluno
        '
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Blue)
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(532, 308)
        Me.Text = "REGISTO DE COMPORTAMENTO"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnSave As Gizmox.WebGUI.Forms.Button
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAviso As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ComportamentoControl As AcoesDisciplinares.RegistoComportamentoAluno
End Class
