<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInicio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInicio))
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlDesatualizado = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnNovaVersao = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlLabel = New System.Windows.Forms.Panel
        Me.pnlSincronizando = New System.Windows.Forms.Panel
        Me.picAguardandoRede = New System.Windows.Forms.PictureBox
        Me.picSincronizando = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Topo1 = New Header.Topo
        Me.pnlDesatualizado.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLabel.SuspendLayout()
        Me.pnlSincronizando.SuspendLayout()
        CType(Me.picAguardandoRede, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSincronizando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(14, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'pnlDesatualizado
        '
        Me.pnlDesatualizado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDesatualizado.Controls.Add(Me.Label3)
        Me.pnlDesatualizado.Controls.Add(Me.PictureBox2)
        Me.pnlDesatualizado.Controls.Add(Me.PictureBox1)
        Me.pnlDesatualizado.Controls.Add(Me.btnNovaVersao)
        Me.pnlDesatualizado.Controls.Add(Me.Label2)
        Me.pnlDesatualizado.Location = New System.Drawing.Point(232, 397)
        Me.pnlDesatualizado.Name = "pnlDesatualizado"
        Me.pnlDesatualizado.Size = New System.Drawing.Size(579, 138)
        Me.pnlDesatualizado.TabIndex = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.close_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(556, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(18, 17)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(5, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(52, 43)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(63, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(478, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Clique no botão abaixo e faça o download da nova versão"
        '
        'btnNovaVersao
        '
        Me.btnNovaVersao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNovaVersao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNovaVersao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnNovaVersao.ForeColor = System.Drawing.Color.Blue
        Me.btnNovaVersao.Image = CType(resources.GetObject("btnNovaVersao.Image"), System.Drawing.Image)
        Me.btnNovaVersao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNovaVersao.Location = New System.Drawing.Point(234, 84)
        Me.btnNovaVersao.Name = "btnNovaVersao"
        Me.btnNovaVersao.Size = New System.Drawing.Size(111, 31)
        Me.btnNovaVersao.TabIndex = 2
        Me.btnNovaVersao.Text = "DOWNLOAD"
        Me.btnNovaVersao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNovaVersao.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(169, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(262, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Sua versão está desatualizada,"
        '
        'pnlLabel
        '
        Me.pnlLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLabel.Controls.Add(Me.Label1)
        Me.pnlLabel.Location = New System.Drawing.Point(235, 196)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Size = New System.Drawing.Size(556, 55)
        Me.pnlLabel.TabIndex = 7
        '
        'pnlSincronizando
        '
        Me.pnlSincronizando.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSincronizando.Controls.Add(Me.picAguardandoRede)
        Me.pnlSincronizando.Controls.Add(Me.picSincronizando)
        Me.pnlSincronizando.Controls.Add(Me.Label5)
        Me.pnlSincronizando.Location = New System.Drawing.Point(334, 384)
        Me.pnlSincronizando.Name = "pnlSincronizando"
        Me.pnlSincronizando.Size = New System.Drawing.Size(343, 164)
        Me.pnlSincronizando.TabIndex = 8
        '
        'picAguardandoRede
        '
        Me.picAguardandoRede.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picAguardandoRede.Image = CType(resources.GetObject("picAguardandoRede.Image"), System.Drawing.Image)
        Me.picAguardandoRede.Location = New System.Drawing.Point(135, 71)
        Me.picAguardandoRede.Name = "picAguardandoRede"
        Me.picAguardandoRede.Size = New System.Drawing.Size(95, 41)
        Me.picAguardandoRede.TabIndex = 4
        Me.picAguardandoRede.TabStop = False
        '
        'picSincronizando
        '
        Me.picSincronizando.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.picSincronizando.Image = CType(resources.GetObject("picSincronizando.Image"), System.Drawing.Image)
        Me.picSincronizando.Location = New System.Drawing.Point(137, 50)
        Me.picSincronizando.Name = "picSincronizando"
        Me.picSincronizando.Size = New System.Drawing.Size(88, 85)
        Me.picSincronizando.TabIndex = 3
        Me.picSincronizando.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(77, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(204, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Aguardando Conexão ..."
        '
        'Topo1
        '
        Me.Topo1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Topo1.Location = New System.Drawing.Point(0, 0)
        Me.Topo1.Name = "Topo1"
        Me.Topo1.Size = New System.Drawing.Size(1030, 106)
        Me.Topo1.TabIndex = 1
        '
        'frmInicio
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 742)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlLabel)
        Me.Controls.Add(Me.pnlDesatualizado)
        Me.Controls.Add(Me.Topo1)
        Me.Controls.Add(Me.pnlSincronizando)
        Me.Name = "frmInicio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmInicio"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlDesatualizado.ResumeLayout(False)
        Me.pnlDesatualizado.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlLabel.PerformLayout()
        Me.pnlSincronizando.ResumeLayout(False)
        Me.pnlSincronizando.PerformLayout()
        CType(Me.picAguardandoRede, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSincronizando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Topo1 As Header.Topo
    Friend WithEvents btnNovaVersao As System.Windows.Forms.Button
    Friend WithEvents pnlDesatualizado As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents pnlSincronizando As System.Windows.Forms.Panel
    Friend WithEvents picAguardandoRede As System.Windows.Forms.PictureBox
    Friend WithEvents picSincronizando As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
