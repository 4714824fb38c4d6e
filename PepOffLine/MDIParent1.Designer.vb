<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MDIParent1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.fmAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarParaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvarEmDiscoExternoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmIntegracao = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntegrarComPEPOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificarWebServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmUsuario = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlterarSenhaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadPepOfflineToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LerXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fmSair = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lbStatusServ = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlSincronizando = New System.Windows.Forms.Panel()
        Me.picSincronizando = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSincronizando.SuspendLayout()
        CType(Me.picSincronizando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fmAgenda, Me.fmIntegracao, Me.fmUsuario, Me.fmHelp, Me.fmSair})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(632, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'fmAgenda
        '
        Me.fmAgenda.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.fmAgenda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ImportarParaToolStripMenuItem, Me.SalvarEmDiscoExternoToolStripMenuItem})
        Me.fmAgenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmAgenda.ForeColor = System.Drawing.Color.Black
        Me.fmAgenda.Name = "fmAgenda"
        Me.fmAgenda.Size = New System.Drawing.Size(62, 20)
        Me.fmAgenda.Text = "&Agenda"
        Me.fmAgenda.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.NewToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.NewToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.NewToolStripMenuItem.Text = "&Visualizar Agenda"
        '
        'ImportarParaToolStripMenuItem
        '
        Me.ImportarParaToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ImportarParaToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ImportarParaToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.ImportarParaToolStripMenuItem.Image = CType(resources.GetObject("ImportarParaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportarParaToolStripMenuItem.Name = "ImportarParaToolStripMenuItem"
        Me.ImportarParaToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.ImportarParaToolStripMenuItem.Text = "Importar agenda"
        '
        'SalvarEmDiscoExternoToolStripMenuItem
        '
        Me.SalvarEmDiscoExternoToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.SalvarEmDiscoExternoToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.SalvarEmDiscoExternoToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.SalvarEmDiscoExternoToolStripMenuItem.Image = CType(resources.GetObject("SalvarEmDiscoExternoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalvarEmDiscoExternoToolStripMenuItem.Name = "SalvarEmDiscoExternoToolStripMenuItem"
        Me.SalvarEmDiscoExternoToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.SalvarEmDiscoExternoToolStripMenuItem.Text = "Salvar agenda em disco externo"
        Me.SalvarEmDiscoExternoToolStripMenuItem.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'fmIntegracao
        '
        Me.fmIntegracao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntegrarComPEPOnlineToolStripMenuItem, Me.VerificarWebServiceToolStripMenuItem})
        Me.fmIntegracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmIntegracao.ForeColor = System.Drawing.Color.Black
        Me.fmIntegracao.Name = "fmIntegracao"
        Me.fmIntegracao.Size = New System.Drawing.Size(82, 20)
        Me.fmIntegracao.Text = "&Integração"
        '
        'IntegrarComPEPOnlineToolStripMenuItem
        '
        Me.IntegrarComPEPOnlineToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.IntegrarComPEPOnlineToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.IntegrarComPEPOnlineToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.IntegrarComPEPOnlineToolStripMenuItem.Name = "IntegrarComPEPOnlineToolStripMenuItem"
        Me.IntegrarComPEPOnlineToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.IntegrarComPEPOnlineToolStripMenuItem.Text = "Integrar com PEP On-line"
        '
        'VerificarWebServiceToolStripMenuItem
        '
        Me.VerificarWebServiceToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.VerificarWebServiceToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.VerificarWebServiceToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.VerificarWebServiceToolStripMenuItem.Image = My.Resources.Resources.ico_xpNetPlace
        Me.VerificarWebServiceToolStripMenuItem.Name = "VerificarWebServiceToolStripMenuItem"
        Me.VerificarWebServiceToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.VerificarWebServiceToolStripMenuItem.Text = "Verificar WebService"
        '
        'fmUsuario
        '
        Me.fmUsuario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlterarSenhaToolStripMenuItem})
        Me.fmUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmUsuario.ForeColor = System.Drawing.Color.Black
        Me.fmUsuario.Name = "fmUsuario"
        Me.fmUsuario.Size = New System.Drawing.Size(62, 20)
        Me.fmUsuario.Text = "&Usuário"
        '
        'AlterarSenhaToolStripMenuItem
        '
        Me.AlterarSenhaToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.AlterarSenhaToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.AlterarSenhaToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.AlterarSenhaToolStripMenuItem.Name = "AlterarSenhaToolStripMenuItem"
        Me.AlterarSenhaToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AlterarSenhaToolStripMenuItem.Text = "Alterar Senha"
        '
        'fmHelp
        '
        Me.fmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.DownloadPepOfflineToolStripMenuItem1, Me.LerXMLToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.fmHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmHelp.ForeColor = System.Drawing.Color.Black
        Me.fmHelp.Name = "fmHelp"
        Me.fmHelp.Size = New System.Drawing.Size(44, 20)
        Me.fmHelp.Text = "&Help"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(171, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'DownloadPepOfflineToolStripMenuItem1
        '
        Me.DownloadPepOfflineToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.DownloadPepOfflineToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DownloadPepOfflineToolStripMenuItem1.ForeColor = System.Drawing.Color.Black
        Me.DownloadPepOfflineToolStripMenuItem1.Image = CType(resources.GetObject("DownloadPepOfflineToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.DownloadPepOfflineToolStripMenuItem1.Name = "DownloadPepOfflineToolStripMenuItem1"
        Me.DownloadPepOfflineToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.DownloadPepOfflineToolStripMenuItem1.Text = "Download PepOffline"
        '
        'LerXMLToolStripMenuItem
        '
        Me.LerXMLToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.LerXMLToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LerXMLToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.LerXMLToolStripMenuItem.Name = "LerXMLToolStripMenuItem"
        Me.LerXMLToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.LerXMLToolStripMenuItem.Text = "Ler XML criptografado"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.AboutToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.AboutToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'fmSair
        '
        Me.fmSair.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fmSair.ForeColor = System.Drawing.Color.Black
        Me.fmSair.Name = "fmSair"
        Me.fmSair.Size = New System.Drawing.Size(41, 20)
        Me.fmSair.Text = "&Sair"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(632, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel.Text = "Status"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.IsLink = True
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'lbStatusServ
        '
        Me.lbStatusServ.AutoSize = True
        Me.lbStatusServ.Location = New System.Drawing.Point(12, 33)
        Me.lbStatusServ.Name = "lbStatusServ"
        Me.lbStatusServ.Size = New System.Drawing.Size(76, 13)
        Me.lbStatusServ.TabIndex = 11
        Me.lbStatusServ.Text = "StatusServidor"
        Me.lbStatusServ.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(410, 359)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(222, 18)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'pnlSincronizando
        '
        Me.pnlSincronizando.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSincronizando.Controls.Add(Me.picSincronizando)
        Me.pnlSincronizando.Controls.Add(Me.Label5)
        Me.pnlSincronizando.Location = New System.Drawing.Point(313, 279)
        Me.pnlSincronizando.Name = "pnlSincronizando"
        Me.pnlSincronizando.Size = New System.Drawing.Size(343, 164)
        Me.pnlSincronizando.TabIndex = 13
        Me.pnlSincronizando.Visible = False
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
        Me.Label5.Location = New System.Drawing.Point(140, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Aguarde ..."
        '
        'Timer1
        '
        Me.Timer1.Interval = 600
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlSincronizando)
        Me.Controls.Add(Me.lbStatusServ)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.Text = "PEP - Prontuário Eletronico do Paciente"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSincronizando.ResumeLayout(False)
        Me.pnlSincronizando.PerformLayout()
        CType(Me.picSincronizando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fmUsuario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlterarSenhaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LerXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fmAgenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents fmIntegracao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegrarComPEPOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarWebServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvarEmDiscoExternoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImportarParaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fmSair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbStatusServ As System.Windows.Forms.Label
    Friend WithEvents DownloadPepOfflineToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSincronizando As System.Windows.Forms.Panel
    Friend WithEvents picSincronizando As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
