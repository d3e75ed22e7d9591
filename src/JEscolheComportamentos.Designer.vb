<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JEscolheComportamentos
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.pnlTop = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlMain = New Gizmox.WebGUI.Forms.Panel()
        Me.dg = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colData = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colHora = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colGrau = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDocente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colSelect = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.pnlBottom = New Gizmox.WebGUI.Forms.Panel()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(607, 39)
        Me.pnlTop.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(607, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selecione o registo que originou a abertura da presente ação disciplinar."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.dg)
        Me.pnlMain.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 39)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(607, 230)
        Me.pnlMain.TabIndex = 1
        '
        'dg
        '
        Me.dg.AllowDrag = False
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colData, Me.colHora, Me.colGrau, Me.colDocente, Me.colSelect})
        Me.dg.CustomTemplate = "TemporarioNovoStyle"
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dg.DefaultCellStyle = DataGridViewCellStyle1
        Me.dg.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.MultiSelect = False
        Me.dg.Name = "dg"
        Me.dg.RowHeadersVisible = False
        Me.dg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dg.Size = New System.Drawing.Size(607, 230)
        Me.dg.TabIndex = 0
        '
        'colData
        '
        Me.colData.HeaderText = "Data"
        Me.colData.Name = "colData"
        Me.colData.ReadOnly = True
        Me.colData.Width = 70
        '
        'colHora
        '
        Me.colHora.HeaderText = "Hora"
        Me.colHora.Name = "colHora"
        Me.colHora.ReadOnly = True
        Me.colHora.Width = 70
        '
        'colGrau
        '
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colGrau.DefaultCellStyle = DataGridViewCellStyle2
        Me.colGrau.HeaderText = "Grau"
        Me.colGrau.Name = "colGrau"
        Me.colGrau.ReadOnly = True
        Me.colGrau.Width = 40
        '
        'colDocente
        '
        Me.colDocente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDocente.HeaderText = "Docente"
        Me.colDocente.Name = "colDocente"
        Me.colDocente.ReadOnly = True
        '
        'colSelect
        '
        Me.colSelect.HeaderText = " "
        Me.colSelect.Name = "colSelect"
        Me.colSelect.Width = 60
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnGravar)
        Me.pnlBottom.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 269)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(607, 57)
        Me.pnlBottom.TabIndex = 2
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomStyle = "F"
        Me.btnGravar.CustomTemplate = "BtSoTexto"
        Me.btnGravar.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.btnGravar.Location = New System.Drawing.Point(511, 16)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(80, 29)
        Me.btnGravar.TabIndex = 0
        Me.btnGravar.Text = "Confirmar"
        '
        'JEscolheComportamentos
        '
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.CustomTemplate = "PopupMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(607, 326)
        Me.Text = "REGISTOS DE COMPORTAMENTO COMUNICADOS AO ÓRGÃO DE GESTÃO"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlMain As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dg As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colData As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHora As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGrau As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDocente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelect As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents pnlBottom As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
End Class
