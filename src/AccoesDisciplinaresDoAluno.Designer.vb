<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AccoesDisciplinaresDoAluno
	Inherits InovarMais.Core.Web.UserControlBase

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Gizmox Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Gizmox Designer.
	'It can be modified using the Gizmox Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Me.DGV = New Gizmox.WebGUI.Forms.DataGridView()
		Me.dgtAno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtDataOcorrencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtMotivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtProcDisciplinar = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtMedida = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtDataMedida = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.btnDel = New Gizmox.WebGUI.Forms.Button()
		Me.btnNew = New Gizmox.WebGUI.Forms.Button()
		Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
		CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DGV
		'
		Me.DGV.AllowDrag = False
		Me.DGV.AllowUserToAddRows = False
		Me.DGV.AllowUserToDeleteRows = False
		Me.DGV.AllowUserToResizeColumns = False
		Me.DGV.AllowUserToResizeRows = False
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.DGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.DGV.BackgroundColor = System.Drawing.Color.White
		Me.DGV.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.WhiteSmoke)
		Me.DGV.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
		Me.DGV.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
		DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
		DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
		Me.DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.DGV.ColumnHeadersHeight = 26
		Me.DGV.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAno, Me.dgtTurma, Me.dgtDataOcorrencia, Me.dgtMotivo, Me.dgtProcDisciplinar, Me.dgtMedida, Me.dgtDataMedida})
		Me.DGV.CustomTemplate = "TemporarioNovoStyle"
		Me.DGV.DisableNavigation = True
		Me.DGV.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
		Me.DGV.Location = New System.Drawing.Point(0, 0)
		Me.DGV.Name = "DGV"
		Me.DGV.ReadOnly = True
		Me.DGV.RowHeadersVisible = False
		Me.DGV.RowHeadersWidth = 50
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
		DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
		Me.DGV.RowsDefaultCellStyle = DataGridViewCellStyle3
		Me.DGV.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.DGV.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
		Me.DGV.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.DGV.Size = New System.Drawing.Size(679, 228)
		Me.DGV.TabIndex = 0
		Me.DGV.UseInternalPaging = False
		'
		'dgtAno
		'
		DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgtAno.DefaultCellStyle = DataGridViewCellStyle4
		Me.dgtAno.HeaderText = "Ano Letivo"
		Me.dgtAno.Name = "dgtAno"
		Me.dgtAno.ReadOnly = True
		Me.dgtAno.Width = 80
		'
		'dgtTurma
		'
		DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle5
		Me.dgtTurma.HeaderText = "Turma"
		Me.dgtTurma.Name = "dgtTurma"
		Me.dgtTurma.ReadOnly = True
		Me.dgtTurma.Width = 70
		'
		'dgtDataOcorrencia
		'
		Me.dgtDataOcorrencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgtDataOcorrencia.DefaultCellStyle = DataGridViewCellStyle6
		Me.dgtDataOcorrencia.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
		Me.dgtDataOcorrencia.HeaderText = "Data Ocorrência"
		Me.dgtDataOcorrencia.Name = "dgtDataOcorrencia"
		Me.dgtDataOcorrencia.ReadOnly = True
		Me.dgtDataOcorrencia.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
		Me.dgtDataOcorrencia.Width = 103
		'
		'dgtMotivo
		'
		Me.dgtMotivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		DataGridViewCellStyle11.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
		Me.dgtMotivo.DefaultCellStyle = DataGridViewCellStyle11
		Me.dgtMotivo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
		Me.dgtMotivo.HeaderText = "Motivo"
		Me.dgtMotivo.Name = "dgtMotivo"
		Me.dgtMotivo.ReadOnly = True
		Me.dgtMotivo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
		Me.dgtMotivo.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
		Me.dgtMotivo.Width = 174
		'
		'dgtProcDisciplinar
		'
		Me.dgtProcDisciplinar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgtProcDisciplinar.DefaultCellStyle = DataGridViewCellStyle12
		Me.dgtProcDisciplinar.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
		Me.dgtProcDisciplinar.HeaderText = "Proc Disciplinar"
		Me.dgtProcDisciplinar.Name = "dgtProcDisciplinar"
		Me.dgtProcDisciplinar.ReadOnly = True
		Me.dgtProcDisciplinar.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
		Me.dgtProcDisciplinar.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'dgtMedida
		'
		Me.dgtMedida.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle17.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle17.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		DataGridViewCellStyle17.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
		Me.dgtMedida.DefaultCellStyle = DataGridViewCellStyle17
		Me.dgtMedida.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
		Me.dgtMedida.HeaderText = "Medida"
		Me.dgtMedida.Name = "dgtMedida"
		Me.dgtMedida.ReadOnly = True
		Me.dgtMedida.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
		Me.dgtMedida.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
		Me.dgtMedida.Width = 371
		'
		'dgtDataMedida
		'
		Me.dgtDataMedida.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle18.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle18.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgtDataMedida.DefaultCellStyle = DataGridViewCellStyle18
		Me.dgtDataMedida.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
		Me.dgtDataMedida.HeaderText = "Data Medida"
		Me.dgtDataMedida.Name = "dgtDataMedida"
		Me.dgtDataMedida.ReadOnly = True
		Me.dgtDataMedida.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
		'
		'btnDel
		'
		Me.btnDel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
		Me.btnDel.BackColor = System.Drawing.Color.White
		Me.btnDel.CustomTemplate = "BtApagar_Style"
		Me.btnDel.Enabled = False
		Me.btnDel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnDel.ForeColor = System.Drawing.Color.Blue
		Me.btnDel.Location = New System.Drawing.Point(553, 4)
		Me.btnDel.Name = "btnDel"
		Me.btnDel.Size = New System.Drawing.Size(20, 20)
		Me.btnDel.TabIndex = 1
		Me.btnDel.Text = "X"
		Me.ToolTip1.SetToolTip(Me.btnDel, "Apagar processo disiciplinar")
		'
		'btnNew
		'
		Me.btnNew.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
		Me.btnNew.BackColor = System.Drawing.Color.White
		Me.btnNew.CustomTemplate = "BtAdicionar_Style"
		Me.btnNew.Enabled = False
		Me.btnNew.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnNew.ForeColor = System.Drawing.Color.Blue
		Me.btnNew.Location = New System.Drawing.Point(533, 4)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.Size = New System.Drawing.Size(20, 20)
		Me.btnNew.TabIndex = 2
		Me.btnNew.Text = "+"
		Me.ToolTip1.SetToolTip(Me.btnNew, "Novo processo disciplinar")
		'
		'AccoesDisciplinaresDoAluno
		'
		Me.Controls.Add(Me.btnNew)
		Me.Controls.Add(Me.btnDel)
		Me.Controls.Add(Me.DGV)
		Me.CustomTemplate = "TemporarioNovoStyle"
		Me.Size = New System.Drawing.Size(998, 228)
		CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Private WithEvents DGV As Gizmox.WebGUI.Forms.DataGridView
	Private WithEvents dgtDataOcorrencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Private WithEvents dgtMotivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Private WithEvents dgtProcDisciplinar As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Private WithEvents dgtMedida As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Private WithEvents dgtDataMedida As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Private WithEvents btnNew As Gizmox.WebGUI.Forms.Button
	Private WithEvents btnDel As Gizmox.WebGUI.Forms.Button
	Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
	Friend WithEvents dgtAno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
