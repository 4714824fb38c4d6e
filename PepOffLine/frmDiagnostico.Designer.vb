<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiagnostico
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  Não o modifique
    'usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiagnostico))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lbCidSecDesc = New System.Windows.Forms.Label
        Me.lbCidPrincDesc = New System.Windows.Forms.Label
        Me.lbPaciente = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnEncerrarAtendimento = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtCidSec = New System.Windows.Forms.TextBox
        Me.txtCidPrinc = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDiagnostico = New System.Windows.Forms.TextBox
        Me.dgvDiag = New System.Windows.Forms.DataGridView
        Me.CIDPRINCIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIDSECUNDARIO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIDPRINCIPALDESC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CIDSECUNDARIODESC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DESCRICAO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancelarCid = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnConcluir = New System.Windows.Forms.Button
        Me.btnFechar = New System.Windows.Forms.Button
        Me.btnSolicSadt = New System.Windows.Forms.Button
        Me.picFechar = New System.Windows.Forms.PictureBox
        Me.dgvCid = New System.Windows.Forms.DataGridView
        Me.COD_DIAG_CID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DESCR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lbMessage = New System.Windows.Forms.Label
        Me.pnlGroupButtons = New System.Windows.Forms.Panel
        Me.pnlCid = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDiag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroupButtons.SuspendLayout()
        Me.pnlCid.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.lbCidSecDesc)
        Me.GroupBox1.Controls.Add(Me.lbCidPrincDesc)
        Me.GroupBox1.Controls.Add(Me.lbPaciente)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnEncerrarAtendimento)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.txtCidSec)
        Me.GroupBox1.Controls.Add(Me.txtCidPrinc)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDiagnostico)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(647, 194)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Diagnóstico"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Blue
        Me.TextBox2.Location = New System.Drawing.Point(243, 165)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(388, 14)
        Me.TextBox2.TabIndex = 26
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Blue
        Me.TextBox1.Location = New System.Drawing.Point(243, 139)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(388, 14)
        Me.TextBox1.TabIndex = 25
        '
        'lbCidSecDesc
        '
        Me.lbCidSecDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCidSecDesc.ForeColor = System.Drawing.Color.Blue
        Me.lbCidSecDesc.Location = New System.Drawing.Point(240, 165)
        Me.lbCidSecDesc.Name = "lbCidSecDesc"
        Me.lbCidSecDesc.Size = New System.Drawing.Size(391, 13)
        Me.lbCidSecDesc.TabIndex = 24
        Me.lbCidSecDesc.Text = "lbCidS"
        Me.lbCidSecDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCidPrincDesc
        '
        Me.lbCidPrincDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCidPrincDesc.ForeColor = System.Drawing.Color.Blue
        Me.lbCidPrincDesc.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbCidPrincDesc.Location = New System.Drawing.Point(240, 138)
        Me.lbCidPrincDesc.Name = "lbCidPrincDesc"
        Me.lbCidPrincDesc.Size = New System.Drawing.Size(391, 13)
        Me.lbCidPrincDesc.TabIndex = 23
        Me.lbCidPrincDesc.Text = "lbCidP"
        Me.lbCidPrincDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPaciente
        '
        Me.lbPaciente.AutoSize = True
        Me.lbPaciente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPaciente.Location = New System.Drawing.Point(71, 26)
        Me.lbPaciente.Name = "lbPaciente"
        Me.lbPaciente.Size = New System.Drawing.Size(38, 13)
        Me.lbPaciente.TabIndex = 22
        Me.lbPaciente.Text = "Label3"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Paciente: "
        '
        'btnEncerrarAtendimento
        '
        Me.btnEncerrarAtendimento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEncerrarAtendimento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEncerrarAtendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEncerrarAtendimento.Image = CType(resources.GetObject("btnEncerrarAtendimento.Image"), System.Drawing.Image)
        Me.btnEncerrarAtendimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEncerrarAtendimento.Location = New System.Drawing.Point(468, 51)
        Me.btnEncerrarAtendimento.Name = "btnEncerrarAtendimento"
        Me.btnEncerrarAtendimento.Size = New System.Drawing.Size(163, 23)
        Me.btnEncerrarAtendimento.TabIndex = 10
        Me.btnEncerrarAtendimento.Text = "Encerrar Atendimento"
        Me.btnEncerrarAtendimento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnEncerrarAtendimento, "ENCERRAR ATENDIMENTO")
        Me.btnEncerrarAtendimento.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(214, 162)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "CONSULTAR CID SECUNDÁRIO")
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(214, 138)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "CONSULTAR CID PRINCIPAL")
        '
        'txtCidSec
        '
        Me.txtCidSec.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtCidSec.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCidSec.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCidSec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidSec.Location = New System.Drawing.Point(126, 161)
        Me.txtCidSec.Name = "txtCidSec"
        Me.txtCidSec.Size = New System.Drawing.Size(82, 21)
        Me.txtCidSec.TabIndex = 4
        '
        'txtCidPrinc
        '
        Me.txtCidPrinc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtCidPrinc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCidPrinc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCidPrinc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidPrinc.Location = New System.Drawing.Point(126, 135)
        Me.txtCidPrinc.Name = "txtCidPrinc"
        Me.txtCidPrinc.Size = New System.Drawing.Size(82, 21)
        Me.txtCidPrinc.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "CID Secundário:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "CID Principal:"
        '
        'txtDiagnostico
        '
        Me.txtDiagnostico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDiagnostico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiagnostico.Location = New System.Drawing.Point(12, 51)
        Me.txtDiagnostico.Multiline = True
        Me.txtDiagnostico.Name = "txtDiagnostico"
        Me.txtDiagnostico.Size = New System.Drawing.Size(441, 77)
        Me.txtDiagnostico.TabIndex = 0
        '
        'dgvDiag
        '
        Me.dgvDiag.AllowUserToAddRows = False
        Me.dgvDiag.AllowUserToDeleteRows = False
        Me.dgvDiag.AllowUserToResizeColumns = False
        Me.dgvDiag.AllowUserToResizeRows = False
        Me.dgvDiag.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvDiag.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDiag.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDiag.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDiag.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDiag.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CIDPRINCIPAL, Me.CIDSECUNDARIO, Me.CIDPRINCIPALDESC, Me.CIDSECUNDARIODESC, Me.DESCRICAO, Me.ID})
        Me.dgvDiag.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDiag.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDiag.Location = New System.Drawing.Point(3, 45)
        Me.dgvDiag.MultiSelect = False
        Me.dgvDiag.Name = "dgvDiag"
        Me.dgvDiag.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDiag.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDiag.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.dgvDiag.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDiag.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvDiag.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvDiag.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvDiag.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvDiag.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvDiag.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDiag.Size = New System.Drawing.Size(645, 52)
        Me.dgvDiag.TabIndex = 19
        '
        'CIDPRINCIPAL
        '
        Me.CIDPRINCIPAL.DataPropertyName = "CIDPRINCIPAL"
        Me.CIDPRINCIPAL.HeaderText = "CID PRINCIPAL"
        Me.CIDPRINCIPAL.Name = "CIDPRINCIPAL"
        Me.CIDPRINCIPAL.ReadOnly = True
        Me.CIDPRINCIPAL.Visible = False
        Me.CIDPRINCIPAL.Width = 5
        '
        'CIDSECUNDARIO
        '
        Me.CIDSECUNDARIO.DataPropertyName = "CIDSECUNDARIO"
        Me.CIDSECUNDARIO.HeaderText = "CID SECUNDARIO"
        Me.CIDSECUNDARIO.Name = "CIDSECUNDARIO"
        Me.CIDSECUNDARIO.ReadOnly = True
        Me.CIDSECUNDARIO.Visible = False
        Me.CIDSECUNDARIO.Width = 5
        '
        'CIDPRINCIPALDESC
        '
        Me.CIDPRINCIPALDESC.DataPropertyName = "CIDPRINCIPALDESC"
        Me.CIDPRINCIPALDESC.HeaderText = "CIDPRINCIPALDESC"
        Me.CIDPRINCIPALDESC.Name = "CIDPRINCIPALDESC"
        Me.CIDPRINCIPALDESC.ReadOnly = True
        Me.CIDPRINCIPALDESC.Width = 203
        '
        'CIDSECUNDARIODESC
        '
        Me.CIDSECUNDARIODESC.DataPropertyName = "CIDSECUNDARIODESC"
        Me.CIDSECUNDARIODESC.HeaderText = "CIDSECUNDARIODESC"
        Me.CIDSECUNDARIODESC.Name = "CIDSECUNDARIODESC"
        Me.CIDSECUNDARIODESC.ReadOnly = True
        Me.CIDSECUNDARIODESC.Width = 203
        '
        'DESCRICAO
        '
        Me.DESCRICAO.DataPropertyName = "DESCRICAO"
        Me.DESCRICAO.HeaderText = "DESCRIÇÃO"
        Me.DESCRICAO.Name = "DESCRICAO"
        Me.DESCRICAO.ReadOnly = True
        Me.DESCRICAO.Width = 203
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        Me.ID.Width = 5
        '
        'btnCancelarCid
        '
        Me.btnCancelarCid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelarCid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarCid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelarCid.Image = CType(resources.GetObject("btnCancelarCid.Image"), System.Drawing.Image)
        Me.btnCancelarCid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarCid.Location = New System.Drawing.Point(4, 135)
        Me.btnCancelarCid.Name = "btnCancelarCid"
        Me.btnCancelarCid.Size = New System.Drawing.Size(91, 23)
        Me.btnCancelarCid.TabIndex = 21
        Me.btnCancelarCid.Text = "Cancelar"
        Me.btnCancelarCid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnCancelarCid, "CANCELAR / LIMPAR CAMPOS")
        Me.btnCancelarCid.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(175, 12)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(91, 23)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "CANCELAR / LIMPAR CAMPOS")
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnConcluir
        '
        Me.btnConcluir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConcluir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConcluir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConcluir.Image = CType(resources.GetObject("btnConcluir.Image"), System.Drawing.Image)
        Me.btnConcluir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConcluir.Location = New System.Drawing.Point(3, 12)
        Me.btnConcluir.Name = "btnConcluir"
        Me.btnConcluir.Size = New System.Drawing.Size(157, 23)
        Me.btnConcluir.TabIndex = 8
        Me.btnConcluir.Text = "Concluir Diagnóstico"
        Me.btnConcluir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnConcluir, "SALVAR DIAGNÓSTICO")
        Me.btnConcluir.UseVisualStyleBackColor = True
        '
        'btnFechar
        '
        Me.btnFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.Image = CType(resources.GetObject("btnFechar.Image"), System.Drawing.Image)
        Me.btnFechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechar.Location = New System.Drawing.Point(282, 12)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(80, 23)
        Me.btnFechar.TabIndex = 20
        Me.btnFechar.Text = "Fechar"
        Me.btnFechar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnFechar, "FECHAR")
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'btnSolicSadt
        '
        Me.btnSolicSadt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSolicSadt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolicSadt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSolicSadt.Location = New System.Drawing.Point(368, 12)
        Me.btnSolicSadt.Name = "btnSolicSadt"
        Me.btnSolicSadt.Size = New System.Drawing.Size(110, 23)
        Me.btnSolicSadt.TabIndex = 21
        Me.btnSolicSadt.Text = "Solicitar SADT"
        Me.ToolTip1.SetToolTip(Me.btnSolicSadt, "SOLICITAR SADT / INTERNAÇÃO")
        Me.btnSolicSadt.UseVisualStyleBackColor = True
        '
        'picFechar
        '
        Me.picFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFechar.Image = CType(resources.GetObject("picFechar.Image"), System.Drawing.Image)
        Me.picFechar.Location = New System.Drawing.Point(666, 5)
        Me.picFechar.Name = "picFechar"
        Me.picFechar.Size = New System.Drawing.Size(16, 16)
        Me.picFechar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFechar.TabIndex = 17
        Me.picFechar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picFechar, "FECHAR")
        '
        'dgvCid
        '
        Me.dgvCid.AllowUserToAddRows = False
        Me.dgvCid.AllowUserToDeleteRows = False
        Me.dgvCid.AllowUserToResizeColumns = False
        Me.dgvCid.AllowUserToResizeRows = False
        Me.dgvCid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvCid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvCid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.COD_DIAG_CID, Me.DESCR})
        Me.dgvCid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCid.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCid.Location = New System.Drawing.Point(1, 0)
        Me.dgvCid.MultiSelect = False
        Me.dgvCid.Name = "dgvCid"
        Me.dgvCid.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCid.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvCid.RowHeadersVisible = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        Me.dgvCid.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvCid.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvCid.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvCid.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvCid.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvCid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvCid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCid.Size = New System.Drawing.Size(647, 129)
        Me.dgvCid.TabIndex = 0
        '
        'COD_DIAG_CID
        '
        Me.COD_DIAG_CID.DataPropertyName = "COD_DIAG_CID"
        Me.COD_DIAG_CID.HeaderText = "CÓDIGO"
        Me.COD_DIAG_CID.Name = "COD_DIAG_CID"
        Me.COD_DIAG_CID.ReadOnly = True
        Me.COD_DIAG_CID.Width = 70
        '
        'DESCR
        '
        Me.DESCR.DataPropertyName = "DESCR"
        Me.DESCR.FillWeight = 680.0!
        Me.DESCR.HeaderText = "DESCRIÇÃO"
        Me.DESCR.Name = "DESCR"
        Me.DESCR.ReadOnly = True
        Me.DESCR.Width = 600
        '
        'lbMessage
        '
        Me.lbMessage.AutoSize = True
        Me.lbMessage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMessage.ForeColor = System.Drawing.Color.Red
        Me.lbMessage.Location = New System.Drawing.Point(12, 238)
        Me.lbMessage.Name = "lbMessage"
        Me.lbMessage.Size = New System.Drawing.Size(202, 16)
        Me.lbMessage.TabIndex = 25
        Me.lbMessage.Text = "NENHUM CID ENCONTRADO"
        '
        'pnlGroupButtons
        '
        Me.pnlGroupButtons.Controls.Add(Me.btnCancelar)
        Me.pnlGroupButtons.Controls.Add(Me.btnConcluir)
        Me.pnlGroupButtons.Controls.Add(Me.btnFechar)
        Me.pnlGroupButtons.Controls.Add(Me.btnSolicSadt)
        Me.pnlGroupButtons.Controls.Add(Me.dgvDiag)
        Me.pnlGroupButtons.Location = New System.Drawing.Point(12, 380)
        Me.pnlGroupButtons.Name = "pnlGroupButtons"
        Me.pnlGroupButtons.Size = New System.Drawing.Size(664, 106)
        Me.pnlGroupButtons.TabIndex = 27
        '
        'pnlCid
        '
        Me.pnlCid.Controls.Add(Me.btnCancelarCid)
        Me.pnlCid.Controls.Add(Me.dgvCid)
        Me.pnlCid.Location = New System.Drawing.Point(12, 213)
        Me.pnlCid.Name = "pnlCid"
        Me.pnlCid.Size = New System.Drawing.Size(664, 161)
        Me.pnlCid.TabIndex = 28
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(294, 188)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(35, 36)
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'frmDiagnostico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(688, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.pnlCid)
        Me.Controls.Add(Me.pnlGroupButtons)
        Me.Controls.Add(Me.picFechar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagnostico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Diagnostico"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDiag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroupButtons.ResumeLayout(False)
        Me.pnlCid.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents txtCidSec As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnConcluir As System.Windows.Forms.Button
    Friend WithEvents btnEncerrarAtendimento As System.Windows.Forms.Button
    Friend WithEvents picFechar As System.Windows.Forms.PictureBox
    Friend WithEvents dgvDiag As System.Windows.Forms.DataGridView
    Friend WithEvents btnFechar As System.Windows.Forms.Button
    Friend WithEvents btnSolicSadt As System.Windows.Forms.Button
    Friend WithEvents txtCidPrinc As System.Windows.Forms.TextBox
    Friend WithEvents lbPaciente As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbCidSecDesc As System.Windows.Forms.Label
    Friend WithEvents lbCidPrincDesc As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dgvCid As System.Windows.Forms.DataGridView
    Friend WithEvents lbMessage As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents CIDPRINCIPAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIDSECUNDARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIDPRINCIPALDESC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIDSECUNDARIODESC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCRICAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents COD_DIAG_CID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlGroupButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlCid As System.Windows.Forms.Panel
    Friend WithEvents btnCancelarCid As System.Windows.Forms.Button
End Class
