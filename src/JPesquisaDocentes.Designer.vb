<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPesquisaDocentes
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
        Me.btConfirm = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.pesquisaDocente = New AcoesDisciplinares.PesquisaDocentesControl()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btConfirm
        '
        Me.btConfirm.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btConfirm.CausesValidation = False
        Me.btConfirm.CustomTemplate = "BtOK_Style"
        Me.btConfirm.Location = New System.Drawing.Point(377, 7)
        Me.btConfirm.Name = "btConfirm"
        Me.btConfirm.Size = New System.Drawing.Size(32, 22)
        Me.btConfirm.TabIndex = 0
        Me.btConfirm.Text = "Ok"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btConfirm)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 400)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(411, 30)
        Me.Panel1.TabIndex = 6
        '
        'pesquisaDocente
        '
        Me.pesquisaDocente.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.pesquisaDocente.CustomTemplate = "PopUpMove"
        Me.pesquisaDocente.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.pesquisaDocente.DockPadding.All = CType(3, UShort)
        Me.pesquisaDocente.Location = New System.Drawing.Point(0, 0)
        Me.pesquisaDocente.Name = "pesquisaDocente"
        Me.pesquisaDocente.Padding = New Gizmox.WebGUI.Forms.Padding(3)
        Me.pesquisaDocente.Size = New System.Drawing.Size(411, 409)
        Me.pesquisaDocente.TabIndex = 0
        Me.pesquisaDocente.Text = "JPesquisaDocentes"
        '
        'JPesquisaDocentes
        '
        Me.Controls.Add(Me.pesquisaDocente)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(411, 439)
        Me.Text = "Adicionar interveniente"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btConfirm As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pesquisaDocente As AcoesDisciplinares.PesquisaDocentesControl
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
End Class
