<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistroArmamento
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistroArmamento))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnHistoricoAlteracoes = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgvRegistroArmamento = New System.Windows.Forms.DataGridView()
        Me.CD_CODIGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CATEGORIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CATEGORIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValidaRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaixaArma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotaFiscal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBoxDocIdentificacaoSecundario = New System.Windows.Forms.GroupBox()
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCaminhoCopiaIdentificacaoSecundario = New System.Windows.Forms.Label()
        Me.btnApagarCopiaIdentificacaoSecundario = New System.Windows.Forms.Button()
        Me.img_Identificacao_Secundario = New System.Windows.Forms.PictureBox()
        Me.btnLocalizarCopiaIdentificacaoSecundario = New System.Windows.Forms.Button()
        Me.cmbTipoNegociacao = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnVisualizarCopiaDocumentoIdentificacao = New System.Windows.Forms.Button()
        Me.btnVisualizarCopiaRegistro = New System.Windows.Forms.Button()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCaminhoCopiaIdentificacao = New System.Windows.Forms.Label()
        Me.btnApagarCopiaIdentificacao = New System.Windows.Forms.Button()
        Me.img_Identificacao = New System.Windows.Forms.PictureBox()
        Me.btnLocalizarCopiaIdentificacao = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblCaminhoCopiaRegistro = New System.Windows.Forms.Label()
        Me.btnApagarCopiaRegistro = New System.Windows.Forms.Button()
        Me.img_FotoRegistro = New System.Windows.Forms.PictureBox()
        Me.btnLocalizarCopiaRegistro = New System.Windows.Forms.Button()
        Me.txt_DataBaixaArmamento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_DataValidadeRegistro = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.lbl_NotaFiscal = New System.Windows.Forms.Label()
        Me.btnNotaFiscal = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_NotaFiscal = New System.Windows.Forms.TextBox()
        Me.txt_NumeroRegistro = New System.Windows.Forms.TextBox()
        Me.lbDescricaoCategoria = New System.Windows.Forms.Label()
        Me.lbl_Serie = New System.Windows.Forms.Label()
        Me.btnSerie = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvRegistroArmamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBoxDocIdentificacaoSecundario.SuspendLayout()
        CType(Me.img_Identificacao_Secundario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_Identificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_FotoRegistro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btnHistoricoAlteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1272, 25)
        Me.bar_Menu.TabIndex = 3
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        Me.btnCancelar.Text = "."
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnHistoricoAlteracoes
        '
        Me.btnHistoricoAlteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHistoricoAlteracoes.Image = CType(resources.GetObject("btnHistoricoAlteracoes.Image"), System.Drawing.Image)
        Me.btnHistoricoAlteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHistoricoAlteracoes.Name = "btnHistoricoAlteracoes"
        Me.btnHistoricoAlteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btnHistoricoAlteracoes.Text = "Log / Histórico de Alterações"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lblDataCadastro, Me.ed_Usuario_Cadastro, Me.lblUsuario, Me.ed_DtAtualizacao, Me.lblDataAtualizacao, Me.ed_Usuario_Atualizou, Me.lblUsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1272, 22)
        Me.stb_Usuarios.TabIndex = 4
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lblDataCadastro
        '
        Me.lblDataCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDataCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDataCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataCadastro.Name = "lblDataCadastro"
        Me.lblDataCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDataCadastro.Tag = "DT_CADASTRO"
        Me.lblDataCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDataCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lblUsuario
        '
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(111, 17)
        Me.lblUsuario.Tag = "DS_USUARIO_CADASTRO"
        Me.lblUsuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lblDataAtualizacao
        '
        Me.lblDataAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAtualizacao.Name = "lblDataAtualizacao"
        Me.lblDataAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lblDataAtualizacao.Tag = "DT_ATUALIZACAO"
        Me.lblDataAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lblUsuarioAt
        '
        Me.lblUsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAt.Name = "lblUsuarioAt"
        Me.lblUsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lblUsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
        Me.lblUsuarioAt.Text = "Usuário Atualizou"
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.Controls.Add(Me.Panel1)
        Me.pnlPrincipal.Controls.Add(Me.Panel2)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 47)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1272, 792)
        Me.pnlPrincipal.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgvRegistroArmamento)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 551)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1272, 241)
        Me.Panel1.TabIndex = 346
        '
        'dgvRegistroArmamento
        '
        Me.dgvRegistroArmamento.AllowUserToAddRows = False
        Me.dgvRegistroArmamento.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRegistroArmamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvRegistroArmamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRegistroArmamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CODIGO, Me.CD_CATEGORIA, Me.DS_CATEGORIA, Me.ValidaRegistro, Me.BaixaArma, Me.NotaFiscal})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvRegistroArmamento.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvRegistroArmamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRegistroArmamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvRegistroArmamento.Location = New System.Drawing.Point(0, 0)
        Me.dgvRegistroArmamento.MultiSelect = False
        Me.dgvRegistroArmamento.Name = "dgvRegistroArmamento"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRegistroArmamento.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvRegistroArmamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRegistroArmamento.Size = New System.Drawing.Size(1272, 241)
        Me.dgvRegistroArmamento.TabIndex = 345
        '
        'CD_CODIGO
        '
        Me.CD_CODIGO.DataPropertyName = "CD_CODIGO"
        Me.CD_CODIGO.HeaderText = "Código"
        Me.CD_CODIGO.Name = "CD_CODIGO"
        Me.CD_CODIGO.Width = 120
        '
        'CD_CATEGORIA
        '
        Me.CD_CATEGORIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CD_CATEGORIA.DataPropertyName = "DS_PRODUTO"
        Me.CD_CATEGORIA.HeaderText = "Produto"
        Me.CD_CATEGORIA.Name = "CD_CATEGORIA"
        '
        'DS_CATEGORIA
        '
        Me.DS_CATEGORIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CATEGORIA.DataPropertyName = "DS_REGISTRO"
        Me.DS_CATEGORIA.HeaderText = "Registro"
        Me.DS_CATEGORIA.Name = "DS_CATEGORIA"
        Me.DS_CATEGORIA.Width = 200
        '
        'ValidaRegistro
        '
        Me.ValidaRegistro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValidaRegistro.DataPropertyName = "DT_VALIDADE_REGISTRO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ValidaRegistro.DefaultCellStyle = DataGridViewCellStyle4
        Me.ValidaRegistro.HeaderText = "Validade Registro"
        Me.ValidaRegistro.Name = "ValidaRegistro"
        Me.ValidaRegistro.Width = 150
        '
        'BaixaArma
        '
        Me.BaixaArma.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BaixaArma.DataPropertyName = "DT_BAIXA_ARMAMENTO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.BaixaArma.DefaultCellStyle = DataGridViewCellStyle5
        Me.BaixaArma.HeaderText = "Baixa Arma"
        Me.BaixaArma.Name = "BaixaArma"
        Me.BaixaArma.Width = 150
        '
        'NotaFiscal
        '
        Me.NotaFiscal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NotaFiscal.DataPropertyName = "CD_NOTA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.NullValue = Nothing
        Me.NotaFiscal.DefaultCellStyle = DataGridViewCellStyle6
        Me.NotaFiscal.HeaderText = "Nota Fiscal"
        Me.NotaFiscal.Name = "NotaFiscal"
        Me.NotaFiscal.Width = 150
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBoxDocIdentificacaoSecundario)
        Me.Panel2.Controls.Add(Me.cmbTipoNegociacao)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.txtObs)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.btnVisualizarCopiaDocumentoIdentificacao)
        Me.Panel2.Controls.Add(Me.btnVisualizarCopiaRegistro)
        Me.Panel2.Controls.Add(Me.lbl_Cliente)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblCaminhoCopiaIdentificacao)
        Me.Panel2.Controls.Add(Me.btnApagarCopiaIdentificacao)
        Me.Panel2.Controls.Add(Me.img_Identificacao)
        Me.Panel2.Controls.Add(Me.btnLocalizarCopiaIdentificacao)
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.lblCaminhoCopiaRegistro)
        Me.Panel2.Controls.Add(Me.btnApagarCopiaRegistro)
        Me.Panel2.Controls.Add(Me.img_FotoRegistro)
        Me.Panel2.Controls.Add(Me.btnLocalizarCopiaRegistro)
        Me.Panel2.Controls.Add(Me.txt_DataBaixaArmamento)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txt_DataValidadeRegistro)
        Me.Panel2.Controls.Add(Me.Label94)
        Me.Panel2.Controls.Add(Me.lbl_NotaFiscal)
        Me.Panel2.Controls.Add(Me.btnNotaFiscal)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.txt_NotaFiscal)
        Me.Panel2.Controls.Add(Me.txt_NumeroRegistro)
        Me.Panel2.Controls.Add(Me.lbDescricaoCategoria)
        Me.Panel2.Controls.Add(Me.lbl_Serie)
        Me.Panel2.Controls.Add(Me.btnSerie)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txt_Serie)
        Me.Panel2.Controls.Add(Me.lbl_Produto)
        Me.Panel2.Controls.Add(Me.btnProduto)
        Me.Panel2.Controls.Add(Me.txt_Codigo)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txt_Produto)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(1272, 551)
        Me.Panel2.TabIndex = 347
        '
        'GroupBoxDocIdentificacaoSecundario
        '
        Me.GroupBoxDocIdentificacaoSecundario.AccessibleDescription = ""
        Me.GroupBoxDocIdentificacaoSecundario.AccessibleName = ""
        Me.GroupBoxDocIdentificacaoSecundario.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxDocIdentificacaoSecundario.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.Label7)
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario)
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.lblCaminhoCopiaIdentificacaoSecundario)
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.btnApagarCopiaIdentificacaoSecundario)
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.img_Identificacao_Secundario)
        Me.GroupBoxDocIdentificacaoSecundario.Controls.Add(Me.btnLocalizarCopiaIdentificacaoSecundario)
        Me.GroupBoxDocIdentificacaoSecundario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxDocIdentificacaoSecundario.Location = New System.Drawing.Point(999, 232)
        Me.GroupBoxDocIdentificacaoSecundario.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBoxDocIdentificacaoSecundario.Name = "GroupBoxDocIdentificacaoSecundario"
        Me.GroupBoxDocIdentificacaoSecundario.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxDocIdentificacaoSecundario.Size = New System.Drawing.Size(480, 316)
        Me.GroupBoxDocIdentificacaoSecundario.TabIndex = 388
        Me.GroupBoxDocIdentificacaoSecundario.TabStop = False
        Me.GroupBoxDocIdentificacaoSecundario.Tag = "tag_GB_COPIA_DOCUMENTO_IDENTIFICACAO"
        Me.GroupBoxDocIdentificacaoSecundario.Text = "Cópia Doc Identificação Secundário"
        Me.GroupBoxDocIdentificacaoSecundario.Visible = False
        '
        'btnVisualizarCopiaDocumentoIdentificacaoSecundario
        '
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.Location = New System.Drawing.Point(396, -1)
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.Name = "btnVisualizarCopiaDocumentoIdentificacaoSecundario"
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.Size = New System.Drawing.Size(75, 23)
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.TabIndex = 353
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.Text = "Visualizar"
        Me.btnVisualizarCopiaDocumentoIdentificacaoSecundario.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(180, 13)
        Me.Label7.TabIndex = 351
        Me.Label7.Tag = ""
        Me.Label7.Text = "Cópia do Doc. Iden. Secundário"
        '
        'lblCaminhoCopiaIdentificacaoSecundario
        '
        Me.lblCaminhoCopiaIdentificacaoSecundario.AutoSize = True
        Me.lblCaminhoCopiaIdentificacaoSecundario.Location = New System.Drawing.Point(16, 300)
        Me.lblCaminhoCopiaIdentificacaoSecundario.Name = "lblCaminhoCopiaIdentificacaoSecundario"
        Me.lblCaminhoCopiaIdentificacaoSecundario.Size = New System.Drawing.Size(48, 13)
        Me.lblCaminhoCopiaIdentificacaoSecundario.TabIndex = 348
        Me.lblCaminhoCopiaIdentificacaoSecundario.Text = "Caminho"
        '
        'btnApagarCopiaIdentificacaoSecundario
        '
        Me.btnApagarCopiaIdentificacaoSecundario.Location = New System.Drawing.Point(233, 0)
        Me.btnApagarCopiaIdentificacaoSecundario.Name = "btnApagarCopiaIdentificacaoSecundario"
        Me.btnApagarCopiaIdentificacaoSecundario.Size = New System.Drawing.Size(75, 23)
        Me.btnApagarCopiaIdentificacaoSecundario.TabIndex = 349
        Me.btnApagarCopiaIdentificacaoSecundario.Text = "Apagar"
        Me.btnApagarCopiaIdentificacaoSecundario.UseVisualStyleBackColor = True
        '
        'img_Identificacao_Secundario
        '
        Me.img_Identificacao_Secundario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Identificacao_Secundario.Location = New System.Drawing.Point(19, 29)
        Me.img_Identificacao_Secundario.Name = "img_Identificacao_Secundario"
        Me.img_Identificacao_Secundario.Size = New System.Drawing.Size(450, 265)
        Me.img_Identificacao_Secundario.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.img_Identificacao_Secundario.TabIndex = 352
        Me.img_Identificacao_Secundario.TabStop = False
        Me.img_Identificacao_Secundario.Tag = "IM_COPIA_DOCUMENTO_IDENTIFICACAO_SECUNDARIO"
        '
        'btnLocalizarCopiaIdentificacaoSecundario
        '
        Me.btnLocalizarCopiaIdentificacaoSecundario.Location = New System.Drawing.Point(315, -1)
        Me.btnLocalizarCopiaIdentificacaoSecundario.Name = "btnLocalizarCopiaIdentificacaoSecundario"
        Me.btnLocalizarCopiaIdentificacaoSecundario.Size = New System.Drawing.Size(75, 23)
        Me.btnLocalizarCopiaIdentificacaoSecundario.TabIndex = 350
        Me.btnLocalizarCopiaIdentificacaoSecundario.Text = "Localizar"
        Me.btnLocalizarCopiaIdentificacaoSecundario.UseVisualStyleBackColor = True
        '
        'cmbTipoNegociacao
        '
        Me.cmbTipoNegociacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoNegociacao.FormattingEnabled = True
        Me.cmbTipoNegociacao.Items.AddRange(New Object() {"CE – Comercio Especializado", "EX – Exportação", "PF – Pessoa Física", "PJ – Pessoa Jurídica"})
        Me.cmbTipoNegociacao.Location = New System.Drawing.Point(203, 157)
        Me.cmbTipoNegociacao.Name = "cmbTipoNegociacao"
        Me.cmbTipoNegociacao.Size = New System.Drawing.Size(186, 21)
        Me.cmbTipoNegociacao.TabIndex = 387
        Me.cmbTipoNegociacao.Tag = "NR_TIPO_NEGOCIACAO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(99, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.TabIndex = 353
        Me.Label9.Tag = ""
        Me.Label9.Text = "Tipo de Negociação"
        '
        'txtObs
        '
        Me.txtObs.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtObs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObs.Location = New System.Drawing.Point(203, 206)
        Me.txtObs.MaxLength = 50
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(789, 21)
        Me.txtObs.TabIndex = 348
        Me.txtObs.Tag = "DS_OBS"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(134, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 349
        Me.Label6.Text = "Observação"
        '
        'btnVisualizarCopiaDocumentoIdentificacao
        '
        Me.btnVisualizarCopiaDocumentoIdentificacao.Location = New System.Drawing.Point(918, 231)
        Me.btnVisualizarCopiaDocumentoIdentificacao.Name = "btnVisualizarCopiaDocumentoIdentificacao"
        Me.btnVisualizarCopiaDocumentoIdentificacao.Size = New System.Drawing.Size(75, 23)
        Me.btnVisualizarCopiaDocumentoIdentificacao.TabIndex = 347
        Me.btnVisualizarCopiaDocumentoIdentificacao.Text = "Visualizar"
        Me.btnVisualizarCopiaDocumentoIdentificacao.UseVisualStyleBackColor = True
        '
        'btnVisualizarCopiaRegistro
        '
        Me.btnVisualizarCopiaRegistro.Location = New System.Drawing.Point(443, 232)
        Me.btnVisualizarCopiaRegistro.Name = "btnVisualizarCopiaRegistro"
        Me.btnVisualizarCopiaRegistro.Size = New System.Drawing.Size(75, 23)
        Me.btnVisualizarCopiaRegistro.TabIndex = 346
        Me.btnVisualizarCopiaRegistro.Text = "Visualizar"
        Me.btnVisualizarCopiaRegistro.UseVisualStyleBackColor = True
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(276, 19)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cliente.TabIndex = 345
        Me.lbl_Cliente.Tag = "CD_CLIENTE"
        Me.lbl_Cliente.Text = "000000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(538, 232)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 13)
        Me.Label3.TabIndex = 343
        Me.Label3.Tag = ""
        Me.Label3.Text = "Cópia do Documento Identificação"
        '
        'lblCaminhoCopiaIdentificacao
        '
        Me.lblCaminhoCopiaIdentificacao.AutoSize = True
        Me.lblCaminhoCopiaIdentificacao.Location = New System.Drawing.Point(541, 532)
        Me.lblCaminhoCopiaIdentificacao.Name = "lblCaminhoCopiaIdentificacao"
        Me.lblCaminhoCopiaIdentificacao.Size = New System.Drawing.Size(48, 13)
        Me.lblCaminhoCopiaIdentificacao.TabIndex = 340
        Me.lblCaminhoCopiaIdentificacao.Text = "Caminho"
        '
        'btnApagarCopiaIdentificacao
        '
        Me.btnApagarCopiaIdentificacao.Location = New System.Drawing.Point(755, 232)
        Me.btnApagarCopiaIdentificacao.Name = "btnApagarCopiaIdentificacao"
        Me.btnApagarCopiaIdentificacao.Size = New System.Drawing.Size(75, 23)
        Me.btnApagarCopiaIdentificacao.TabIndex = 341
        Me.btnApagarCopiaIdentificacao.Text = "Apagar"
        Me.btnApagarCopiaIdentificacao.UseVisualStyleBackColor = True
        '
        'img_Identificacao
        '
        Me.img_Identificacao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Identificacao.Location = New System.Drawing.Point(541, 261)
        Me.img_Identificacao.Name = "img_Identificacao"
        Me.img_Identificacao.Size = New System.Drawing.Size(450, 265)
        Me.img_Identificacao.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.img_Identificacao.TabIndex = 344
        Me.img_Identificacao.TabStop = False
        Me.img_Identificacao.Tag = "IM_COPIA_DOCUMENTO_IDENTIFICACAO"
        '
        'btnLocalizarCopiaIdentificacao
        '
        Me.btnLocalizarCopiaIdentificacao.Location = New System.Drawing.Point(837, 231)
        Me.btnLocalizarCopiaIdentificacao.Name = "btnLocalizarCopiaIdentificacao"
        Me.btnLocalizarCopiaIdentificacao.Size = New System.Drawing.Size(75, 23)
        Me.btnLocalizarCopiaIdentificacao.TabIndex = 342
        Me.btnLocalizarCopiaIdentificacao.Text = "Localizar"
        Me.btnLocalizarCopiaIdentificacao.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(67, 232)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(106, 13)
        Me.Label38.TabIndex = 338
        Me.Label38.Tag = ""
        Me.Label38.Text = "Cópia do Registro"
        '
        'lblCaminhoCopiaRegistro
        '
        Me.lblCaminhoCopiaRegistro.AutoSize = True
        Me.lblCaminhoCopiaRegistro.Location = New System.Drawing.Point(67, 532)
        Me.lblCaminhoCopiaRegistro.Name = "lblCaminhoCopiaRegistro"
        Me.lblCaminhoCopiaRegistro.Size = New System.Drawing.Size(48, 13)
        Me.lblCaminhoCopiaRegistro.TabIndex = 335
        Me.lblCaminhoCopiaRegistro.Text = "Caminho"
        '
        'btnApagarCopiaRegistro
        '
        Me.btnApagarCopiaRegistro.Location = New System.Drawing.Point(281, 232)
        Me.btnApagarCopiaRegistro.Name = "btnApagarCopiaRegistro"
        Me.btnApagarCopiaRegistro.Size = New System.Drawing.Size(75, 23)
        Me.btnApagarCopiaRegistro.TabIndex = 336
        Me.btnApagarCopiaRegistro.Text = "Apagar"
        Me.btnApagarCopiaRegistro.UseVisualStyleBackColor = True
        '
        'img_FotoRegistro
        '
        Me.img_FotoRegistro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_FotoRegistro.Location = New System.Drawing.Point(67, 261)
        Me.img_FotoRegistro.Name = "img_FotoRegistro"
        Me.img_FotoRegistro.Size = New System.Drawing.Size(450, 265)
        Me.img_FotoRegistro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.img_FotoRegistro.TabIndex = 339
        Me.img_FotoRegistro.TabStop = False
        Me.img_FotoRegistro.Tag = "IM_COPIA_REGISTRO"
        '
        'btnLocalizarCopiaRegistro
        '
        Me.btnLocalizarCopiaRegistro.Location = New System.Drawing.Point(362, 232)
        Me.btnLocalizarCopiaRegistro.Name = "btnLocalizarCopiaRegistro"
        Me.btnLocalizarCopiaRegistro.Size = New System.Drawing.Size(75, 23)
        Me.btnLocalizarCopiaRegistro.TabIndex = 337
        Me.btnLocalizarCopiaRegistro.Text = "Localizar"
        Me.btnLocalizarCopiaRegistro.UseVisualStyleBackColor = True
        '
        'txt_DataBaixaArmamento
        '
        Me.txt_DataBaixaArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataBaixaArmamento.Location = New System.Drawing.Point(203, 133)
        Me.txt_DataBaixaArmamento.Name = "txt_DataBaixaArmamento"
        Me.txt_DataBaixaArmamento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DataBaixaArmamento.TabIndex = 333
        Me.txt_DataBaixaArmamento.Tag = "DT_BAIXA_ARMAMENTO"
        Me.txt_DataBaixaArmamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(67, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(132, 13)
        Me.Label5.TabIndex = 334
        Me.Label5.Tag = ""
        Me.Label5.Text = "Data Baixa do Armamento"
        '
        'txt_DataValidadeRegistro
        '
        Me.txt_DataValidadeRegistro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataValidadeRegistro.Location = New System.Drawing.Point(203, 109)
        Me.txt_DataValidadeRegistro.Name = "txt_DataValidadeRegistro"
        Me.txt_DataValidadeRegistro.Size = New System.Drawing.Size(85, 21)
        Me.txt_DataValidadeRegistro.TabIndex = 331
        Me.txt_DataValidadeRegistro.Tag = "DT_VALIDADE_REGISTRO"
        Me.txt_DataValidadeRegistro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(83, 115)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(116, 13)
        Me.Label94.TabIndex = 332
        Me.Label94.Tag = ""
        Me.Label94.Text = "Data Validade Registro"
        '
        'lbl_NotaFiscal
        '
        Me.lbl_NotaFiscal.AutoSize = True
        Me.lbl_NotaFiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NotaFiscal.Location = New System.Drawing.Point(298, 190)
        Me.lbl_NotaFiscal.Name = "lbl_NotaFiscal"
        Me.lbl_NotaFiscal.Size = New System.Drawing.Size(79, 13)
        Me.lbl_NotaFiscal.TabIndex = 257
        Me.lbl_NotaFiscal.Tag = ""
        Me.lbl_NotaFiscal.Text = "NOTA FISCAL"
        '
        'btnNotaFiscal
        '
        Me.btnNotaFiscal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNotaFiscal.Location = New System.Drawing.Point(264, 181)
        Me.btnNotaFiscal.Name = "btnNotaFiscal"
        Me.btnNotaFiscal.Size = New System.Drawing.Size(25, 23)
        Me.btnNotaFiscal.TabIndex = 255
        Me.btnNotaFiscal.Tag = ""
        Me.btnNotaFiscal.Text = "..."
        Me.btnNotaFiscal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNotaFiscal.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(140, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 256
        Me.Label8.Text = "Nota Fiscal"
        '
        'txt_NotaFiscal
        '
        Me.txt_NotaFiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NotaFiscal.Location = New System.Drawing.Point(203, 182)
        Me.txt_NotaFiscal.MaxLength = 12
        Me.txt_NotaFiscal.Name = "txt_NotaFiscal"
        Me.txt_NotaFiscal.Size = New System.Drawing.Size(60, 21)
        Me.txt_NotaFiscal.TabIndex = 254
        Me.txt_NotaFiscal.Tag = "CD_NOTA"
        '
        'txt_NumeroRegistro
        '
        Me.txt_NumeroRegistro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NumeroRegistro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NumeroRegistro.Location = New System.Drawing.Point(203, 85)
        Me.txt_NumeroRegistro.MaxLength = 50
        Me.txt_NumeroRegistro.Name = "txt_NumeroRegistro"
        Me.txt_NumeroRegistro.Size = New System.Drawing.Size(480, 21)
        Me.txt_NumeroRegistro.TabIndex = 248
        Me.txt_NumeroRegistro.Tag = "DS_REGISTRO"
        '
        'lbDescricaoCategoria
        '
        Me.lbDescricaoCategoria.AutoSize = True
        Me.lbDescricaoCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoCategoria.Location = New System.Drawing.Point(112, 91)
        Me.lbDescricaoCategoria.Name = "lbDescricaoCategoria"
        Me.lbDescricaoCategoria.Size = New System.Drawing.Size(87, 13)
        Me.lbDescricaoCategoria.TabIndex = 249
        Me.lbDescricaoCategoria.Text = "Número Registro"
        '
        'lbl_Serie
        '
        Me.lbl_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie.Location = New System.Drawing.Point(394, 66)
        Me.lbl_Serie.Name = "lbl_Serie"
        Me.lbl_Serie.Size = New System.Drawing.Size(150, 13)
        Me.lbl_Serie.TabIndex = 247
        Me.lbl_Serie.Tag = ""
        Me.lbl_Serie.Text = "SERIE"
        '
        'btnSerie
        '
        Me.btnSerie.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSerie.Location = New System.Drawing.Point(364, 60)
        Me.btnSerie.Name = "btnSerie"
        Me.btnSerie.Size = New System.Drawing.Size(25, 23)
        Me.btnSerie.TabIndex = 245
        Me.btnSerie.Tag = ""
        Me.btnSerie.Text = "..."
        Me.btnSerie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSerie.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(100, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 246
        Me.Label4.Text = "Número de Série"
        '
        'txt_Serie
        '
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(203, 61)
        Me.txt_Serie.MaxLength = 20
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(160, 21)
        Me.txt_Serie.TabIndex = 244
        Me.txt_Serie.Tag = "NR_SERIE"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(298, 45)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 243
        Me.lbl_Produto.Tag = ""
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btnProduto
        '
        Me.btnProduto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProduto.Location = New System.Drawing.Point(264, 36)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(25, 23)
        Me.btnProduto.TabIndex = 4
        Me.btnProduto.Tag = ""
        Me.btnProduto.Text = "..."
        Me.btnProduto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProduto.UseVisualStyleBackColor = True
        '
        'txt_Codigo
        '
        Me.txt_Codigo.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Codigo.Enabled = False
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(203, 13)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 69
        Me.txt_Codigo.Tag = "CD_CODIGO"
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(151, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Código"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(147, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 228
        Me.Label2.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(203, 37)
        Me.txt_Produto.MaxLength = 12
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 1
        Me.txt_Produto.Tag = "CD_MATERIAL"
        '
        'frmRegistroArmamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1272, 839)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frmRegistroArmamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro de Armamento"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvRegistroArmamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBoxDocIdentificacaoSecundario.ResumeLayout(False)
        Me.GroupBoxDocIdentificacaoSecundario.PerformLayout()
        CType(Me.img_Identificacao_Secundario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_Identificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_FotoRegistro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Serie As System.Windows.Forms.Label
    Friend WithEvents btnSerie As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Serie As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_NumeroRegistro As System.Windows.Forms.TextBox
    Friend WithEvents lbDescricaoCategoria As System.Windows.Forms.Label
    Friend WithEvents lbl_NotaFiscal As System.Windows.Forms.Label
    Friend WithEvents btnNotaFiscal As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_NotaFiscal As System.Windows.Forms.TextBox
    Friend WithEvents txt_DataValidadeRegistro As System.Windows.Forms.TextBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txt_DataBaixaArmamento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCaminhoCopiaIdentificacao As System.Windows.Forms.Label
    Friend WithEvents btnApagarCopiaIdentificacao As System.Windows.Forms.Button
    Friend WithEvents img_Identificacao As System.Windows.Forms.PictureBox
    Friend WithEvents btnLocalizarCopiaIdentificacao As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lblCaminhoCopiaRegistro As System.Windows.Forms.Label
    Friend WithEvents btnApagarCopiaRegistro As System.Windows.Forms.Button
    Friend WithEvents img_FotoRegistro As System.Windows.Forms.PictureBox
    Friend WithEvents btnLocalizarCopiaRegistro As System.Windows.Forms.Button
    Friend WithEvents dgvRegistroArmamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_CODIGO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CATEGORIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CATEGORIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValidaRegistro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaixaArma As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotaFiscal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents btnVisualizarCopiaRegistro As System.Windows.Forms.Button
    Friend WithEvents btnVisualizarCopiaDocumentoIdentificacao As System.Windows.Forms.Button
    Friend WithEvents btnHistoricoAlteracoes As ToolStripButton
    Friend WithEvents txtObs As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbTipoNegociacao As ComboBox
    Friend WithEvents GroupBoxDocIdentificacaoSecundario As GroupBox
    Friend WithEvents btnVisualizarCopiaDocumentoIdentificacaoSecundario As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents lblCaminhoCopiaIdentificacaoSecundario As Label
    Friend WithEvents btnApagarCopiaIdentificacaoSecundario As Button
    Friend WithEvents img_Identificacao_Secundario As PictureBox
    Friend WithEvents btnLocalizarCopiaIdentificacaoSecundario As Button
End Class
