<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnamnese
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnamnese))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbPaciente = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.picServDiagter = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dgvHistProd = New System.Windows.Forms.DataGridView
        Me.Tipo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvServDiagter = New System.Windows.Forms.DataGridView
        Me.DT_HORA_SADT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DESCR_DIAG_CID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvResAnamnese = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlRetorno = New System.Windows.Forms.Panel
        Me.picMedicamento = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dgvRetorno = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picResAnamnese = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dgvHistCons = New System.Windows.Forms.DataGridView
        Me.ID_PROD_MED = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dt_atend = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CID_PRINCIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CID_SECUNDARIO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_ATEND_ORDER = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnFechar = New System.Windows.Forms.Button
        Me.picFechar = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnTodasConsultas = New System.Windows.Forms.Button
        Me.lbNoDataFound = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.picServDiagter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvHistProd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvServDiagter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvResAnamnese, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRetorno.SuspendLayout()
        CType(Me.picMedicamento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvRetorno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.picResAnamnese, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvHistCons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbPaciente)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.dgvHistProd)
        Me.GroupBox1.Controls.Add(Me.dgvServDiagter)
        Me.GroupBox1.Controls.Add(Me.dgvResAnamnese)
        Me.GroupBox1.Controls.Add(Me.pnlRetorno)
        Me.GroupBox1.Controls.Add(Me.dgvRetorno)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(798, 65)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ficha do Paciente"
        '
        'lbPaciente
        '
        Me.lbPaciente.AutoSize = True
        Me.lbPaciente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPaciente.Location = New System.Drawing.Point(83, 33)
        Me.lbPaciente.Name = "lbPaciente"
        Me.lbPaciente.Size = New System.Drawing.Size(38, 13)
        Me.lbPaciente.TabIndex = 24
        Me.lbPaciente.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Paciente: "
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Panel3.Controls.Add(Me.picServDiagter)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(411, 577)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(333, 24)
        Me.Panel3.TabIndex = 22
        Me.Panel3.Visible = False
        '
        'picServDiagter
        '
        Me.picServDiagter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picServDiagter.Location = New System.Drawing.Point(310, 91)
        Me.picServDiagter.Name = "picServDiagter"
        Me.picServDiagter.Size = New System.Drawing.Size(11, 11)
        Me.picServDiagter.TabIndex = 3
        Me.picServDiagter.TabStop = False
        Me.picServDiagter.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label5.Location = New System.Drawing.Point(140, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "S.A.D.T"
        Me.Label5.Visible = False
        '
        'dgvHistProd
        '
        Me.dgvHistProd.AllowUserToAddRows = False
        Me.dgvHistProd.AllowUserToDeleteRows = False
        Me.dgvHistProd.AllowUserToResizeColumns = False
        Me.dgvHistProd.AllowUserToResizeRows = False
        Me.dgvHistProd.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvHistProd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHistProd.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHistProd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHistProd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHistProd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tipo, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.dgvHistProd.Cursor = System.Windows.Forms.Cursors.Arrow
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHistProd.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgvHistProd.Location = New System.Drawing.Point(385, 402)
        Me.dgvHistProd.MultiSelect = False
        Me.dgvHistProd.Name = "dgvHistProd"
        Me.dgvHistProd.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHistProd.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvHistProd.RowHeadersVisible = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        Me.dgvHistProd.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvHistProd.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvHistProd.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvHistProd.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvHistProd.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvHistProd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHistProd.Size = New System.Drawing.Size(303, 132)
        Me.dgvHistProd.TabIndex = 14
        Me.dgvHistProd.Visible = False
        '
        'Tipo
        '
        Me.Tipo.DataPropertyName = "TIPO_HIST"
        Me.Tipo.HeaderText = "Tipo"
        Me.Tipo.Name = "Tipo"
        Me.Tipo.ReadOnly = True
        Me.Tipo.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "DT_ATEND_PAC"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Data Atendimento"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DESCR_ESPEC"
        Me.DataGridViewTextBoxColumn2.FillWeight = 57.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Descricao Espec"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 500
        '
        'dgvServDiagter
        '
        Me.dgvServDiagter.AllowUserToAddRows = False
        Me.dgvServDiagter.AllowUserToDeleteRows = False
        Me.dgvServDiagter.AllowUserToResizeColumns = False
        Me.dgvServDiagter.AllowUserToResizeRows = False
        Me.dgvServDiagter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvServDiagter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvServDiagter.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgvServDiagter.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvServDiagter.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvServDiagter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvServDiagter.ColumnHeadersVisible = False
        Me.dgvServDiagter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_HORA_SADT, Me.DESCR_DIAG_CID})
        Me.dgvServDiagter.Cursor = System.Windows.Forms.Cursors.Arrow
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvServDiagter.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvServDiagter.Location = New System.Drawing.Point(411, 600)
        Me.dgvServDiagter.MultiSelect = False
        Me.dgvServDiagter.Name = "dgvServDiagter"
        Me.dgvServDiagter.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvServDiagter.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvServDiagter.RowHeadersVisible = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.dgvServDiagter.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvServDiagter.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvServDiagter.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvServDiagter.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvServDiagter.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvServDiagter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvServDiagter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvServDiagter.Size = New System.Drawing.Size(333, 132)
        Me.dgvServDiagter.TabIndex = 14
        Me.dgvServDiagter.Visible = False
        '
        'DT_HORA_SADT
        '
        Me.DT_HORA_SADT.DataPropertyName = "DT_HORA_SADT"
        Me.DT_HORA_SADT.HeaderText = "DT_HORA_SADT"
        Me.DT_HORA_SADT.Name = "DT_HORA_SADT"
        Me.DT_HORA_SADT.ReadOnly = True
        Me.DT_HORA_SADT.Width = 70
        '
        'DESCR_DIAG_CID
        '
        Me.DESCR_DIAG_CID.DataPropertyName = "DESCR_DIAG_CID"
        Me.DESCR_DIAG_CID.HeaderText = "DESCR_DIAG_CID"
        Me.DESCR_DIAG_CID.Name = "DESCR_DIAG_CID"
        Me.DESCR_DIAG_CID.ReadOnly = True
        Me.DESCR_DIAG_CID.Width = 252
        '
        'dgvResAnamnese
        '
        Me.dgvResAnamnese.AllowUserToAddRows = False
        Me.dgvResAnamnese.AllowUserToDeleteRows = False
        Me.dgvResAnamnese.AllowUserToResizeColumns = False
        Me.dgvResAnamnese.AllowUserToResizeRows = False
        Me.dgvResAnamnese.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvResAnamnese.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvResAnamnese.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgvResAnamnese.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResAnamnese.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvResAnamnese.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvResAnamnese.ColumnHeadersVisible = False
        Me.dgvResAnamnese.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.dgvResAnamnese.Cursor = System.Windows.Forms.Cursors.Arrow
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResAnamnese.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvResAnamnese.Location = New System.Drawing.Point(411, 439)
        Me.dgvResAnamnese.MultiSelect = False
        Me.dgvResAnamnese.Name = "dgvResAnamnese"
        Me.dgvResAnamnese.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResAnamnese.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvResAnamnese.RowHeadersVisible = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        Me.dgvResAnamnese.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvResAnamnese.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvResAnamnese.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvResAnamnese.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvResAnamnese.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvResAnamnese.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvResAnamnese.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResAnamnese.Size = New System.Drawing.Size(333, 132)
        Me.dgvResAnamnese.TabIndex = 14
        Me.dgvResAnamnese.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DESCR_QUESTAO"
        Me.DataGridViewTextBoxColumn3.HeaderText = "DESCRIÇÃO"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "CATEGORIA"
        Me.DataGridViewTextBoxColumn4.HeaderText = "CATEGORIA"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 172
        '
        'pnlRetorno
        '
        Me.pnlRetorno.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.pnlRetorno.Controls.Add(Me.picMedicamento)
        Me.pnlRetorno.Controls.Add(Me.Label3)
        Me.pnlRetorno.Location = New System.Drawing.Point(69, 577)
        Me.pnlRetorno.Name = "pnlRetorno"
        Me.pnlRetorno.Size = New System.Drawing.Size(333, 24)
        Me.pnlRetorno.TabIndex = 21
        Me.pnlRetorno.Visible = False
        '
        'picMedicamento
        '
        Me.picMedicamento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMedicamento.Location = New System.Drawing.Point(309, 93)
        Me.picMedicamento.Name = "picMedicamento"
        Me.picMedicamento.Size = New System.Drawing.Size(11, 11)
        Me.picMedicamento.TabIndex = 2
        Me.picMedicamento.TabStop = False
        Me.picMedicamento.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(125, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "RETORNO"
        Me.Label3.Visible = False
        '
        'dgvRetorno
        '
        Me.dgvRetorno.AllowUserToAddRows = False
        Me.dgvRetorno.AllowUserToDeleteRows = False
        Me.dgvRetorno.AllowUserToResizeColumns = False
        Me.dgvRetorno.AllowUserToResizeRows = False
        Me.dgvRetorno.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvRetorno.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvRetorno.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgvRetorno.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRetorno.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvRetorno.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvRetorno.ColumnHeadersVisible = False
        Me.dgvRetorno.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6})
        Me.dgvRetorno.Cursor = System.Windows.Forms.Cursors.Arrow
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvRetorno.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvRetorno.Location = New System.Drawing.Point(69, 600)
        Me.dgvRetorno.MultiSelect = False
        Me.dgvRetorno.Name = "dgvRetorno"
        Me.dgvRetorno.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRetorno.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvRetorno.RowHeadersVisible = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        Me.dgvRetorno.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvRetorno.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvRetorno.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvRetorno.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvRetorno.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvRetorno.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvRetorno.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRetorno.Size = New System.Drawing.Size(333, 132)
        Me.dgvRetorno.TabIndex = 14
        Me.dgvRetorno.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DESCR"
        Me.DataGridViewTextBoxColumn6.HeaderText = "DESCR"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 322
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.Panel2.Controls.Add(Me.picResAnamnese)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(411, 415)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(333, 24)
        Me.Panel2.TabIndex = 21
        Me.Panel2.Visible = False
        '
        'picResAnamnese
        '
        Me.picResAnamnese.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picResAnamnese.Location = New System.Drawing.Point(310, 91)
        Me.picResAnamnese.Name = "picResAnamnese"
        Me.picResAnamnese.Size = New System.Drawing.Size(11, 11)
        Me.picResAnamnese.TabIndex = 3
        Me.picResAnamnese.TabStop = False
        Me.picResAnamnese.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(116, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "RES ANAMNESE"
        Me.Label2.Visible = False
        '
        'dgvHistCons
        '
        Me.dgvHistCons.AllowUserToAddRows = False
        Me.dgvHistCons.AllowUserToDeleteRows = False
        Me.dgvHistCons.AllowUserToResizeColumns = False
        Me.dgvHistCons.AllowUserToResizeRows = False
        Me.dgvHistCons.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvHistCons.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHistCons.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(182, Byte), Integer))
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHistCons.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvHistCons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHistCons.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID_PROD_MED, Me.dt_atend, Me.CID_PRINCIPAL, Me.CID_SECUNDARIO, Me.DT_ATEND_ORDER})
        Me.dgvHistCons.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHistCons.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvHistCons.Location = New System.Drawing.Point(6, 75)
        Me.dgvHistCons.MultiSelect = False
        Me.dgvHistCons.Name = "dgvHistCons"
        Me.dgvHistCons.ReadOnly = True
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHistCons.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvHistCons.RowHeadersVisible = False
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.White
        Me.dgvHistCons.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvHistCons.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.dgvHistCons.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvHistCons.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvHistCons.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvHistCons.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvHistCons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHistCons.Size = New System.Drawing.Size(798, 309)
        Me.dgvHistCons.TabIndex = 19
        '
        'ID_PROD_MED
        '
        Me.ID_PROD_MED.DataPropertyName = "ID_PROD_MED"
        Me.ID_PROD_MED.HeaderText = "ID_PROD_MED"
        Me.ID_PROD_MED.Name = "ID_PROD_MED"
        Me.ID_PROD_MED.ReadOnly = True
        Me.ID_PROD_MED.Visible = False
        '
        'dt_atend
        '
        Me.dt_atend.DataPropertyName = "DT_ATEND"
        Me.dt_atend.HeaderText = "DT ATENDIMENTO"
        Me.dt_atend.Name = "dt_atend"
        Me.dt_atend.ReadOnly = True
        Me.dt_atend.Width = 110
        '
        'CID_PRINCIPAL
        '
        Me.CID_PRINCIPAL.DataPropertyName = "CID_PRINCIPAL"
        Me.CID_PRINCIPAL.FillWeight = 57.0!
        Me.CID_PRINCIPAL.HeaderText = "CID PRINCIPAL"
        Me.CID_PRINCIPAL.Name = "CID_PRINCIPAL"
        Me.CID_PRINCIPAL.ReadOnly = True
        Me.CID_PRINCIPAL.Width = 320
        '
        'CID_SECUNDARIO
        '
        Me.CID_SECUNDARIO.DataPropertyName = "CID_SECUNDARIO"
        Me.CID_SECUNDARIO.HeaderText = "CID SECUNDARIO"
        Me.CID_SECUNDARIO.Name = "CID_SECUNDARIO"
        Me.CID_SECUNDARIO.ReadOnly = True
        Me.CID_SECUNDARIO.Width = 320
        '
        'DT_ATEND_ORDER
        '
        Me.DT_ATEND_ORDER.DataPropertyName = "DT_ATEND_ORDER"
        Me.DT_ATEND_ORDER.HeaderText = "DT_ATEND_ORDER"
        Me.DT_ATEND_ORDER.Name = "DT_ATEND_ORDER"
        Me.DT_ATEND_ORDER.ReadOnly = True
        Me.DT_ATEND_ORDER.Visible = False
        '
        'btnFechar
        '
        Me.btnFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.Image = CType(resources.GetObject("btnFechar.Image"), System.Drawing.Image)
        Me.btnFechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechar.Location = New System.Drawing.Point(6, 406)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(81, 23)
        Me.btnFechar.TabIndex = 16
        Me.btnFechar.Text = "Fechar"
        Me.btnFechar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnFechar, "FECHAR")
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'picFechar
        '
        Me.picFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFechar.Image = CType(resources.GetObject("picFechar.Image"), System.Drawing.Image)
        Me.picFechar.Location = New System.Drawing.Point(817, 12)
        Me.picFechar.Name = "picFechar"
        Me.picFechar.Size = New System.Drawing.Size(16, 16)
        Me.picFechar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFechar.TabIndex = 19
        Me.picFechar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picFechar, "FECHAR")
        '
        'btnTodasConsultas
        '
        Me.btnTodasConsultas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTodasConsultas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTodasConsultas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTodasConsultas.Image = CType(resources.GetObject("btnTodasConsultas.Image"), System.Drawing.Image)
        Me.btnTodasConsultas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTodasConsultas.Location = New System.Drawing.Point(633, 406)
        Me.btnTodasConsultas.Name = "btnTodasConsultas"
        Me.btnTodasConsultas.Size = New System.Drawing.Size(171, 23)
        Me.btnTodasConsultas.TabIndex = 20
        Me.btnTodasConsultas.Text = "TODAS CONSULTAS"
        Me.btnTodasConsultas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnTodasConsultas, "FECHAR")
        Me.btnTodasConsultas.UseVisualStyleBackColor = True
        '
        'lbNoDataFound
        '
        Me.lbNoDataFound.AutoSize = True
        Me.lbNoDataFound.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNoDataFound.ForeColor = System.Drawing.Color.Red
        Me.lbNoDataFound.Location = New System.Drawing.Point(254, 92)
        Me.lbNoDataFound.Name = "lbNoDataFound"
        Me.lbNoDataFound.Size = New System.Drawing.Size(300, 16)
        Me.lbNoDataFound.TabIndex = 21
        Me.lbNoDataFound.Text = "NAO EXISTE FICHA PARA ESTE PACIENTE"
        '
        'frmAnamnese
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 436)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnTodasConsultas)
        Me.Controls.Add(Me.picFechar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnFechar)
        Me.Controls.Add(Me.dgvHistCons)
        Me.Controls.Add(Me.lbNoDataFound)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAnamnese"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ficha do Paciente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.picServDiagter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvHistProd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvServDiagter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvResAnamnese, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRetorno.ResumeLayout(False)
        Me.pnlRetorno.PerformLayout()
        CType(Me.picMedicamento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvRetorno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.picResAnamnese, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvHistCons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFechar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvHistProd As System.Windows.Forms.DataGridView
    Friend WithEvents dgvResAnamnese As System.Windows.Forms.DataGridView
    Friend WithEvents Tipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvRetorno As System.Windows.Forms.DataGridView
    Friend WithEvents dgvServDiagter As System.Windows.Forms.DataGridView
    Friend WithEvents dgvHistCons As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlRetorno As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picMedicamento As System.Windows.Forms.PictureBox
    Friend WithEvents btnFechar As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picResAnamnese As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents picServDiagter As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DT_HORA_SADT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCR_DIAG_CID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picFechar As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lbPaciente As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTodasConsultas As System.Windows.Forms.Button
    Friend WithEvents lbNoDataFound As System.Windows.Forms.Label
    Friend WithEvents ID_PROD_MED As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dt_atend As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CID_PRINCIPAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CID_SECUNDARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ATEND_ORDER As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
