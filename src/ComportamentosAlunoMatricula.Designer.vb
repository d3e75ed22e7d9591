<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComportamentosAlunoMatricula
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Dim DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGRegistoComportamento = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtComportamento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtGrauComportamento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataComportamento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtProfessor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtchkEE = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btNovoRegistoComportamental = New Gizmox.WebGUI.Forms.Button()
        Me.btApagarRegistoComportamental = New Gizmox.WebGUI.Forms.Button()
        DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGRegistoComportamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle1
        DataGridViewTextBoxColumn3.HeaderText = " "
        DataGridViewTextBoxColumn3.MinimumWidth = 18
        DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        DataGridViewTextBoxColumn3.ReadOnly = True
        DataGridViewTextBoxColumn3.Width = 18
        '
        'DGRegistoComportamento
        '
        Me.DGRegistoComportamento.AllowDrag = False
        Me.DGRegistoComportamento.AllowUserToAddRows = False
        Me.DGRegistoComportamento.AllowUserToDeleteRows = False
        Me.DGRegistoComportamento.AllowUserToResizeColumns = False
        Me.DGRegistoComportamento.AllowUserToResizeRows = False
        Me.DGRegistoComportamento.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGRegistoComportamento.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.WhiteSmoke)
        Me.DGRegistoComportamento.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.DGRegistoComportamento.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.[None]
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGRegistoComportamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGRegistoComportamento.ColumnHeadersHeight = 26
        Me.DGRegistoComportamento.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtComportamento, Me.dgtGrauComportamento, Me.dgtDataComportamento, Me.dgtProfessor, Me.dgtchkEE, Me.dgtEmail, DataGridViewTextBoxColumn3})
        Me.DGRegistoComportamento.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DGRegistoComportamento.Location = New System.Drawing.Point(0, 0)
        Me.DGRegistoComportamento.Name = "DGRegistoComportamento"
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGRegistoComportamento.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGRegistoComportamento.RowHeadersVisible = False
        Me.DGRegistoComportamento.RowHeadersWidth = 50
        Me.DGRegistoComportamento.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGRegistoComportamento.Size = New System.Drawing.Size(706, 311)
        Me.DGRegistoComportamento.TabIndex = 0
        Me.DGRegistoComportamento.UseInternalPaging = False
        '
        'dgtComportamento
        '
        Me.dgtComportamento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtComportamento.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtComportamento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtComportamento.HeaderText = "Comportamento"
        Me.dgtComportamento.Name = "dgtComportamento"
        Me.dgtComportamento.ReadOnly = True
        Me.dgtComportamento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtComportamento.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtGrauComportamento
        '
        Me.dgtGrauComportamento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgtGrauComportamento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtGrauComportamento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtGrauComportamento.HeaderText = "G"
        Me.dgtGrauComportamento.Name = "dgtGrauComportamento"
        Me.dgtGrauComportamento.ReadOnly = True
        Me.dgtGrauComportamento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtGrauComportamento.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtGrauComportamento.Width = 20
        '
        'dgtDataComportamento
        '
        Me.dgtDataComportamento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgtDataComportamento.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDataComportamento.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDataComportamento.HeaderText = "Data"
        Me.dgtDataComportamento.Name = "dgtDataComportamento"
        Me.dgtDataComportamento.ReadOnly = True
        Me.dgtDataComportamento.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDataComportamento.Width = 75
        '
        'dgtProfessor
        '
        Me.dgtProfessor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 20, 0)
        Me.dgtProfessor.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtProfessor.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtProfessor.HeaderText = "Professor"
        Me.dgtProfessor.Name = "dgtProfessor"
        Me.dgtProfessor.ReadOnly = True
        Me.dgtProfessor.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtProfessor.Width = 162
        '
        'dgtchkEE
        '
        Me.dgtchkEE.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = False
        Me.dgtchkEE.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtchkEE.HeaderText = "EE"
        Me.dgtchkEE.Name = "dgtchkEE"
        Me.dgtchkEE.ToolTipText = "Disponível para o encarregado de educação"
        Me.dgtchkEE.Width = 35
        '
        'dgtEmail
        '
        Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = Nothing
        Me.dgtEmail.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtEmail.HeaderText = "@"
        Me.dgtEmail.MinimumWidth = 20
        Me.dgtEmail.Name = "dgtEmail"
        Me.dgtEmail.ToolTipText = "Enviar email com o registo de comportamento para o encarregado de educação."
        Me.dgtEmail.Width = 30
        '
        'btNovoRegistoComportamental
        '
        Me.btNovoRegistoComportamental.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btNovoRegistoComportamental.BackColor = System.Drawing.Color.White
        Me.btNovoRegistoComportamental.CustomTemplate = "BtAdicionar_Style"
        Me.btNovoRegistoComportamental.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNovoRegistoComportamental.ForeColor = System.Drawing.Color.Blue
        Me.btNovoRegistoComportamental.Location = New System.Drawing.Point(612, 1)
        Me.btNovoRegistoComportamental.Name = "btNovoRegistoComportamental"
        Me.btNovoRegistoComportamental.Size = New System.Drawing.Size(23, 25)
        Me.btNovoRegistoComportamental.TabIndex = 1
        Me.btNovoRegistoComportamental.Text = "+"
        '
        'btApagarRegistoComportamental
        '
        Me.btApagarRegistoComportamental.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btApagarRegistoComportamental.BackColor = System.Drawing.Color.White
        Me.btApagarRegistoComportamental.CustomTemplate = "BtApagar_Style"
        Me.btApagarRegistoComportamental.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btApagarRegistoComportamental.ForeColor = System.Drawing.Color.Blue
        Me.btApagarRegistoComportamental.Location = New System.Drawing.Point(636, 1)
        Me.btApagarRegistoComportamental.Name = "btApagarRegistoComportamental"
        Me.btApagarRegistoComportamental.Size = New System.Drawing.Size(23, 25)
        Me.btApagarRegistoComportamental.TabIndex = 0
        Me.btApagarRegistoComportamental.Text = "X"
        '
        'ComportamentosAlunoMatricula
        '
        Me.Controls.Add(Me.btApagarRegistoComportamental)
        Me.Controls.Add(Me.btNovoRegistoComportamental)
        Me.Controls.Add(Me.DGRegistoComportamento)
        Me.Size = New System.Drawing.Size(661, 173)
        CType(Me.DGRegistoComportamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGRegistoComportamento As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtComportamento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtGrauComportamento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtDataComportamento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtProfessor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtchkEE As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtEmail As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btNovoRegistoComportamental As Gizmox.WebGUI.Forms.Button
    Private WithEvents btApagarRegistoComportamental As Gizmox.WebGUI.Forms.Button

End Class
