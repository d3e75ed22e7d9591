<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolheTipoEmail
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.chkPessoal = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkInstitucional = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btnConfirm = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'chkPessoal
        '
        Me.chkPessoal.AutoSize = True
        Me.chkPessoal.CustomTemplate = "TemporarioCheckBox"
        Me.chkPessoal.Location = New System.Drawing.Point(13, 47)
        Me.chkPessoal.Name = "chkPessoal"
        Me.chkPessoal.Size = New System.Drawing.Size(62, 17)
        Me.chkPessoal.TabIndex = 0
        Me.chkPessoal.Text = "Pessoal"
        '
        'chkInstitucional
        '
        Me.chkInstitucional.AutoSize = True
        Me.chkInstitucional.CustomTemplate = "TemporarioCheckBox"
        Me.chkInstitucional.Location = New System.Drawing.Point(13, 74)
        Me.chkInstitucional.Name = "chkInstitucional"
        Me.chkInstitucional.Size = New System.Drawing.Size(84, 17)
        Me.chkInstitucional.TabIndex = 0
        Me.chkInstitucional.Text = "Institucional"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendasLeft"
        Me.Label1.Location = New System.Drawing.Point(4, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 31)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Endereço(s) de correio eletrónico de destino:"
        '
        'btnConfirm
        '
        Me.btnConfirm.CustomTemplate = "BtSoTexto"
        Me.btnConfirm.Location = New System.Drawing.Point(141, 112)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.btnConfirm.TabIndex = 2
        Me.btnConfirm.Text = "Enviar"
        '
        'JEscolheTipoEmail
        '
        Me.Controls.Add(Me.btnConfirm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkPessoal)
        Me.Controls.Add(Me.chkInstitucional)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(235, 144)
        Me.Text = "Selecionar endereço"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkPessoal As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkInstitucional As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnConfirm As Gizmox.WebGUI.Forms.Button
End Class
