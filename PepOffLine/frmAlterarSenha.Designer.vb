<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlterarSenha
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlterarSenha))
        Me.gbAltSenha = New System.Windows.Forms.GroupBox
        Me.btnAltCancelar = New System.Windows.Forms.Button
        Me.btnAltOk = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtAltSenhaNova = New System.Windows.Forms.TextBox
        Me.txtAltSenhaAtual = New System.Windows.Forms.TextBox
        Me.txtAltLogin = New System.Windows.Forms.TextBox
        Me.Topo1 = New Header.Topo
        Me.picFechar = New System.Windows.Forms.PictureBox
        Me.gbAltSenha.SuspendLayout()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAltSenha
        '
        Me.gbAltSenha.Controls.Add(Me.btnAltCancelar)
        Me.gbAltSenha.Controls.Add(Me.btnAltOk)
        Me.gbAltSenha.Controls.Add(Me.Label17)
        Me.gbAltSenha.Controls.Add(Me.Label16)
        Me.gbAltSenha.Controls.Add(Me.Label15)
        Me.gbAltSenha.Controls.Add(Me.Label14)
        Me.gbAltSenha.Controls.Add(Me.Label13)
        Me.gbAltSenha.Controls.Add(Me.Label12)
        Me.gbAltSenha.Controls.Add(Me.txtAltSenhaNova)
        Me.gbAltSenha.Controls.Add(Me.txtAltSenhaAtual)
        Me.gbAltSenha.Controls.Add(Me.txtAltLogin)
        Me.gbAltSenha.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAltSenha.Location = New System.Drawing.Point(395, 247)
        Me.gbAltSenha.Name = "gbAltSenha"
        Me.gbAltSenha.Size = New System.Drawing.Size(246, 175)
        Me.gbAltSenha.TabIndex = 11
        Me.gbAltSenha.TabStop = False
        Me.gbAltSenha.Text = "Alteração de Senha"
        '
        'btnAltCancelar
        '
        Me.btnAltCancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAltCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAltCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltCancelar.Image = CType(resources.GetObject("btnAltCancelar.Image"), System.Drawing.Image)
        Me.btnAltCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltCancelar.Location = New System.Drawing.Point(91, 136)
        Me.btnAltCancelar.Name = "btnAltCancelar"
        Me.btnAltCancelar.Size = New System.Drawing.Size(93, 23)
        Me.btnAltCancelar.TabIndex = 16
        Me.btnAltCancelar.Text = "Cancelar"
        Me.btnAltCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltCancelar.UseVisualStyleBackColor = True
        '
        'btnAltOk
        '
        Me.btnAltOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAltOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAltOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAltOk.Image = CType(resources.GetObject("btnAltOk.Image"), System.Drawing.Image)
        Me.btnAltOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAltOk.Location = New System.Drawing.Point(18, 136)
        Me.btnAltOk.Name = "btnAltOk"
        Me.btnAltOk.Size = New System.Drawing.Size(63, 23)
        Me.btnAltOk.TabIndex = 15
        Me.btnAltOk.Text = "OK"
        Me.btnAltOk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAltOk.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(213, 95)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 20)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "*"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(213, 69)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 20)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "*"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(213, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 20)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "*"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(15, 95)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Nova Senha"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(15, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Senha Atual"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(15, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Login"
        '
        'txtAltSenhaNova
        '
        Me.txtAltSenhaNova.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAltSenhaNova.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltSenhaNova.Location = New System.Drawing.Point(107, 92)
        Me.txtAltSenhaNova.MaxLength = 8
        Me.txtAltSenhaNova.Name = "txtAltSenhaNova"
        Me.txtAltSenhaNova.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAltSenhaNova.Size = New System.Drawing.Size(100, 21)
        Me.txtAltSenhaNova.TabIndex = 2
        '
        'txtAltSenhaAtual
        '
        Me.txtAltSenhaAtual.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAltSenhaAtual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltSenhaAtual.Location = New System.Drawing.Point(107, 65)
        Me.txtAltSenhaAtual.MaxLength = 8
        Me.txtAltSenhaAtual.Name = "txtAltSenhaAtual"
        Me.txtAltSenhaAtual.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAltSenhaAtual.Size = New System.Drawing.Size(100, 21)
        Me.txtAltSenhaAtual.TabIndex = 1
        '
        'txtAltLogin
        '
        Me.txtAltLogin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAltLogin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltLogin.Location = New System.Drawing.Point(107, 38)
        Me.txtAltLogin.MaxLength = 30
        Me.txtAltLogin.Name = "txtAltLogin"
        Me.txtAltLogin.Size = New System.Drawing.Size(100, 21)
        Me.txtAltLogin.TabIndex = 0
        '
        'Topo1
        '
        Me.Topo1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Topo1.Location = New System.Drawing.Point(0, 0)
        Me.Topo1.Name = "Topo1"
        Me.Topo1.Size = New System.Drawing.Size(1030, 106)
        Me.Topo1.TabIndex = 0
        '
        'picFechar
        '
        Me.picFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFechar.Image = CType(resources.GetObject("picFechar.Image"), System.Drawing.Image)
        Me.picFechar.Location = New System.Drawing.Point(992, 116)
        Me.picFechar.Name = "picFechar"
        Me.picFechar.Size = New System.Drawing.Size(16, 16)
        Me.picFechar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFechar.TabIndex = 21
        Me.picFechar.TabStop = False
        '
        'frmAlterarSenha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 669)
        Me.ControlBox = False
        Me.Controls.Add(Me.picFechar)
        Me.Controls.Add(Me.gbAltSenha)
        Me.Controls.Add(Me.Topo1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAlterarSenha"
        Me.Text = "frmAlterarSenha"
        Me.gbAltSenha.ResumeLayout(False)
        Me.gbAltSenha.PerformLayout()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Topo1 As Header.Topo
    Friend WithEvents gbAltSenha As System.Windows.Forms.GroupBox
    Friend WithEvents btnAltCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAltOk As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtAltSenhaNova As System.Windows.Forms.TextBox
    Friend WithEvents txtAltSenhaAtual As System.Windows.Forms.TextBox
    Friend WithEvents txtAltLogin As System.Windows.Forms.TextBox
    Friend WithEvents picFechar As System.Windows.Forms.PictureBox
End Class
