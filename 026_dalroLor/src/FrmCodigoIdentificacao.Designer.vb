<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCodigoIdentificacao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCodigoIdentificacao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.miniToolStrip = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFilial = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCodigoIdentificacao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.btnFilial = New System.Windows.Forms.Button()
        Me.stbUsuarios = New System.Windows.Forms.StatusStrip()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoFilial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Filial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Identificacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.barMenu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stbUsuarios.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnInformacao, Me.separador4, Me.btnSair})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(800, 25)
        Me.barMenu.TabIndex = 260
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblServico)
        Me.GroupBox1.Controls.Add(Me.txtServico)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(800, 52)
        Me.GroupBox1.TabIndex = 261
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(198, 19)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(42, 13)
        Me.lblServico.TabIndex = 68
        Me.lblServico.Text = "00000"
        '
        'txtServico
        '
        Me.txtServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtServico.Enabled = False
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(128, 15)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 3
        Me.txtServico.Tag = "CD_SERVICO"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(73, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AccessibleName = "Nova seleção de item"
        Me.miniToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ButtonDropDown
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.Location = New System.Drawing.Point(735, 1)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(794, 22)
        Me.miniToolStrip.TabIndex = 0
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 15)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lblDtCadastro
        '
        Me.lblDtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtCadastro.Name = "lblDtCadastro"
        Me.lblDtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDtCadastro.Tag = "DT_CADASTRO"
        Me.lblDtCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 15)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lblUsuario
        '
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(111, 13)
        Me.lblUsuario.Tag = "DS_USUARIO_CADASTRO"
        Me.lblUsuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 15)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lblDtAtualizacao
        '
        Me.lblDtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtAtualizacao.Name = "lblDtAtualizacao"
        Me.lblDtAtualizacao.Size = New System.Drawing.Size(140, 13)
        Me.lblDtAtualizacao.Tag = "DT_ATUALIZACAO"
        Me.lblDtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 15)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lblUsuarioAt
        '
        Me.lblUsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAt.Name = "lblUsuarioAt"
        Me.lblUsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lblUsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
        Me.lblUsuarioAt.Text = "Usuário Atualizou"
        '
        'lblFilial
        '
        Me.lblFilial.AutoSize = True
        Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.Location = New System.Drawing.Point(216, 49)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(43, 13)
        Me.lblFilial.TabIndex = 229
        Me.lblFilial.Tag = "DS_FILIAL"
        Me.lblFilial.Text = "FILIAL"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(90, 49)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(32, 13)
        Me.Label67.TabIndex = 228
        Me.Label67.Text = "Filial"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCodigoIdentificacao)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtFilial)
        Me.GroupBox2.Controls.Add(Me.Label67)
        Me.GroupBox2.Controls.Add(Me.btnFilial)
        Me.GroupBox2.Controls.Add(Me.lblFilial)
        Me.GroupBox2.Controls.Add(Me.stbUsuarios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(800, 103)
        Me.GroupBox2.TabIndex = 262
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamento dos Itens "
        '
        'txtCodigoIdentificacao
        '
        Me.txtCodigoIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoIdentificacao.Location = New System.Drawing.Point(128, 68)
        Me.txtCodigoIdentificacao.MaxLength = 70
        Me.txtCodigoIdentificacao.Name = "txtCodigoIdentificacao"
        Me.txtCodigoIdentificacao.Size = New System.Drawing.Size(439, 21)
        Me.txtCodigoIdentificacao.TabIndex = 1
        Me.txtCodigoIdentificacao.Tag = "CD_IDENTIFICACAO"
        Me.txtCodigoIdentificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 232
        Me.Label3.Text = "Codigo Identificação"
        '
        'txtFilial
        '
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(128, 44)
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(60, 21)
        Me.txtFilial.TabIndex = 2
        Me.txtFilial.Tag = "CD_FILIAL"
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnFilial
        '
        Me.btnFilial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilial.Location = New System.Drawing.Point(189, 43)
        Me.btnFilial.Name = "btnFilial"
        Me.btnFilial.Size = New System.Drawing.Size(25, 23)
        Me.btnFilial.TabIndex = 3
        Me.btnFilial.Text = "..."
        Me.btnFilial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFilial.UseVisualStyleBackColor = True
        '
        'stbUsuarios
        '
        Me.stbUsuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stbUsuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lblDtCadastro, Me.ed_Usuario_Cadastro, Me.lblUsuario, Me.ed_DtAtualizacao, Me.lblDtAtualizacao, Me.ed_Usuario_Atualizou, Me.lblUsuarioAt})
        Me.stbUsuarios.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.stbUsuarios.Location = New System.Drawing.Point(3, 16)
        Me.stbUsuarios.Name = "stbUsuarios"
        Me.stbUsuarios.Size = New System.Drawing.Size(794, 22)
        Me.stbUsuarios.TabIndex = 0
        Me.stbUsuarios.Text = "StatusStrip1"
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codigo, Me.CodigoFilial, Me.Filial, Me.Identificacao})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 186)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(800, 264)
        Me.dgvDetalhamento.TabIndex = 0
        '
        'Codigo
        '
        Me.Codigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Codigo.DataPropertyName = "Codigo"
        Me.Codigo.HeaderText = "Codigo"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.Visible = False
        '
        'CodigoFilial
        '
        Me.CodigoFilial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoFilial.DataPropertyName = "CodigoFilial"
        Me.CodigoFilial.HeaderText = "Cód. Filial"
        Me.CodigoFilial.MinimumWidth = 100
        Me.CodigoFilial.Name = "CodigoFilial"
        '
        'Filial
        '
        Me.Filial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Filial.DataPropertyName = "Filial"
        Me.Filial.HeaderText = "Filial"
        Me.Filial.Name = "Filial"
        Me.Filial.Width = 52
        '
        'Identificacao
        '
        Me.Identificacao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Identificacao.DataPropertyName = "Identificacao"
        Me.Identificacao.HeaderText = "Cód. Identificacao"
        Me.Identificacao.Name = "Identificacao"
        Me.Identificacao.Width = 118
        '
        'FrmCodigoIdentificacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.barMenu)
        Me.Name = "FrmCodigoIdentificacao"
        Me.Text = "Configurar Código de Identificação por Filial"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stbUsuarios.ResumeLayout(False)
        Me.stbUsuarios.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblServico As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents miniToolStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblFilial As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilial As TextBox
    Friend WithEvents btnFilial As Button
    Friend WithEvents stbUsuarios As StatusStrip
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents txtCodigoIdentificacao As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Codigo As DataGridViewTextBoxColumn
    Friend WithEvents CodigoFilial As DataGridViewTextBoxColumn
    Friend WithEvents Filial As DataGridViewTextBoxColumn
    Friend WithEvents Identificacao As DataGridViewTextBoxColumn
End Class
