<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSolicSadt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblCidSecundario = New System.Windows.Forms.Label
        Me.lblCidPrimario = New System.Windows.Forms.Label
        Me.txtDiagnostico = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgResultBuscaProced = New System.Windows.Forms.DataGridView
        Me.cboGrupoProced = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnBuscaProced = New System.Windows.Forms.Button
        Me.txtBuscaProced = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Selecao = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Adicionar = New System.Windows.Forms.DataGridViewLinkColumn
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgResultBuscaProced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCidSecundario)
        Me.GroupBox1.Controls.Add(Me.lblCidPrimario)
        Me.GroupBox1.Controls.Add(Me.txtDiagnostico)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(661, 190)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Diagnóstico"
        '
        'lblCidSecundario
        '
        Me.lblCidSecundario.AutoSize = True
        Me.lblCidSecundario.Location = New System.Drawing.Point(111, 141)
        Me.lblCidSecundario.Name = "lblCidSecundario"
        Me.lblCidSecundario.Size = New System.Drawing.Size(39, 13)
        Me.lblCidSecundario.TabIndex = 7
        Me.lblCidSecundario.Text = "Label5"
        '
        'lblCidPrimario
        '
        Me.lblCidPrimario.AutoSize = True
        Me.lblCidPrimario.Location = New System.Drawing.Point(111, 121)
        Me.lblCidPrimario.Name = "lblCidPrimario"
        Me.lblCidPrimario.Size = New System.Drawing.Size(39, 13)
        Me.lblCidPrimario.TabIndex = 6
        Me.lblCidPrimario.Text = "Label4"
        '
        'txtDiagnostico
        '
        Me.txtDiagnostico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDiagnostico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiagnostico.Location = New System.Drawing.Point(6, 32)
        Me.txtDiagnostico.Multiline = True
        Me.txtDiagnostico.Name = "txtDiagnostico"
        Me.txtDiagnostico.Size = New System.Drawing.Size(441, 77)
        Me.txtDiagnostico.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Diagnóstico:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "CID Secundário:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "CID Principal:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgResultBuscaProced)
        Me.GroupBox2.Controls.Add(Me.cboGrupoProced)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnBuscaProced)
        Me.GroupBox2.Controls.Add(Me.txtBuscaProced)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 218)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(661, 221)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Procedimentos"
        '
        'dgResultBuscaProced
        '
        Me.dgResultBuscaProced.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgResultBuscaProced.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgResultBuscaProced.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selecao, Me.Codigo, Me.Descricao, Me.Quantidade, Me.Adicionar})
        Me.dgResultBuscaProced.Location = New System.Drawing.Point(9, 98)
        Me.dgResultBuscaProced.Name = "dgResultBuscaProced"
        Me.dgResultBuscaProced.Size = New System.Drawing.Size(646, 117)
        Me.dgResultBuscaProced.TabIndex = 9
        Me.dgResultBuscaProced.Visible = False
        '
        'cboGrupoProced
        '
        Me.cboGrupoProced.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGrupoProced.FormattingEnabled = True
        Me.cboGrupoProced.Location = New System.Drawing.Point(172, 55)
        Me.cboGrupoProced.Name = "cboGrupoProced"
        Me.cboGrupoProced.Size = New System.Drawing.Size(376, 21)
        Me.cboGrupoProced.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Buscar Proced por Grupo:"
        '
        'btnBuscaProced
        '
        Me.btnBuscaProced.Location = New System.Drawing.Point(555, 22)
        Me.btnBuscaProced.Name = "btnBuscaProced"
        Me.btnBuscaProced.Size = New System.Drawing.Size(75, 23)
        Me.btnBuscaProced.TabIndex = 6
        Me.btnBuscaProced.Text = "Buscar"
        Me.btnBuscaProced.UseVisualStyleBackColor = True
        '
        'txtBuscaProced
        '
        Me.txtBuscaProced.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBuscaProced.Location = New System.Drawing.Point(172, 24)
        Me.txtBuscaProced.Name = "txtBuscaProced"
        Me.txtBuscaProced.Size = New System.Drawing.Size(376, 20)
        Me.txtBuscaProced.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Buscar Procedimentos:"
        '
        'Selecao
        '
        Me.Selecao.HeaderText = "Selecionar"
        Me.Selecao.Name = "Selecao"
        '
        'Codigo
        '
        Me.Codigo.DataPropertyName = "COD_PROCED"
        Me.Codigo.HeaderText = "Código"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.ReadOnly = True
        '
        'Descricao
        '
        Me.Descricao.DataPropertyName = "DESCR"
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        '
        'Quantidade
        '
        Me.Quantidade.HeaderText = "Quantidade"
        Me.Quantidade.Name = "Quantidade"
        '
        'Adicionar
        '
        Me.Adicionar.HeaderText = "Adicionar"
        Me.Adicionar.Name = "Adicionar"
        Me.Adicionar.ReadOnly = True
        Me.Adicionar.Text = ">>"
        Me.Adicionar.UseColumnTextForLinkValue = True
        '
        'frmSolicSadt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 480)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmSolicSadt"
        Me.Text = "Solicitar SADT / Internação"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgResultBuscaProced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCidPrimario As System.Windows.Forms.Label
    Friend WithEvents txtDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents lblCidSecundario As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboGrupoProced As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBuscaProced As System.Windows.Forms.Button
    Friend WithEvents txtBuscaProced As System.Windows.Forms.TextBox
    Friend WithEvents dgResultBuscaProced As System.Windows.Forms.DataGridView
    Friend WithEvents Selecao As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Adicionar As System.Windows.Forms.DataGridViewLinkColumn
End Class
