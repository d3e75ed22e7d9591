<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccoesDisciplinaresDoRelator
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
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGV = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colAno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDataOcorrencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colMotivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colRelator = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDataMedida = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colMedida = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btnExportExcel = New Gizmox.WebGUI.Forms.Button()
        Me.btnDelete = New Gizmox.WebGUI.Forms.Button()
        Me.btnLimparFiltros = New Gizmox.WebGUI.Forms.Button()
        Me.pnlFiltros = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbRelator = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbDataMedida = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbMedida = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbMotivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbDataOcorrencia = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbNome = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbProcesso = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbTurma = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbAno = New Gizmox.WebGUI.Forms.ComboBox()
        Me.pnlTop = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlDatas = New Gizmox.WebGUI.Forms.Panel()
        Me.btnDatas = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblFiltroInicio = New Gizmox.WebGUI.Forms.Label()
        Me.lblFiltroFim = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlEstado = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbEstado = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlGridHeader = New Gizmox.WebGUI.Forms.Panel()
        Me.lblGridMedida = New Gizmox.WebGUI.Forms.Label()
        Me.lblGridOcorrencia = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTotalRegistos = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFiltros.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlDatas.SuspendLayout()
        Me.pnlEstado.SuspendLayout()
        Me.pnlGridHeader.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.DGV.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.DGV.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DGV.ColumnHeadersHeight = 26
        Me.DGV.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colAno, Me.colTurma, Me.colNome, Me.colProcesso, Me.colDataOcorrencia, Me.colMotivo, Me.colRelator, Me.colDataMedida, Me.colMedida, Me.DataGridViewTextBoxColumn1})
        Me.DGV.CustomTemplate = "TemporarioNovoStyle BothScroolBars"
        Me.DGV.DisableNavigation = True
        Me.DGV.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGV.Location = New System.Drawing.Point(0, 87)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowHeadersWidth = 4
        Me.DGV.RowHeadersWidthSizeMode = Gizmox.WebGUI.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGV.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGV.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(998, 222)
        Me.DGV.TabIndex = 0
        Me.DGV.UseInternalPaging = False
        '
        'colAno
        '
        Me.colAno.HeaderText = "Ano"
        Me.colAno.Name = "colAno"
        Me.colAno.ReadOnly = True
        Me.colAno.Width = 50
        '
        'colTurma
        '
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colTurma.DefaultCellStyle = DataGridViewCellStyle12
        Me.colTurma.HeaderText = "Turma"
        Me.colTurma.Name = "colTurma"
        Me.colTurma.ReadOnly = True
        Me.colTurma.Width = 68
        '
        'colNome
        '
        Me.colNome.HeaderText = "Nome"
        Me.colNome.Name = "colNome"
        Me.colNome.ReadOnly = True
        Me.colNome.Width = 222
        '
        'colProcesso
        '
        Me.colProcesso.HeaderText = "Proc."
        Me.colProcesso.Name = "colProcesso"
        Me.colProcesso.ReadOnly = True
        Me.colProcesso.Width = 60
        '
        'colDataOcorrencia
        '
        Me.colDataOcorrencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colDataOcorrencia.DefaultCellStyle = DataGridViewCellStyle14
        Me.colDataOcorrencia.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.colDataOcorrencia.HeaderText = "Data"
        Me.colDataOcorrencia.Name = "colDataOcorrencia"
        Me.colDataOcorrencia.ReadOnly = True
        Me.colDataOcorrencia.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.colDataOcorrencia.Width = 70
        '
        'colMotivo
        '
        Me.colMotivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle15.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.colMotivo.DefaultCellStyle = DataGridViewCellStyle15
        Me.colMotivo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.colMotivo.HeaderText = "Tipo"
        Me.colMotivo.Name = "colMotivo"
        Me.colMotivo.ReadOnly = True
        Me.colMotivo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.colMotivo.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMotivo.Width = 130
        '
        'colRelator
        '
        Me.colRelator.HeaderText = "Relator"
        Me.colRelator.Name = "colRelator"
        Me.colRelator.ReadOnly = True
        Me.colRelator.Width = 170
        '
        'colDataMedida
        '
        Me.colDataMedida.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.colDataMedida.DefaultCellStyle = DataGridViewCellStyle16
        Me.colDataMedida.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.colDataMedida.HeaderText = "Data"
        Me.colDataMedida.Name = "colDataMedida"
        Me.colDataMedida.ReadOnly = True
        Me.colDataMedida.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.colDataMedida.Width = 70
        '
        'colMedida
        '
        Me.colMedida.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle17.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.colMedida.DefaultCellStyle = DataGridViewCellStyle17
        Me.colMedida.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.colMedida.HeaderText = "Tipo"
        Me.colMedida.Name = "colMedida"
        Me.colMedida.ReadOnly = True
        Me.colMedida.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.colMedida.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMedida.Width = 130
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 25
        '
        'btnExportExcel
        '
        Me.btnExportExcel.CustomTemplate = "BtExcel_Style"
        Me.btnExportExcel.Location = New System.Drawing.Point(5, 1)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(23, 23)
        Me.btnExportExcel.TabIndex = 2
        Me.btnExportExcel.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btnExportExcel, "Exportar")
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnDelete.CustomTemplate = "BtApagar_Style"
        Me.btnDelete.Location = New System.Drawing.Point(976, 87)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(21, 21)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Apagar ação disciplinar")
        '
        'btnLimparFiltros
        '
        Me.btnLimparFiltros.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnLimparFiltros.CustomTemplate = "BtLimpar"
        Me.btnLimparFiltros.Location = New System.Drawing.Point(972, 2)
        Me.btnLimparFiltros.Name = "btnLimparFiltros"
        Me.btnLimparFiltros.Size = New System.Drawing.Size(21, 21)
        Me.btnLimparFiltros.TabIndex = 5
        Me.btnLimparFiltros.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btnLimparFiltros, "Limpar filtros")
        '
        'pnlFiltros
        '
        Me.pnlFiltros.Controls.Add(Me.btnLimparFiltros)
        Me.pnlFiltros.Controls.Add(Me.cmbRelator)
        Me.pnlFiltros.Controls.Add(Me.cmbDataMedida)
        Me.pnlFiltros.Controls.Add(Me.cmbMedida)
        Me.pnlFiltros.Controls.Add(Me.cmbMotivo)
        Me.pnlFiltros.Controls.Add(Me.cmbDataOcorrencia)
        Me.pnlFiltros.Controls.Add(Me.cmbNome)
        Me.pnlFiltros.Controls.Add(Me.cmbProcesso)
        Me.pnlFiltros.Controls.Add(Me.cmbTurma)
        Me.pnlFiltros.Controls.Add(Me.cmbAno)
        Me.pnlFiltros.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlFiltros.Location = New System.Drawing.Point(0, 26)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(998, 28)
        Me.pnlFiltros.TabIndex = 1
        '
        'cmbRelator
        '
        Me.cmbRelator.CustomTemplate = "TemporarioComboBox"
        Me.cmbRelator.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbRelator.FormattingEnabled = True
        Me.cmbRelator.Location = New System.Drawing.Point(304, 4)
        Me.cmbRelator.Name = "cmbRelator"
        Me.cmbRelator.Size = New System.Drawing.Size(52, 21)
        Me.cmbRelator.TabIndex = 1
        '
        'cmbDataMedida
        '
        Me.cmbDataMedida.AllowDrag = False
        Me.cmbDataMedida.CustomTemplate = "TemporarioComboBox"
        Me.cmbDataMedida.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataMedida.FormattingEnabled = True
        Me.cmbDataMedida.Location = New System.Drawing.Point(356, 4)
        Me.cmbDataMedida.Name = "cmbDataMedida"
        Me.cmbDataMedida.Size = New System.Drawing.Size(50, 21)
        Me.cmbDataMedida.TabIndex = 0
        '
        'cmbMedida
        '
        Me.cmbMedida.AllowDrag = False
        Me.cmbMedida.CustomTemplate = "TemporarioComboBox"
        Me.cmbMedida.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbMedida.FormattingEnabled = True
        Me.cmbMedida.Location = New System.Drawing.Point(406, 4)
        Me.cmbMedida.Name = "cmbMedida"
        Me.cmbMedida.Size = New System.Drawing.Size(50, 21)
        Me.cmbMedida.TabIndex = 0
        '
        'cmbMotivo
        '
        Me.cmbMotivo.AllowDrag = False
        Me.cmbMotivo.CustomTemplate = "TemporarioComboBox"
        Me.cmbMotivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotivo.FormattingEnabled = True
        Me.cmbMotivo.Location = New System.Drawing.Point(254, 4)
        Me.cmbMotivo.Name = "cmbMotivo"
        Me.cmbMotivo.Size = New System.Drawing.Size(50, 21)
        Me.cmbMotivo.TabIndex = 0
        '
        'cmbDataOcorrencia
        '
        Me.cmbDataOcorrencia.AllowDrag = False
        Me.cmbDataOcorrencia.CustomTemplate = "TemporarioComboBox"
        Me.cmbDataOcorrencia.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataOcorrencia.FormattingEnabled = True
        Me.cmbDataOcorrencia.Location = New System.Drawing.Point(204, 4)
        Me.cmbDataOcorrencia.Name = "cmbDataOcorrencia"
        Me.cmbDataOcorrencia.Size = New System.Drawing.Size(50, 21)
        Me.cmbDataOcorrencia.TabIndex = 0
        '
        'cmbNome
        '
        Me.cmbNome.AllowDrag = False
        Me.cmbNome.CustomTemplate = "TemporarioComboBox"
        Me.cmbNome.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbNome.FormattingEnabled = True
        Me.cmbNome.Location = New System.Drawing.Point(104, 4)
        Me.cmbNome.Name = "cmbNome"
        Me.cmbNome.Size = New System.Drawing.Size(50, 21)
        Me.cmbNome.TabIndex = 0
        '
        'cmbProcesso
        '
        Me.cmbProcesso.AllowDrag = False
        Me.cmbProcesso.CustomTemplate = "TemporarioComboBox"
        Me.cmbProcesso.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbProcesso.FormattingEnabled = True
        Me.cmbProcesso.Location = New System.Drawing.Point(154, 4)
        Me.cmbProcesso.Name = "cmbProcesso"
        Me.cmbProcesso.Size = New System.Drawing.Size(50, 21)
        Me.cmbProcesso.TabIndex = 0
        '
        'cmbTurma
        '
        Me.cmbTurma.AllowDrag = False
        Me.cmbTurma.CustomTemplate = "TemporarioComboBox"
        Me.cmbTurma.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTurma.FormattingEnabled = True
        Me.cmbTurma.Location = New System.Drawing.Point(54, 4)
        Me.cmbTurma.Name = "cmbTurma"
        Me.cmbTurma.Size = New System.Drawing.Size(50, 21)
        Me.cmbTurma.TabIndex = 0
        '
        'cmbAno
        '
        Me.cmbAno.AllowDrag = False
        Me.cmbAno.CustomTemplate = "TemporarioComboBox"
        Me.cmbAno.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbAno.FormattingEnabled = True
        Me.cmbAno.Location = New System.Drawing.Point(4, 4)
        Me.cmbAno.Name = "cmbAno"
        Me.cmbAno.Size = New System.Drawing.Size(50, 21)
        Me.cmbAno.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlDatas)
        Me.pnlTop.Controls.Add(Me.pnlEstado)
        Me.pnlTop.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlTop.Location = New System.Drawing.Point(0, 41)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(998, 33)
        Me.pnlTop.TabIndex = 2
        '
        'pnlDatas
        '
        Me.pnlDatas.Controls.Add(Me.btnDatas)
        Me.pnlDatas.Controls.Add(Me.Label2)
        Me.pnlDatas.Controls.Add(Me.lblFiltroInicio)
        Me.pnlDatas.Controls.Add(Me.lblFiltroFim)
        Me.pnlDatas.Controls.Add(Me.Label4)
        Me.pnlDatas.Location = New System.Drawing.Point(9, 5)
        Me.pnlDatas.Name = "pnlDatas"
        Me.pnlDatas.Size = New System.Drawing.Size(362, 26)
        Me.pnlDatas.TabIndex = 8
        '
        'btnDatas
        '
        Me.btnDatas.CustomTemplate = "BtSoTexto"
        Me.btnDatas.Location = New System.Drawing.Point(195, 2)
        Me.btnDatas.Name = "btnDatas"
        Me.btnDatas.Size = New System.Drawing.Size(127, 23)
        Me.btnDatas.TabIndex = 6
        Me.btnDatas.Text = "Alterar intervalo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "De"
        '
        'lblFiltroInicio
        '
        Me.lblFiltroInicio.AutoSize = True
        Me.lblFiltroInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblFiltroInicio.Location = New System.Drawing.Point(26, 7)
        Me.lblFiltroInicio.Name = "lblFiltroInicio"
        Me.lblFiltroInicio.Size = New System.Drawing.Size(63, 13)
        Me.lblFiltroInicio.TabIndex = 3
        Me.lblFiltroInicio.Text = "31-01-2016"
        '
        'lblFiltroFim
        '
        Me.lblFiltroFim.AutoSize = True
        Me.lblFiltroFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblFiltroFim.Location = New System.Drawing.Point(116, 7)
        Me.lblFiltroFim.Name = "lblFiltroFim"
        Me.lblFiltroFim.Size = New System.Drawing.Size(63, 13)
        Me.lblFiltroFim.TabIndex = 5
        Me.lblFiltroFim.Text = "31-01-2016"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(100, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "a "
        '
        'pnlEstado
        '
        Me.pnlEstado.Controls.Add(Me.cmbEstado)
        Me.pnlEstado.Controls.Add(Me.Label1)
        Me.pnlEstado.Location = New System.Drawing.Point(756, 5)
        Me.pnlEstado.Name = "pnlEstado"
        Me.pnlEstado.Size = New System.Drawing.Size(232, 26)
        Me.pnlEstado.TabIndex = 7
        '
        'cmbEstado
        '
        Me.cmbEstado.AllowDrag = False
        Me.cmbEstado.CustomTemplate = "TemporarioComboBox"
        Me.cmbEstado.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstado.FormattingEnabled = True
        Me.cmbEstado.Location = New System.Drawing.Point(126, 4)
        Me.cmbEstado.Name = "cmbEstado"
        Me.cmbEstado.Size = New System.Drawing.Size(106, 21)
        Me.cmbEstado.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Estado:"
        '
        'pnlGridHeader
        '
        Me.pnlGridHeader.Controls.Add(Me.lblGridMedida)
        Me.pnlGridHeader.Controls.Add(Me.lblGridOcorrencia)
        Me.pnlGridHeader.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlGridHeader.Location = New System.Drawing.Point(0, 61)
        Me.pnlGridHeader.Name = "pnlGridHeader"
        Me.pnlGridHeader.Size = New System.Drawing.Size(998, 24)
        Me.pnlGridHeader.TabIndex = 3
        '
        'lblGridMedida
        '
        Me.lblGridMedida.CustomTemplate = "TemporarioDGHeader"
        Me.lblGridMedida.Location = New System.Drawing.Point(775, 2)
        Me.lblGridMedida.Name = "lblGridMedida"
        Me.lblGridMedida.Size = New System.Drawing.Size(201, 22)
        Me.lblGridMedida.TabIndex = 1
        Me.lblGridMedida.Text = "Medida"
        Me.lblGridMedida.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGridOcorrencia
        '
        Me.lblGridOcorrencia.CustomTemplate = "TemporarioDGHeader"
        Me.lblGridOcorrencia.Location = New System.Drawing.Point(404, 2)
        Me.lblGridOcorrencia.Name = "lblGridOcorrencia"
        Me.lblGridOcorrencia.Size = New System.Drawing.Size(201, 22)
        Me.lblGridOcorrencia.TabIndex = 0
        Me.lblGridOcorrencia.Text = "Ocorrência"
        Me.lblGridOcorrencia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Empty
        Me.Panel1.Controls.Add(Me.btnExportExcel)
        Me.Panel1.Controls.Add(Me.lblTotalRegistos)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 299)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(998, 25)
        Me.Panel1.TabIndex = 4
        '
        'lblTotalRegistos
        '
        Me.lblTotalRegistos.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblTotalRegistos.Location = New System.Drawing.Point(756, 0)
        Me.lblTotalRegistos.Name = "lblTotalRegistos"
        Me.lblTotalRegistos.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblTotalRegistos.Size = New System.Drawing.Size(242, 25)
        Me.lblTotalRegistos.TabIndex = 0
        Me.lblTotalRegistos.Text = "Contagem de registos: 0"
        Me.lblTotalRegistos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AccoesDisciplinaresDoRelator
        '
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlGridHeader)
        Me.Controls.Add(Me.pnlFiltros)
        Me.Controls.Add(Me.pnlTop)
        Me.CustomTemplate = "TemporarioNovoStyle"
        Me.Size = New System.Drawing.Size(998, 334)
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFiltros.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlDatas.ResumeLayout(False)
        Me.pnlEstado.ResumeLayout(False)
        Me.pnlGridHeader.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGV As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents colDataOcorrencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents colMotivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents colMedida As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDataMedida As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents colTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlFiltros As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents colAno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbProcesso As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbTurma As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbDataMedida As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbMedida As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbMotivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbDataOcorrencia As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbNome As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents pnlTop As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlGridHeader As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblGridMedida As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblGridOcorrencia As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbEstado As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnDatas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblFiltroFim As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblFiltroInicio As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents colRelator As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbRelator As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblTotalRegistos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnExportExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlDatas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlEstado As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btnDelete As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnLimparFiltros As Gizmox.WebGUI.Forms.Button

End Class
