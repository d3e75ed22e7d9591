<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistoComportamentoAluno
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbTempoLectivo = New Gizmox.WebGUI.Forms.ComboBox
        Me.CmbGrauComportamento = New Gizmox.WebGUI.Forms.ComboBox
        Me.TxtComportamento = New Gizmox.WebGUI.Forms.TextBox
        Me.pictGrau = New Gizmox.WebGUI.Forms.PictureBox
        Me.txtDataComp = New Gizmox.WebGUI.Forms.Label
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel
        Me.lblDescricao = New Gizmox.WebGUI.Forms.Label
        Me.cbxDarConheciomentoDirecao = New Gizmox.WebGUI.Forms.CheckBox
        Me.pnlHora = New Gizmox.WebGUI.Forms.Panel
        Me.txtInicio = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.cbxDocentePublicaComportamento = New Gizmox.WebGUI.Forms.CheckBox
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel
        Dim Label4 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label
        Dim Label5 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label
        Dim Label3 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label
        CType(Me.pictGrau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlHora.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Label4.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.Gray)
        Label4.CustomTemplate = "TemporarioLegendas"
        Label4.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = Drawing.Color.Blue
        Label4.Location = New Drawing.Point(18, 2)
        Label4.Name = "Label1"
        Label4.Size = New Drawing.Size(77, 23)
        Label4.TabIndex = 0
        Label4.Text = "Data/ Hora:"
        Label4.TextAlign = Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Label5.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.Gray)
        Label5.CustomTemplate = "TemporarioLegendas"
        Label5.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.ForeColor = Drawing.Color.Blue
        Label5.Location = New Drawing.Point(18, 31)
        Label5.Name = "Label2"
        Label5.Size = New Drawing.Size(77, 23)
        Label5.TabIndex = 0
        Label5.Text = "Grau:"
        Label5.TextAlign = Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.Gray)
        Label3.CustomTemplate = "TemporarioLegendas"
        Label3.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = Drawing.Color.Blue
        Label3.Location = New Drawing.Point(-2, 5)
        Label3.Name = "Label3"
        Label3.Size = New Drawing.Size(103, 13)
        Label3.TabIndex = 0
        Label3.Text = "Comportamento:"
        Label3.TextAlign = Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTempoLectivo
        '
        Me.cmbTempoLectivo.BackColor = Drawing.Color.White
        Me.cmbTempoLectivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.White)
        Me.cmbTempoLectivo.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.cmbTempoLectivo.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.cmbTempoLectivo.CustomTemplate = "TemporarioComboBox"
        Me.cmbTempoLectivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTempoLectivo.ForeColor = Drawing.Color.DimGray
        Me.cmbTempoLectivo.Location = New Drawing.Point(170, 2)
        Me.cmbTempoLectivo.Name = "cmbTempoLectivo"
        Me.cmbTempoLectivo.Size = New Drawing.Size(128, 21)
        Me.cmbTempoLectivo.TabIndex = 4
        '
        'CmbGrauComportamento
        '
        Me.CmbGrauComportamento.BackColor = Drawing.Color.White
        Me.CmbGrauComportamento.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.White)
        Me.CmbGrauComportamento.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.CmbGrauComportamento.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.CmbGrauComportamento.CustomTemplate = "TemporarioComboBox"
        Me.CmbGrauComportamento.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbGrauComportamento.ForeColor = Drawing.Color.DimGray
        Me.CmbGrauComportamento.Location = New Drawing.Point(98, 33)
        Me.CmbGrauComportamento.Name = "CmbGrauComportamento"
        Me.CmbGrauComportamento.Size = New Drawing.Size(38, 21)
        Me.CmbGrauComportamento.TabIndex = 4
        '
        'TxtComportamento
        '
        Me.TxtComportamento.AllowDrag = False
        Me.TxtComportamento.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.White)
        Me.TxtComportamento.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Shadow
        Me.TxtComportamento.CustomTemplate = "TemporarioTextBox"
        Me.TxtComportamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TxtComportamento.ForeColor = Drawing.Color.DimGray
        Me.TxtComportamento.Location = New Drawing.Point(0, 0)
        Me.TxtComportamento.Multiline = True
        Me.TxtComportamento.Name = "TxtComportamento"
        Me.TxtComportamento.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.TxtComportamento.Size = New Drawing.Size(503, 119)
        Me.TxtComportamento.TabIndex = 5
        '
        'pictGrau
        '
        Me.pictGrau.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.White)
        Me.pictGrau.Location = New Drawing.Point(0, 0)
        Me.pictGrau.Name = "pictGrau"
        Me.pictGrau.Size = New Drawing.Size(40, 21)
        Me.pictGrau.TabIndex = 0
        Me.pictGrau.TabStop = False
        '
        'txtDataComp
        '
        Me.txtDataComp.BackColor = Drawing.Color.White
        Me.txtDataComp.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.DarkGray)
        Me.txtDataComp.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Shadow
        Me.txtDataComp.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.txtDataComp.CustomTemplate = "LabelMaskedDate"
        Me.txtDataComp.ForeColor = Drawing.Color.DimGray
        Me.txtDataComp.Location = New Drawing.Point(98, 2)
        Me.txtDataComp.Name = "txtDataComp"
        Me.txtDataComp.Size = New Drawing.Size(66, 21)
        Me.txtDataComp.TabIndex = 2
        Me.txtDataComp.Text = "__-__-____"
        Me.txtDataComp.TextAlign = Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.pictGrau)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblDescricao)
        Me.FlowLayoutPanel1.CustomTemplate = "FlowLayoutPanelFundoColorido"
        Me.FlowLayoutPanel1.Location = New Drawing.Point(169, 31)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New Drawing.Size(331, 51)
        Me.FlowLayoutPanel1.TabIndex = 9
        '
        'lblDescricao
        '
        Me.lblDescricao.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.ForeColor = Drawing.Color.Blue
        Me.lblDescricao.Location = New Drawing.Point(0, 21)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New Drawing.Size(320, 45)
        Me.lblDescricao.TabIndex = 10
        '
        'cbxDarConheciomentoDirecao
        '
        Me.cbxDarConheciomentoDirecao.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left
        Me.cbxDarConheciomentoDirecao.CustomTemplate = "TemporarioCheckBox"
        Me.cbxDarConheciomentoDirecao.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxDarConheciomentoDirecao.ForeColor = Drawing.Color.Blue
        Me.cbxDarConheciomentoDirecao.Location = New Drawing.Point(4, 5)
        Me.cbxDarConheciomentoDirecao.Name = "cbxDarConheciomentoDirecao"
        Me.cbxDarConheciomentoDirecao.Size = New Drawing.Size(195, 22)
        Me.cbxDarConheciomentoDirecao.TabIndex = 10
        Me.cbxDarConheciomentoDirecao.Text = "Com conhecimento à direção?"
        '
        'pnlHora
        '
        Me.pnlHora.Controls.Add(Me.txtInicio)
        Me.pnlHora.Location = New Drawing.Point(301, 1)
        Me.pnlHora.Name = "pnlHora"
        Me.pnlHora.Size = New Drawing.Size(57, 24)
        Me.pnlHora.TabIndex = 11
        Me.pnlHora.Visible = False
        '
        'txtInicio
        '
        Me.txtInicio.AllowDrag = False
        Me.txtInicio.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.DarkGray)
        Me.txtInicio.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Shadow
        Me.txtInicio.CustomStyle = "Masked"
        Me.txtInicio.CustomTemplate = "TemporarioMaskedTextBox"
        Me.txtInicio.ForeColor = Drawing.Color.DimGray
        Me.txtInicio.Location = New Drawing.Point(7, 2)
        Me.txtInicio.Mask = "##:##"
        Me.txtInicio.Name = "txtInicio"
        Me.txtInicio.Size = New Drawing.Size(38, 20)
        Me.txtInicio.TabIndex = 0
        '
        'cbxDocentePublicaComportamento
        '
        Me.cbxDocentePublicaComportamento.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.cbxDocentePublicaComportamento.CustomTemplate = "TemporarioCheckBox"
        Me.cbxDocentePublicaComportamento.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxDocentePublicaComportamento.ForeColor = Drawing.Color.Blue
        Me.cbxDocentePublicaComportamento.Location = New Drawing.Point(35, 5)
        Me.cbxDocentePublicaComportamento.Name = "cbxDocentePublicaComportamento"
        Me.cbxDocentePublicaComportamento.Size = New Drawing.Size(167, 22)
        Me.cbxDocentePublicaComportamento.TabIndex = 10
        Me.cbxDocentePublicaComportamento.Text = "Dar conhecimento ao EE?"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New Drawing.Point(10, 111)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Drawing.Size(503, 33)
        Me.Panel1.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbxDocentePublicaComportamento)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel3.Location = New Drawing.Point(300, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New Drawing.Size(203, 33)
        Me.Panel3.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbxDarConheciomentoDirecao)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Panel2.Location = New Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New Drawing.Size(231, 33)
        Me.Panel2.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel4.Controls.Add(Me.txtDataComp)
        Me.Panel4.Controls.Add(Me.pnlHora)
        Me.Panel4.Controls.Add(Label5)
        Me.Panel4.Controls.Add(Label4)
        Me.Panel4.Controls.Add(Me.cmbTempoLectivo)
        Me.Panel4.Controls.Add(Me.CmbGrauComportamento)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel4.Location = New Drawing.Point(10, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New Drawing.Size(503, 101)
        Me.Panel4.TabIndex = 13
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Label3)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel5.Location = New Drawing.Point(10, 144)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New Drawing.Size(503, 23)
        Me.Panel5.TabIndex = 14
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TxtComportamento)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel6.Location = New Drawing.Point(10, 167)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New Drawing.Size(503, 119)
        Me.Panel6.TabIndex = 15
        '
        'RegistoComportamentoAluno
        '
        Me.BackColor = Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Drawing.Color.Blue)
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.DockPadding.All = 10
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(10)
        Me.Size = New Drawing.Size(523, 296)
        Me.Text = "REGISTO DE COMPORTAMENTO"
        CType(Me.pictGrau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlHora.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CmbGrauComportamento As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents TxtComportamento As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents pictGrau As Gizmox.WebGUI.Forms.PictureBox
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents txtDataComp As Gizmox.WebGUI.Forms.Label
    Private WithEvents cmbTempoLectivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents lblDescricao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxDarConheciomentoDirecao As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents pnlHora As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtInicio As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents cbxDocentePublicaComportamento As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
End Class
