<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PesquisaDocentesControl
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.gbPesquisa = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkActivos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btnApagar = New Gizmox.WebGUI.Forms.Button()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.TextBox()
        Me.btnPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.dgPesquisa = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblResultadoPesquisa = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.gbPesquisa.SuspendLayout()
        CType(Me.dgPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPesquisa
        '
        Me.gbPesquisa.Controls.Add(Me.chkActivos)
        Me.gbPesquisa.Controls.Add(Me.btnApagar)
        Me.gbPesquisa.Controls.Add(Me.txtPesquisa)
        Me.gbPesquisa.Controls.Add(Me.btnPesquisa)
        Me.gbPesquisa.CustomTemplate = "TemporarioTitulo"
        Me.gbPesquisa.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.gbPesquisa.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.gbPesquisa.Location = New System.Drawing.Point(0, 0)
        Me.gbPesquisa.Name = "gbPesquisa"
        Me.gbPesquisa.Size = New System.Drawing.Size(398, 59)
        Me.gbPesquisa.TabIndex = 0
        Me.gbPesquisa.TabStop = False
        Me.gbPesquisa.Text = "Pesquisa"
        '
        'chkActivos
        '
        Me.chkActivos.AutoSize = True
        Me.chkActivos.CustomTemplate = "TemporarioCheckBox"
        Me.chkActivos.Location = New System.Drawing.Point(6, 11)
        Me.chkActivos.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 3)
        Me.chkActivos.Name = "chkActivos"
        Me.chkActivos.Size = New System.Drawing.Size(66, 21)
        Me.chkActivos.TabIndex = 3
        Me.chkActivos.Text = "Ativos"
        '
        'btnApagar
        '
        Me.btnApagar.CustomTemplate = "BtLimpar"
        Me.btnApagar.Location = New System.Drawing.Point(366, 33)
        Me.btnApagar.Name = "btnApagar"
        Me.btnApagar.Size = New System.Drawing.Size(25, 23)
        Me.btnApagar.TabIndex = 2
        Me.btnApagar.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btnApagar, "Limpar pesquisa")
        '
        'txtPesquisa
        '
        Me.txtPesquisa.AllowDrag = False
        Me.txtPesquisa.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.txtPesquisa.CustomTemplate = "TemporarioTextBox"
        Me.txtPesquisa.Location = New System.Drawing.Point(3, 36)
        Me.txtPesquisa.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(321, 20)
        Me.txtPesquisa.TabIndex = 0
        '
        'btnPesquisa
        '
        Me.btnPesquisa.CustomTemplate = "BtPesquisar"
        Me.btnPesquisa.Location = New System.Drawing.Point(327, 32)
        Me.btnPesquisa.Name = "btnPesquisa"
        Me.btnPesquisa.Size = New System.Drawing.Size(25, 23)
        Me.btnPesquisa.TabIndex = 1
        Me.btnPesquisa.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btnPesquisa, "Pesquisar")
        '
        'dgPesquisa
        '
        Me.dgPesquisa.AllowDrag = False
        Me.dgPesquisa.AllowUserToAddRows = False
        Me.dgPesquisa.AllowUserToDeleteRows = False
        Me.dgPesquisa.AllowUserToResizeColumns = False
        Me.dgPesquisa.AllowUserToResizeRows = False
        Me.dgPesquisa.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.dgPesquisa.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.AllBorders
        Me.dgPesquisa.ColumnHeadersHeight = 26
        Me.dgPesquisa.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.dgPesquisa.CustomTemplate = "TemporarioNovoStyle"
        Me.dgPesquisa.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.dgPesquisa.Location = New System.Drawing.Point(0, 59)
        Me.dgPesquisa.MultiSelect = False
        Me.dgPesquisa.Name = "dgPesquisa"
        Me.dgPesquisa.ReadOnly = True
        Me.dgPesquisa.RowHeadersVisible = False
        Me.dgPesquisa.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgPesquisa.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPesquisa.Size = New System.Drawing.Size(398, 399)
        Me.dgPesquisa.TabIndex = 1
        Me.dgPesquisa.UseInternalPaging = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nome completo"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lblResultadoPesquisa)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 458)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(398, 27)
        Me.Panel2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(171, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Resultados da pesquisa:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResultadoPesquisa
        '
        Me.lblResultadoPesquisa.CustomTemplate = "TemporarioLegendas"
        Me.lblResultadoPesquisa.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblResultadoPesquisa.Location = New System.Drawing.Point(315, 0)
        Me.lblResultadoPesquisa.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 12, 0)
        Me.lblResultadoPesquisa.Name = "lblResultadoPesquisa"
        Me.lblResultadoPesquisa.Size = New System.Drawing.Size(84, 27)
        Me.lblResultadoPesquisa.TabIndex = 0
        Me.lblResultadoPesquisa.Text = "0 registos"
        Me.lblResultadoPesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PesquisaDocentesControl
        '
        Me.Controls.Add(Me.dgPesquisa)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.gbPesquisa)
        Me.CustomTemplate = "PopUpMove"
        Me.Size = New System.Drawing.Size(398, 485)
        Me.Text = "JPesquisaDocentes"
        Me.gbPesquisa.ResumeLayout(False)
        CType(Me.dgPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPesquisa As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents btnApagar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents btnPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgPesquisa As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkActivos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblResultadoPesquisa As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
