Partial Class frm_Eventos_Reforma_Tributaria
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Eventos_Reforma_Tributaria))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btnTransmitir = New System.Windows.Forms.ToolStripButton()
        Me.btnVisualizarXML = New System.Windows.Forms.ToolStripSplitButton()
        Me.XmlEventoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbIndicadorQuitacao = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.btnLancamento = New System.Windows.Forms.Button()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtProtocolo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtStatusEvento = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmbTipoLancamento = New System.Windows.Forms.ComboBox()
        Me.cmbAutorEvento = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbEvento = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtChaveNFE = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlCreditoPresumido = New System.Windows.Forms.Panel()
        Me.txtCodigoCreditoPresumido = New System.Windows.Forms.TextBox()
        Me.lblCreditoPresumido = New System.Windows.Forms.Label()
        Me.btnCreditoPresumido = New System.Windows.Forms.Button()
        Me.txtCreditoPresumido = New System.Windows.Forms.TextBox()
        Me.txtValorCreditoPresumidoCBS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaCreditoPresumidoCBS = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtValorCreditoPresumidoIBS = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtAliquotaCreditoPresumidoIBS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtBaseCreditoPresumido = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlDataPrevisaoEntrega = New System.Windows.Forms.Panel()
        Me.txtDataPrevisaoEntrega = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dgvItens = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ITEM_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CREDITO_PRESUMIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CREDITO_PRESUMIDO_IBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CREDITO_PRESUMIDO_IBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CREDITO_PRESUMIDO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CREDITO_PRESUMIDO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CREDITO_IBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CREDITO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlIndicadorDeQuitacao = New System.Windows.Forms.Panel()
        Me.pnlDadosCreditos = New System.Windows.Forms.Panel()
        Me.txtVlCreditoCbs = New System.Windows.Forms.TextBox()
        Me.txtVlCreditoIbs = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlDadosProduto = New System.Windows.Forms.Panel()
        Me.txtItemNFe = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblUnidade = New System.Windows.Forms.Label()
        Me.txtQuantidadeNota = New System.Windows.Forms.TextBox()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.txtVlUnitarioNota = New System.Windows.Forms.TextBox()
        Me.txtVlUnitario = New System.Windows.Forms.TextBox()
        Me.txtVlTotalNota = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtVlTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtVlCbs = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtVlIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnRemoverItem = New System.Windows.Forms.Button()
        Me.pnlBotoes = New System.Windows.Forms.Panel()
        Me.btnAtualizarItem = New System.Windows.Forms.Button()
        Me.pnlIndicadorAceitacao = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbIndicadorAceitacao = New System.Windows.Forms.ComboBox()
        Me.pnlDadosIBSCBS = New System.Windows.Forms.Panel()
        Me.txtVlIbsMunicipalNota = New System.Windows.Forms.TextBox()
        Me.txtVlIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtVlIbsEstadualNota = New System.Windows.Forms.TextBox()
        Me.txtVlImpostoSeletivoNota = New System.Windows.Forms.TextBox()
        Me.txtVlCbsNota = New System.Windows.Forms.TextBox()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.pnlRodape = New System.Windows.Forms.Panel()
        Me.pnlCancelamento = New System.Windows.Forms.Panel()
        Me.btnEventosCancelamento = New System.Windows.Forms.Button()
        Me.txtCodigoCancelamento = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlDadosQuantidades = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.pnlCreditoPresumido.SuspendLayout()
        Me.pnlDataPrevisaoEntrega.SuspendLayout()
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIndicadorDeQuitacao.SuspendLayout()
        Me.pnlDadosCreditos.SuspendLayout()
        Me.pnlDadosProduto.SuspendLayout()
        Me.pnlBotoes.SuspendLayout()
        Me.pnlIndicadorAceitacao.SuspendLayout()
        Me.pnlDadosIBSCBS.SuspendLayout()
        Me.pnlGrid.SuspendLayout()
        Me.pnlCancelamento.SuspendLayout()
        Me.pnlDadosQuantidades.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes, Me.btnTransmitir, Me.btnVisualizarXML})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1161, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Imprimir.Visible = False
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Visible = False
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "Informação da tabela"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btnTransmitir
        '
        Me.btnTransmitir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnTransmitir.Image = CType(resources.GetObject("btnTransmitir.Image"), System.Drawing.Image)
        Me.btnTransmitir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTransmitir.Name = "btnTransmitir"
        Me.btnTransmitir.Size = New System.Drawing.Size(23, 22)
        Me.btnTransmitir.Text = "Transmitir evento"
        '
        'btnVisualizarXML
        '
        Me.btnVisualizarXML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnVisualizarXML.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XmlEventoToolStripMenuItem})
        Me.btnVisualizarXML.Image = CType(resources.GetObject("btnVisualizarXML.Image"), System.Drawing.Image)
        Me.btnVisualizarXML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVisualizarXML.Name = "btnVisualizarXML"
        Me.btnVisualizarXML.Size = New System.Drawing.Size(32, 22)
        Me.btnVisualizarXML.Text = "Visualizar Xml do evento"
        '
        'XmlEventoToolStripMenuItem
        '
        Me.XmlEventoToolStripMenuItem.Name = "XmlEventoToolStripMenuItem"
        Me.XmlEventoToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.XmlEventoToolStripMenuItem.Text = "Visualizar Xml do Evento"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1161, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(243, 9)
        Me.txtCodigo.MaxLength = 8
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCodigo.Size = New System.Drawing.Size(85, 21)
        Me.txtCodigo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(192, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 221
        Me.Label1.Text = "Código"
        '
        'cmbIndicadorQuitacao
        '
        Me.cmbIndicadorQuitacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndicadorQuitacao.FormattingEnabled = True
        Me.cmbIndicadorQuitacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIndicadorQuitacao.Location = New System.Drawing.Point(243, 3)
        Me.cmbIndicadorQuitacao.Name = "cmbIndicadorQuitacao"
        Me.cmbIndicadorQuitacao.Size = New System.Drawing.Size(85, 21)
        Me.cmbIndicadorQuitacao.TabIndex = 232
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(106, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 231
        Me.Label2.Tag = ""
        Me.Label2.Text = "Indicador de Quitação"
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCabecalho.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCabecalho.Controls.Add(Me.btnLancamento)
        Me.pnlCabecalho.Controls.Add(Me.txtLancamento)
        Me.pnlCabecalho.Controls.Add(Me.Label13)
        Me.pnlCabecalho.Controls.Add(Me.txtProtocolo)
        Me.pnlCabecalho.Controls.Add(Me.Label4)
        Me.pnlCabecalho.Controls.Add(Me.txtStatusEvento)
        Me.pnlCabecalho.Controls.Add(Me.Label32)
        Me.pnlCabecalho.Controls.Add(Me.cmbTipoLancamento)
        Me.pnlCabecalho.Controls.Add(Me.cmbAutorEvento)
        Me.pnlCabecalho.Controls.Add(Me.Label3)
        Me.pnlCabecalho.Controls.Add(Me.cmbEvento)
        Me.pnlCabecalho.Controls.Add(Me.Label53)
        Me.pnlCabecalho.Controls.Add(Me.txtChaveNFE)
        Me.pnlCabecalho.Controls.Add(Me.Label31)
        Me.pnlCabecalho.Controls.Add(Me.Label43)
        Me.pnlCabecalho.Controls.Add(Me.txtStatus)
        Me.pnlCabecalho.Controls.Add(Me.Label24)
        Me.pnlCabecalho.Controls.Add(Me.lblStatus)
        Me.pnlCabecalho.Controls.Add(Me.txtCodigo)
        Me.pnlCabecalho.Controls.Add(Me.Label1)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 47)
        Me.pnlCabecalho.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(1161, 225)
        Me.pnlCabecalho.TabIndex = 0
        '
        'btnLancamento
        '
        Me.btnLancamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLancamento.Location = New System.Drawing.Point(330, 80)
        Me.btnLancamento.Name = "btnLancamento"
        Me.btnLancamento.Size = New System.Drawing.Size(25, 20)
        Me.btnLancamento.TabIndex = 238
        Me.btnLancamento.TabStop = False
        Me.btnLancamento.Text = "..."
        Me.btnLancamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLancamento.UseVisualStyleBackColor = True
        '
        'txtLancamento
        '
        Me.txtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(243, 81)
        Me.txtLancamento.MaxLength = 9
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.ReadOnly = True
        Me.txtLancamento.Size = New System.Drawing.Size(84, 21)
        Me.txtLancamento.TabIndex = 235
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(160, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 13)
        Me.Label13.TabIndex = 237
        Me.Label13.Text = "Lançamento"
        '
        'txtProtocolo
        '
        Me.txtProtocolo.BackColor = System.Drawing.SystemColors.Window
        Me.txtProtocolo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProtocolo.Location = New System.Drawing.Point(243, 201)
        Me.txtProtocolo.Name = "txtProtocolo"
        Me.txtProtocolo.ReadOnly = True
        Me.txtProtocolo.Size = New System.Drawing.Size(614, 21)
        Me.txtProtocolo.TabIndex = 233
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(134, 209)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 234
        Me.Label4.Text = "Protocolo Evento"
        '
        'txtStatusEvento
        '
        Me.txtStatusEvento.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatusEvento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatusEvento.Location = New System.Drawing.Point(243, 177)
        Me.txtStatusEvento.Name = "txtStatusEvento"
        Me.txtStatusEvento.ReadOnly = True
        Me.txtStatusEvento.Size = New System.Drawing.Size(614, 21)
        Me.txtStatusEvento.TabIndex = 233
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(151, 187)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 13)
        Me.Label32.TabIndex = 234
        Me.Label32.Text = "Status Evento"
        '
        'cmbTipoLancamento
        '
        Me.cmbTipoLancamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoLancamento.FormattingEnabled = True
        Me.cmbTipoLancamento.Items.AddRange(New Object() {"Selecione o tipo de lançamento...", "1 - Entrada", "2 - Saída"})
        Me.cmbTipoLancamento.Location = New System.Drawing.Point(243, 57)
        Me.cmbTipoLancamento.Name = "cmbTipoLancamento"
        Me.cmbTipoLancamento.Size = New System.Drawing.Size(215, 21)
        Me.cmbTipoLancamento.TabIndex = 232
        '
        'cmbAutorEvento
        '
        Me.cmbAutorEvento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutorEvento.FormattingEnabled = True
        Me.cmbAutorEvento.Items.AddRange(New Object() {"Selecione o Autor do Evento...", "1 - Empresa Emitente", "2 - Empresa destinatária", "3 - Empresa", "5 - Fisco", "6 - RFB", "8 - Empresa sucessora", "9 - Outros Órgãos."})
        Me.cmbAutorEvento.Location = New System.Drawing.Point(243, 153)
        Me.cmbAutorEvento.Name = "cmbAutorEvento"
        Me.cmbAutorEvento.Size = New System.Drawing.Size(215, 21)
        Me.cmbAutorEvento.TabIndex = 232
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(139, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 231
        Me.Label3.Tag = ""
        Me.Label3.Text = "Autor do Evento"
        '
        'cmbEvento
        '
        Me.cmbEvento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEvento.FormattingEnabled = True
        Me.cmbEvento.Items.AddRange(New Object() {"Selecione um tipo de evento...", "112110 - Informação de efetivo pagamento integral para liberar crédito presumido do adquirente", "112120 - Importação em ALC/ZFM não convertida em isenção.", "112130 - Perecimento, perda, roubo ou furto durante o transporte contratado pelo fornecedor.", "112140 - Fornecimento não realizado com pagamento antecipado.", "112150 - Atualização da Data de Previsão de Entrega.", "211110 - Solicitação de Apropriação de crédito presumido.", "211124 - Perecimento, perda, roubo ou furto durante o transporte contratado pelo adquirente.", "211128 - Aceite de débito na apuração por emissão de nota de crédito.", "211130 - Imobilização de Item.", "211140 - Solicitação de Apropriação de Crédito de Combustível.", "211150 - Solicitação de Apropriação de Crédito para bens e serviços que dependem de atividade do adquirente.", "212110 - Manifestação sobre Pedido de Transferência de Crédito de IBS em Operação de Sucessão.", "212120 - Manifestação sobre Pedido de Transferência de Crédito de CBS em Operação de Sucessão.", "110001 - Cancelamento de Evento."})
        Me.cmbEvento.Location = New System.Drawing.Point(243, 33)
        Me.cmbEvento.Name = "cmbEvento"
        Me.cmbEvento.Size = New System.Drawing.Size(614, 21)
        Me.cmbEvento.TabIndex = 232
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(188, 37)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(49, 13)
        Me.Label53.TabIndex = 231
        Me.Label53.Tag = ""
        Me.Label53.Text = "Evento "
        '
        'txtChaveNFE
        '
        Me.txtChaveNFE.BackColor = System.Drawing.SystemColors.Window
        Me.txtChaveNFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveNFE.Location = New System.Drawing.Point(243, 129)
        Me.txtChaveNFE.Name = "txtChaveNFE"
        Me.txtChaveNFE.ReadOnly = True
        Me.txtChaveNFE.Size = New System.Drawing.Size(614, 21)
        Me.txtChaveNFE.TabIndex = 227
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(173, 132)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 13)
        Me.Label31.TabIndex = 229
        Me.Label31.Text = "Chave NFE"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(178, 65)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(59, 13)
        Me.Label43.TabIndex = 230
        Me.Label43.Text = "Tipo NF-e"
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(243, 105)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(85, 21)
        Me.txtStatus.TabIndex = 222
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(193, 109)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 224
        Me.Label24.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(340, 108)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(51, 13)
        Me.lblStatus.TabIndex = 223
        Me.lblStatus.Text = "STATUS"
        '
        'pnlCreditoPresumido
        '
        Me.pnlCreditoPresumido.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCreditoPresumido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCreditoPresumido.Controls.Add(Me.txtCodigoCreditoPresumido)
        Me.pnlCreditoPresumido.Controls.Add(Me.lblCreditoPresumido)
        Me.pnlCreditoPresumido.Controls.Add(Me.btnCreditoPresumido)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtCreditoPresumido)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtValorCreditoPresumidoCBS)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtAliquotaCreditoPresumidoCBS)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label25)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtValorCreditoPresumidoIBS)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label23)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtAliquotaCreditoPresumidoIBS)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label22)
        Me.pnlCreditoPresumido.Controls.Add(Me.txtBaseCreditoPresumido)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label21)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label17)
        Me.pnlCreditoPresumido.Controls.Add(Me.Label18)
        Me.pnlCreditoPresumido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCreditoPresumido.Location = New System.Drawing.Point(0, 505)
        Me.pnlCreditoPresumido.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCreditoPresumido.Name = "pnlCreditoPresumido"
        Me.pnlCreditoPresumido.Size = New System.Drawing.Size(1161, 145)
        Me.pnlCreditoPresumido.TabIndex = 282
        '
        'txtCodigoCreditoPresumido
        '
        Me.txtCodigoCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCreditoPresumido.Location = New System.Drawing.Point(500, 5)
        Me.txtCodigoCreditoPresumido.Name = "txtCodigoCreditoPresumido"
        Me.txtCodigoCreditoPresumido.Size = New System.Drawing.Size(25, 21)
        Me.txtCodigoCreditoPresumido.TabIndex = 284
        Me.txtCodigoCreditoPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCodigoCreditoPresumido.Visible = False
        '
        'lblCreditoPresumido
        '
        Me.lblCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreditoPresumido.Location = New System.Drawing.Point(365, 8)
        Me.lblCreditoPresumido.Name = "lblCreditoPresumido"
        Me.lblCreditoPresumido.Size = New System.Drawing.Size(1003, 15)
        Me.lblCreditoPresumido.TabIndex = 283
        Me.lblCreditoPresumido.Text = "CRÉDITO PRESUMIDO"
        '
        'btnCreditoPresumido
        '
        Me.btnCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreditoPresumido.Location = New System.Drawing.Point(333, 3)
        Me.btnCreditoPresumido.Name = "btnCreditoPresumido"
        Me.btnCreditoPresumido.Size = New System.Drawing.Size(26, 22)
        Me.btnCreditoPresumido.TabIndex = 282
        Me.btnCreditoPresumido.TabStop = False
        Me.btnCreditoPresumido.Text = "..."
        Me.btnCreditoPresumido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCreditoPresumido.UseVisualStyleBackColor = True
        '
        'txtCreditoPresumido
        '
        Me.txtCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditoPresumido.Location = New System.Drawing.Point(243, 3)
        Me.txtCreditoPresumido.Name = "txtCreditoPresumido"
        Me.txtCreditoPresumido.Size = New System.Drawing.Size(86, 21)
        Me.txtCreditoPresumido.TabIndex = 279
        Me.txtCreditoPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValorCreditoPresumidoCBS
        '
        Me.txtValorCreditoPresumidoCBS.BackColor = System.Drawing.SystemColors.Window
        Me.txtValorCreditoPresumidoCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCreditoPresumidoCBS.Location = New System.Drawing.Point(243, 120)
        Me.txtValorCreditoPresumidoCBS.Name = "txtValorCreditoPresumidoCBS"
        Me.txtValorCreditoPresumidoCBS.ReadOnly = True
        Me.txtValorCreditoPresumidoCBS.Size = New System.Drawing.Size(86, 21)
        Me.txtValorCreditoPresumidoCBS.TabIndex = 279
        Me.txtValorCreditoPresumidoCBS.Text = "0,00"
        Me.txtValorCreditoPresumidoCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaCreditoPresumidoCBS
        '
        Me.txtAliquotaCreditoPresumidoCBS.BackColor = System.Drawing.SystemColors.Window
        Me.txtAliquotaCreditoPresumidoCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaCreditoPresumidoCBS.Location = New System.Drawing.Point(243, 96)
        Me.txtAliquotaCreditoPresumidoCBS.Name = "txtAliquotaCreditoPresumidoCBS"
        Me.txtAliquotaCreditoPresumidoCBS.ReadOnly = True
        Me.txtAliquotaCreditoPresumidoCBS.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaCreditoPresumidoCBS.TabIndex = 279
        Me.txtAliquotaCreditoPresumidoCBS.Text = "0,00"
        Me.txtAliquotaCreditoPresumidoCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(160, 128)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 13)
        Me.Label25.TabIndex = 280
        Me.Label25.Text = "Valor CP CBS"
        '
        'txtValorCreditoPresumidoIBS
        '
        Me.txtValorCreditoPresumidoIBS.BackColor = System.Drawing.SystemColors.Window
        Me.txtValorCreditoPresumidoIBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCreditoPresumidoIBS.Location = New System.Drawing.Point(243, 72)
        Me.txtValorCreditoPresumidoIBS.Name = "txtValorCreditoPresumidoIBS"
        Me.txtValorCreditoPresumidoIBS.ReadOnly = True
        Me.txtValorCreditoPresumidoIBS.Size = New System.Drawing.Size(86, 21)
        Me.txtValorCreditoPresumidoIBS.TabIndex = 279
        Me.txtValorCreditoPresumidoIBS.Text = "0,00"
        Me.txtValorCreditoPresumidoIBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(142, 104)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 13)
        Me.Label23.TabIndex = 280
        Me.Label23.Text = "Aliquota CP CBS"
        '
        'txtAliquotaCreditoPresumidoIBS
        '
        Me.txtAliquotaCreditoPresumidoIBS.BackColor = System.Drawing.SystemColors.Window
        Me.txtAliquotaCreditoPresumidoIBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaCreditoPresumidoIBS.Location = New System.Drawing.Point(243, 48)
        Me.txtAliquotaCreditoPresumidoIBS.Name = "txtAliquotaCreditoPresumidoIBS"
        Me.txtAliquotaCreditoPresumidoIBS.ReadOnly = True
        Me.txtAliquotaCreditoPresumidoIBS.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaCreditoPresumidoIBS.TabIndex = 279
        Me.txtAliquotaCreditoPresumidoIBS.Text = "0,00"
        Me.txtAliquotaCreditoPresumidoIBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(162, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 13)
        Me.Label22.TabIndex = 280
        Me.Label22.Text = "Valor CP IBS"
        '
        'txtBaseCreditoPresumido
        '
        Me.txtBaseCreditoPresumido.BackColor = System.Drawing.SystemColors.Window
        Me.txtBaseCreditoPresumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaseCreditoPresumido.Location = New System.Drawing.Point(243, 26)
        Me.txtBaseCreditoPresumido.Name = "txtBaseCreditoPresumido"
        Me.txtBaseCreditoPresumido.ReadOnly = True
        Me.txtBaseCreditoPresumido.Size = New System.Drawing.Size(86, 21)
        Me.txtBaseCreditoPresumido.TabIndex = 279
        Me.txtBaseCreditoPresumido.Text = "0,00"
        Me.txtBaseCreditoPresumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(144, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(93, 13)
        Me.Label21.TabIndex = 280
        Me.Label21.Text = "Aliquota CP IBS"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(126, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(111, 13)
        Me.Label17.TabIndex = 278
        Me.Label17.Text = "Credito Presumido"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(183, 34)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 13)
        Me.Label18.TabIndex = 280
        Me.Label18.Text = "Base CP."
        '
        'pnlDataPrevisaoEntrega
        '
        Me.pnlDataPrevisaoEntrega.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDataPrevisaoEntrega.Controls.Add(Me.txtDataPrevisaoEntrega)
        Me.pnlDataPrevisaoEntrega.Controls.Add(Me.Label16)
        Me.pnlDataPrevisaoEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataPrevisaoEntrega.Location = New System.Drawing.Point(0, 325)
        Me.pnlDataPrevisaoEntrega.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDataPrevisaoEntrega.Name = "pnlDataPrevisaoEntrega"
        Me.pnlDataPrevisaoEntrega.Size = New System.Drawing.Size(1161, 27)
        Me.pnlDataPrevisaoEntrega.TabIndex = 240
        '
        'txtDataPrevisaoEntrega
        '
        Me.txtDataPrevisaoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataPrevisaoEntrega.Location = New System.Drawing.Point(243, 4)
        Me.txtDataPrevisaoEntrega.Name = "txtDataPrevisaoEntrega"
        Me.txtDataPrevisaoEntrega.Size = New System.Drawing.Size(86, 21)
        Me.txtDataPrevisaoEntrega.TabIndex = 232
        Me.txtDataPrevisaoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(70, 9)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(167, 13)
        Me.Label16.TabIndex = 231
        Me.Label16.Tag = ""
        Me.Label16.Text = "Data de Previsão de Entrega"
        '
        'dgvItens
        '
        Me.dgvItens.AllowUserToAddRows = False
        Me.dgvItens.AllowUserToDeleteRows = False
        Me.dgvItens.AllowUserToOrderColumns = True
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvItens.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvItens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvItens.BackgroundColor = System.Drawing.Color.White
        Me.dgvItens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.NR_ITEM, Me.NR_ITEM_NFE, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.CD_CME, Me.DS_CME, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_IMPOSTO_SELETIVO, Me.VL_IBS_MUNICIPAL, Me.VL_IBS_ESTADUAL, Me.VL_CBS, Me.VL_PRODUTO, Me.VL_TOTAL, Me.CD_CREDITO_PRESUMIDO, Me.VL_BASE_CREDITO_PRESUMIDO_IBS, Me.VL_CREDITO_PRESUMIDO_IBS, Me.VL_BASE_CREDITO_PRESUMIDO_CBS, Me.VL_CREDITO_PRESUMIDO_CBS, Me.VL_CREDITO_IBS, Me.VL_CREDITO_CBS, Me.NR_QUANTIDADE_NOTA, Me.VL_UNITARIO_NOTA, Me.VL_TOTAL_NOTA, Me.VL_CBS_NOTA, Me.VL_IBS_ESTADUAL_NOTA, Me.VL_IBS_MUNICIPAL_NOTA, Me.VL_IMPOSTO_SELETIVO_NOTA, Me.VL_BASE_CREDITO_PRESUMIDO_NOTA})
        Me.dgvItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvItens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvItens.Location = New System.Drawing.Point(0, 0)
        Me.dgvItens.MultiSelect = False
        Me.dgvItens.Name = "dgvItens"
        Me.dgvItens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvItens.RowHeadersWidth = 5
        Me.dgvItens.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvItens.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvItens.RowTemplate.Height = 16
        Me.dgvItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItens.Size = New System.Drawing.Size(1159, 71)
        Me.dgvItens.TabIndex = 278
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'NR_ITEM
        '
        Me.NR_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ITEM.DataPropertyName = "NR_ITEM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ITEM.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_ITEM.FillWeight = 47.70442!
        Me.NR_ITEM.HeaderText = "Item"
        Me.NR_ITEM.Name = "NR_ITEM"
        Me.NR_ITEM.Width = 40
        '
        'NR_ITEM_NFE
        '
        Me.NR_ITEM_NFE.DataPropertyName = "NR_ITEM_NFE"
        Me.NR_ITEM_NFE.HeaderText = "Item Nota"
        Me.NR_ITEM_NFE.Name = "NR_ITEM_NFE"
        Me.NR_ITEM_NFE.Width = 80
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 60
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Visible = False
        Me.CD_IDENTIFICACAO.Width = 110
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 200
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "UN"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 35
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_CME.FillWeight = 90.29113!
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Visible = False
        Me.CD_CME.Width = 40
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_CME.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_CME.FillWeight = 83.60603!
        Me.DS_CME.HeaderText = "Natureza"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Visible = False
        Me.DS_CME.Width = 175
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_IMPOSTO_SELETIVO
        '
        Me.VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.VL_IMPOSTO_SELETIVO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imposto Seletivo"
        Me.VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.Visible = False
        Me.VL_IMPOSTO_SELETIVO.Width = 127
        '
        'VL_IBS_MUNICIPAL
        '
        Me.VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.VL_IBS_MUNICIPAL.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        Me.VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.Width = 109
        '
        'VL_IBS_ESTADUAL
        '
        Me.VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.VL_IBS_ESTADUAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        Me.VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.Width = 107
        '
        'VL_CBS
        '
        Me.VL_CBS.DataPropertyName = "VL_CBS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.VL_CBS.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_CBS.HeaderText = "Vl. CBS"
        Me.VL_CBS.Name = "VL_CBS"
        Me.VL_CBS.Width = 66
        '
        'VL_PRODUTO
        '
        Me.VL_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PRODUTO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PRODUTO.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_PRODUTO.HeaderText = "Vl. Produto"
        Me.VL_PRODUTO.Name = "VL_PRODUTO"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 71
        '
        'CD_CREDITO_PRESUMIDO
        '
        Me.CD_CREDITO_PRESUMIDO.DataPropertyName = "CD_CREDITO_PRESUMIDO"
        Me.CD_CREDITO_PRESUMIDO.HeaderText = "Créd. Presumido"
        Me.CD_CREDITO_PRESUMIDO.Name = "CD_CREDITO_PRESUMIDO"
        Me.CD_CREDITO_PRESUMIDO.Visible = False
        Me.CD_CREDITO_PRESUMIDO.Width = 111
        '
        'VL_BASE_CREDITO_PRESUMIDO_IBS
        '
        Me.VL_BASE_CREDITO_PRESUMIDO_IBS.DataPropertyName = "VL_BASE_CREDITO_PRESUMIDO_IBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_IBS.HeaderText = "Base Cred. Pres. IBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_IBS.Name = "VL_BASE_CREDITO_PRESUMIDO_IBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_IBS.Width = 132
        '
        'VL_CREDITO_PRESUMIDO_IBS
        '
        Me.VL_CREDITO_PRESUMIDO_IBS.DataPropertyName = "VL_CREDITO_PRESUMIDO_IBS"
        Me.VL_CREDITO_PRESUMIDO_IBS.HeaderText = "Vl. Cred. Pres. IBS"
        Me.VL_CREDITO_PRESUMIDO_IBS.Name = "VL_CREDITO_PRESUMIDO_IBS"
        Me.VL_CREDITO_PRESUMIDO_IBS.Width = 121
        '
        'VL_BASE_CREDITO_PRESUMIDO_CBS
        '
        Me.VL_BASE_CREDITO_PRESUMIDO_CBS.DataPropertyName = "VL_BASE_CREDITO_PRESUMIDO_CBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_CBS.HeaderText = "Base Cred. Pres. CBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_CBS.Name = "VL_BASE_CREDITO_PRESUMIDO_CBS"
        Me.VL_BASE_CREDITO_PRESUMIDO_CBS.Width = 135
        '
        'VL_CREDITO_PRESUMIDO_CBS
        '
        Me.VL_CREDITO_PRESUMIDO_CBS.DataPropertyName = "VL_CREDITO_PRESUMIDO_CBS"
        Me.VL_CREDITO_PRESUMIDO_CBS.HeaderText = "Vl. Cred. Pres. CBS"
        Me.VL_CREDITO_PRESUMIDO_CBS.Name = "VL_CREDITO_PRESUMIDO_CBS"
        Me.VL_CREDITO_PRESUMIDO_CBS.Width = 124
        '
        'VL_CREDITO_IBS
        '
        Me.VL_CREDITO_IBS.DataPropertyName = "VL_CREDITO_IBS"
        Me.VL_CREDITO_IBS.HeaderText = "Vl. Crédito IBS"
        Me.VL_CREDITO_IBS.Name = "VL_CREDITO_IBS"
        Me.VL_CREDITO_IBS.Width = 101
        '
        'VL_CREDITO_CBS
        '
        Me.VL_CREDITO_CBS.DataPropertyName = "VL_CREDITO_CBS"
        Me.VL_CREDITO_CBS.HeaderText = "Vl. Crédito CBS"
        Me.VL_CREDITO_CBS.Name = "VL_CREDITO_CBS"
        Me.VL_CREDITO_CBS.Width = 104
        '
        'NR_QUANTIDADE_NOTA
        '
        Me.NR_QUANTIDADE_NOTA.DataPropertyName = "NR_QUANTIDADE_NOTA"
        Me.NR_QUANTIDADE_NOTA.HeaderText = "NR_QUANTIDADE_NOTA"
        Me.NR_QUANTIDADE_NOTA.Name = "NR_QUANTIDADE_NOTA"
        Me.NR_QUANTIDADE_NOTA.Visible = False
        Me.NR_QUANTIDADE_NOTA.Width = 152
        '
        'VL_UNITARIO_NOTA
        '
        Me.VL_UNITARIO_NOTA.DataPropertyName = "VL_UNITARIO_NOTA"
        Me.VL_UNITARIO_NOTA.HeaderText = "VL_UNITARIO_NOTA"
        Me.VL_UNITARIO_NOTA.Name = "VL_UNITARIO_NOTA"
        Me.VL_UNITARIO_NOTA.Visible = False
        Me.VL_UNITARIO_NOTA.Width = 133
        '
        'VL_TOTAL_NOTA
        '
        Me.VL_TOTAL_NOTA.DataPropertyName = "VL_TOTAL_NOTA"
        Me.VL_TOTAL_NOTA.HeaderText = "VL_TOTAL_NOTA"
        Me.VL_TOTAL_NOTA.Name = "VL_TOTAL_NOTA"
        Me.VL_TOTAL_NOTA.Visible = False
        Me.VL_TOTAL_NOTA.Width = 115
        '
        'VL_CBS_NOTA
        '
        Me.VL_CBS_NOTA.DataPropertyName = "VL_CBS_NOTA"
        Me.VL_CBS_NOTA.HeaderText = "VL_CBS_NOTA"
        Me.VL_CBS_NOTA.Name = "VL_CBS_NOTA"
        Me.VL_CBS_NOTA.Visible = False
        Me.VL_CBS_NOTA.Width = 102
        '
        'VL_IBS_ESTADUAL_NOTA
        '
        Me.VL_IBS_ESTADUAL_NOTA.DataPropertyName = "VL_IBS_ESTADUAL_NOTA"
        Me.VL_IBS_ESTADUAL_NOTA.HeaderText = "VL_IBS_ESTADUAL_NOTA"
        Me.VL_IBS_ESTADUAL_NOTA.Name = "VL_IBS_ESTADUAL_NOTA"
        Me.VL_IBS_ESTADUAL_NOTA.Visible = False
        Me.VL_IBS_ESTADUAL_NOTA.Width = 156
        '
        'VL_IBS_MUNICIPAL_NOTA
        '
        Me.VL_IBS_MUNICIPAL_NOTA.DataPropertyName = "VL_IBS_MUNICIPAL_NOTA"
        Me.VL_IBS_MUNICIPAL_NOTA.HeaderText = "VL_IBS_MUNICIPAL_NOTA"
        Me.VL_IBS_MUNICIPAL_NOTA.Name = "VL_IBS_MUNICIPAL_NOTA"
        Me.VL_IBS_MUNICIPAL_NOTA.Visible = False
        Me.VL_IBS_MUNICIPAL_NOTA.Width = 160
        '
        'VL_IMPOSTO_SELETIVO_NOTA
        '
        Me.VL_IMPOSTO_SELETIVO_NOTA.DataPropertyName = "VL_IMPOSTO_SELETIVO_NOTA"
        Me.VL_IMPOSTO_SELETIVO_NOTA.HeaderText = "VL_IMPOSTO_SELETIVO_NOTA"
        Me.VL_IMPOSTO_SELETIVO_NOTA.Name = "VL_IMPOSTO_SELETIVO_NOTA"
        Me.VL_IMPOSTO_SELETIVO_NOTA.Visible = False
        Me.VL_IMPOSTO_SELETIVO_NOTA.Width = 182
        '
        'VL_BASE_CREDITO_PRESUMIDO_NOTA
        '
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA.DataPropertyName = "VL_BASE_CREDITO_PRESUMIDO_NOTA"
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA.HeaderText = "VL_BASE_CREDITO_PRESUMIDO_NOTA"
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA.Name = "VL_BASE_CREDITO_PRESUMIDO_NOTA"
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA.Visible = False
        Me.VL_BASE_CREDITO_PRESUMIDO_NOTA.Width = 224
        '
        'pnlIndicadorDeQuitacao
        '
        Me.pnlIndicadorDeQuitacao.BackColor = System.Drawing.SystemColors.Control
        Me.pnlIndicadorDeQuitacao.Controls.Add(Me.Label2)
        Me.pnlIndicadorDeQuitacao.Controls.Add(Me.cmbIndicadorQuitacao)
        Me.pnlIndicadorDeQuitacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIndicadorDeQuitacao.Location = New System.Drawing.Point(0, 272)
        Me.pnlIndicadorDeQuitacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlIndicadorDeQuitacao.Name = "pnlIndicadorDeQuitacao"
        Me.pnlIndicadorDeQuitacao.Size = New System.Drawing.Size(1161, 26)
        Me.pnlIndicadorDeQuitacao.TabIndex = 14
        '
        'pnlDadosCreditos
        '
        Me.pnlDadosCreditos.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDadosCreditos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDadosCreditos.Controls.Add(Me.txtVlCreditoCbs)
        Me.pnlDadosCreditos.Controls.Add(Me.txtVlCreditoIbs)
        Me.pnlDadosCreditos.Controls.Add(Me.Label11)
        Me.pnlDadosCreditos.Controls.Add(Me.Label14)
        Me.pnlDadosCreditos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosCreditos.Location = New System.Drawing.Point(0, 721)
        Me.pnlDadosCreditos.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDadosCreditos.Name = "pnlDadosCreditos"
        Me.pnlDadosCreditos.Size = New System.Drawing.Size(1161, 49)
        Me.pnlDadosCreditos.TabIndex = 281
        '
        'txtVlCreditoCbs
        '
        Me.txtVlCreditoCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlCreditoCbs.Location = New System.Drawing.Point(243, 25)
        Me.txtVlCreditoCbs.Name = "txtVlCreditoCbs"
        Me.txtVlCreditoCbs.Size = New System.Drawing.Size(86, 21)
        Me.txtVlCreditoCbs.TabIndex = 279
        Me.txtVlCreditoCbs.Text = "0,00"
        Me.txtVlCreditoCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVlCreditoIbs
        '
        Me.txtVlCreditoIbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlCreditoIbs.Location = New System.Drawing.Point(243, 2)
        Me.txtVlCreditoIbs.Name = "txtVlCreditoIbs"
        Me.txtVlCreditoIbs.Size = New System.Drawing.Size(86, 21)
        Me.txtVlCreditoIbs.TabIndex = 277
        Me.txtVlCreditoIbs.Text = "0,00"
        Me.txtVlCreditoIbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(151, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 13)
        Me.Label11.TabIndex = 278
        Me.Label11.Text = "Vl. Crédito IBS"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(149, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 13)
        Me.Label14.TabIndex = 280
        Me.Label14.Text = "Vl. Crédito CBS"
        '
        'pnlDadosProduto
        '
        Me.pnlDadosProduto.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDadosProduto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDadosProduto.Controls.Add(Me.txtItemNFe)
        Me.pnlDadosProduto.Controls.Add(Me.txtId)
        Me.pnlDadosProduto.Controls.Add(Me.txtItem)
        Me.pnlDadosProduto.Controls.Add(Me.lblProduto)
        Me.pnlDadosProduto.Controls.Add(Me.txtProduto)
        Me.pnlDadosProduto.Controls.Add(Me.Label6)
        Me.pnlDadosProduto.Controls.Add(Me.Label7)
        Me.pnlDadosProduto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosProduto.Location = New System.Drawing.Point(0, 380)
        Me.pnlDadosProduto.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDadosProduto.Name = "pnlDadosProduto"
        Me.pnlDadosProduto.Size = New System.Drawing.Size(1161, 52)
        Me.pnlDadosProduto.TabIndex = 281
        '
        'txtItemNFe
        '
        Me.txtItemNFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemNFe.Location = New System.Drawing.Point(373, 3)
        Me.txtItemNFe.MaxLength = 8
        Me.txtItemNFe.Name = "txtItemNFe"
        Me.txtItemNFe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItemNFe.Size = New System.Drawing.Size(32, 21)
        Me.txtItemNFe.TabIndex = 270
        Me.txtItemNFe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtItemNFe.Visible = False
        '
        'txtId
        '
        Me.txtId.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtId.Location = New System.Drawing.Point(335, 3)
        Me.txtId.MaxLength = 8
        Me.txtId.Name = "txtId"
        Me.txtId.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtId.Size = New System.Drawing.Size(32, 21)
        Me.txtId.TabIndex = 270
        Me.txtId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtId.Visible = False
        '
        'txtItem
        '
        Me.txtItem.BackColor = System.Drawing.SystemColors.Window
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(243, 3)
        Me.txtItem.MaxLength = 8
        Me.txtItem.Name = "txtItem"
        Me.txtItem.ReadOnly = True
        Me.txtItem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItem.Size = New System.Drawing.Size(85, 21)
        Me.txtItem.TabIndex = 270
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduto.Location = New System.Drawing.Point(332, 35)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(61, 13)
        Me.lblProduto.TabIndex = 272
        Me.lblProduto.Text = "PRODUTO"
        '
        'txtProduto
        '
        Me.txtProduto.BackColor = System.Drawing.SystemColors.Window
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(243, 27)
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.ReadOnly = True
        Me.txtProduto.Size = New System.Drawing.Size(85, 21)
        Me.txtProduto.TabIndex = 271
        Me.txtProduto.TabStop = False
        Me.txtProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(185, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 275
        Me.Label6.Text = "Produto"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(202, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 275
        Me.Label7.Text = "Item"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(165, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 275
        Me.Label5.Text = "Quantidade"
        '
        'lblUnidade
        '
        Me.lblUnidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidade.Location = New System.Drawing.Point(332, 6)
        Me.lblUnidade.Name = "lblUnidade"
        Me.lblUnidade.Size = New System.Drawing.Size(61, 13)
        Me.lblUnidade.TabIndex = 276
        Me.lblUnidade.Text = "UNIDADE"
        '
        'txtQuantidadeNota
        '
        Me.txtQuantidadeNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeNota.Location = New System.Drawing.Point(416, -1)
        Me.txtQuantidadeNota.Name = "txtQuantidadeNota"
        Me.txtQuantidadeNota.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidadeNota.TabIndex = 274
        Me.txtQuantidadeNota.Text = "0,00"
        Me.txtQuantidadeNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuantidadeNota.Visible = False
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(243, 3)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidade.TabIndex = 274
        Me.txtQuantidade.Text = "0,00"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVlUnitarioNota
        '
        Me.txtVlUnitarioNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlUnitarioNota.Location = New System.Drawing.Point(417, 22)
        Me.txtVlUnitarioNota.Name = "txtVlUnitarioNota"
        Me.txtVlUnitarioNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlUnitarioNota.TabIndex = 277
        Me.txtVlUnitarioNota.Text = "0,00"
        Me.txtVlUnitarioNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlUnitarioNota.Visible = False
        '
        'txtVlUnitario
        '
        Me.txtVlUnitario.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlUnitario.Location = New System.Drawing.Point(243, 26)
        Me.txtVlUnitario.Name = "txtVlUnitario"
        Me.txtVlUnitario.ReadOnly = True
        Me.txtVlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txtVlUnitario.TabIndex = 277
        Me.txtVlUnitario.TabStop = False
        Me.txtVlUnitario.Text = "0,00"
        Me.txtVlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVlTotalNota
        '
        Me.txtVlTotalNota.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlTotalNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlTotalNota.Location = New System.Drawing.Point(417, 46)
        Me.txtVlTotalNota.Name = "txtVlTotalNota"
        Me.txtVlTotalNota.ReadOnly = True
        Me.txtVlTotalNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlTotalNota.TabIndex = 279
        Me.txtVlTotalNota.Text = "0,00"
        Me.txtVlTotalNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlTotalNota.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(169, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 278
        Me.Label10.Text = "Vl. Unitário"
        '
        'txtVlTotal
        '
        Me.txtVlTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlTotal.Location = New System.Drawing.Point(243, 50)
        Me.txtVlTotal.Name = "txtVlTotal"
        Me.txtVlTotal.ReadOnly = True
        Me.txtVlTotal.Size = New System.Drawing.Size(86, 21)
        Me.txtVlTotal.TabIndex = 279
        Me.txtVlTotal.TabStop = False
        Me.txtVlTotal.Text = "0,00"
        Me.txtVlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(154, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 280
        Me.Label12.Text = "Vl. Total Item"
        '
        'txtVlCbs
        '
        Me.txtVlCbs.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlCbs.Location = New System.Drawing.Point(243, 47)
        Me.txtVlCbs.Name = "txtVlCbs"
        Me.txtVlCbs.ReadOnly = True
        Me.txtVlCbs.Size = New System.Drawing.Size(86, 21)
        Me.txtVlCbs.TabIndex = 279
        Me.txtVlCbs.Text = "0,00"
        Me.txtVlCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(193, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 280
        Me.Label9.Text = "Vl. CBS"
        '
        'txtVlIbsEstadual
        '
        Me.txtVlIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlIbsEstadual.Location = New System.Drawing.Point(243, 1)
        Me.txtVlIbsEstadual.Name = "txtVlIbsEstadual"
        Me.txtVlIbsEstadual.ReadOnly = True
        Me.txtVlIbsEstadual.Size = New System.Drawing.Size(86, 21)
        Me.txtVlIbsEstadual.TabIndex = 277
        Me.txtVlIbsEstadual.Text = "0,00"
        Me.txtVlIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(144, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 13)
        Me.Label8.TabIndex = 278
        Me.Label8.Text = "Vl. IBS Estadual"
        '
        'btnRemoverItem
        '
        Me.btnRemoverItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoverItem.Location = New System.Drawing.Point(373, 1)
        Me.btnRemoverItem.Name = "btnRemoverItem"
        Me.btnRemoverItem.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoverItem.TabIndex = 261
        Me.btnRemoverItem.Text = "Remover Item"
        Me.btnRemoverItem.UseVisualStyleBackColor = True
        '
        'pnlBotoes
        '
        Me.pnlBotoes.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBotoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBotoes.Controls.Add(Me.btnRemoverItem)
        Me.pnlBotoes.Controls.Add(Me.btnAtualizarItem)
        Me.pnlBotoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBotoes.Location = New System.Drawing.Point(0, 770)
        Me.pnlBotoes.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBotoes.Name = "pnlBotoes"
        Me.pnlBotoes.Size = New System.Drawing.Size(1161, 28)
        Me.pnlBotoes.TabIndex = 281
        '
        'btnAtualizarItem
        '
        Me.btnAtualizarItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtualizarItem.Location = New System.Drawing.Point(243, 2)
        Me.btnAtualizarItem.Name = "btnAtualizarItem"
        Me.btnAtualizarItem.Size = New System.Drawing.Size(115, 23)
        Me.btnAtualizarItem.TabIndex = 261
        Me.btnAtualizarItem.Text = "Atualizar item"
        Me.btnAtualizarItem.UseVisualStyleBackColor = True
        '
        'pnlIndicadorAceitacao
        '
        Me.pnlIndicadorAceitacao.BackColor = System.Drawing.SystemColors.Control
        Me.pnlIndicadorAceitacao.Controls.Add(Me.Label15)
        Me.pnlIndicadorAceitacao.Controls.Add(Me.cmbIndicadorAceitacao)
        Me.pnlIndicadorAceitacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIndicadorAceitacao.Location = New System.Drawing.Point(0, 298)
        Me.pnlIndicadorAceitacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlIndicadorAceitacao.Name = "pnlIndicadorAceitacao"
        Me.pnlIndicadorAceitacao.Size = New System.Drawing.Size(1161, 27)
        Me.pnlIndicadorAceitacao.TabIndex = 239
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(100, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(137, 13)
        Me.Label15.TabIndex = 231
        Me.Label15.Tag = ""
        Me.Label15.Text = "Indicador de Aceitação"
        '
        'cmbIndicadorAceitacao
        '
        Me.cmbIndicadorAceitacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndicadorAceitacao.FormattingEnabled = True
        Me.cmbIndicadorAceitacao.Items.AddRange(New Object() {"Não Aceite", "Aceite"})
        Me.cmbIndicadorAceitacao.Location = New System.Drawing.Point(243, 4)
        Me.cmbIndicadorAceitacao.Name = "cmbIndicadorAceitacao"
        Me.cmbIndicadorAceitacao.Size = New System.Drawing.Size(84, 21)
        Me.cmbIndicadorAceitacao.TabIndex = 232
        '
        'pnlDadosIBSCBS
        '
        Me.pnlDadosIBSCBS.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDadosIBSCBS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlIbsMunicipalNota)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlIbsMunicipal)
        Me.pnlDadosIBSCBS.Controls.Add(Me.Label19)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlIbsEstadualNota)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlIbsEstadual)
        Me.pnlDadosIBSCBS.Controls.Add(Me.Label8)
        Me.pnlDadosIBSCBS.Controls.Add(Me.Label9)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlImpostoSeletivoNota)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlCbsNota)
        Me.pnlDadosIBSCBS.Controls.Add(Me.txtVlCbs)
        Me.pnlDadosIBSCBS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosIBSCBS.Location = New System.Drawing.Point(0, 650)
        Me.pnlDadosIBSCBS.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDadosIBSCBS.Name = "pnlDadosIBSCBS"
        Me.pnlDadosIBSCBS.Size = New System.Drawing.Size(1161, 71)
        Me.pnlDadosIBSCBS.TabIndex = 282
        '
        'txtVlIbsMunicipalNota
        '
        Me.txtVlIbsMunicipalNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlIbsMunicipalNota.Location = New System.Drawing.Point(417, 24)
        Me.txtVlIbsMunicipalNota.Name = "txtVlIbsMunicipalNota"
        Me.txtVlIbsMunicipalNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlIbsMunicipalNota.TabIndex = 277
        Me.txtVlIbsMunicipalNota.Text = "0,00"
        Me.txtVlIbsMunicipalNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlIbsMunicipalNota.Visible = False
        '
        'txtVlIbsMunicipal
        '
        Me.txtVlIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.txtVlIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlIbsMunicipal.Location = New System.Drawing.Point(243, 24)
        Me.txtVlIbsMunicipal.Name = "txtVlIbsMunicipal"
        Me.txtVlIbsMunicipal.ReadOnly = True
        Me.txtVlIbsMunicipal.Size = New System.Drawing.Size(86, 21)
        Me.txtVlIbsMunicipal.TabIndex = 277
        Me.txtVlIbsMunicipal.Text = "0,00"
        Me.txtVlIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(139, 27)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 13)
        Me.Label19.TabIndex = 278
        Me.Label19.Text = "Vl. IBS Municipal"
        '
        'txtVlIbsEstadualNota
        '
        Me.txtVlIbsEstadualNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlIbsEstadualNota.Location = New System.Drawing.Point(417, 1)
        Me.txtVlIbsEstadualNota.Name = "txtVlIbsEstadualNota"
        Me.txtVlIbsEstadualNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlIbsEstadualNota.TabIndex = 277
        Me.txtVlIbsEstadualNota.Text = "0,00"
        Me.txtVlIbsEstadualNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlIbsEstadualNota.Visible = False
        '
        'txtVlImpostoSeletivoNota
        '
        Me.txtVlImpostoSeletivoNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlImpostoSeletivoNota.Location = New System.Drawing.Point(519, 46)
        Me.txtVlImpostoSeletivoNota.Name = "txtVlImpostoSeletivoNota"
        Me.txtVlImpostoSeletivoNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlImpostoSeletivoNota.TabIndex = 279
        Me.txtVlImpostoSeletivoNota.Text = "0,00"
        Me.txtVlImpostoSeletivoNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlImpostoSeletivoNota.Visible = False
        '
        'txtVlCbsNota
        '
        Me.txtVlCbsNota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlCbsNota.Location = New System.Drawing.Point(417, 47)
        Me.txtVlCbsNota.Name = "txtVlCbsNota"
        Me.txtVlCbsNota.Size = New System.Drawing.Size(86, 21)
        Me.txtVlCbsNota.TabIndex = 279
        Me.txtVlCbsNota.Text = "0,00"
        Me.txtVlCbsNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlCbsNota.Visible = False
        '
        'pnlGrid
        '
        Me.pnlGrid.BackColor = System.Drawing.SystemColors.Control
        Me.pnlGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrid.Controls.Add(Me.dgvItens)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGrid.Location = New System.Drawing.Point(0, 798)
        Me.pnlGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(1161, 73)
        Me.pnlGrid.TabIndex = 283
        '
        'pnlRodape
        '
        Me.pnlRodape.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRodape.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlRodape.Location = New System.Drawing.Point(0, 871)
        Me.pnlRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRodape.Name = "pnlRodape"
        Me.pnlRodape.Size = New System.Drawing.Size(1161, 10)
        Me.pnlRodape.TabIndex = 282
        '
        'pnlCancelamento
        '
        Me.pnlCancelamento.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCancelamento.Controls.Add(Me.btnEventosCancelamento)
        Me.pnlCancelamento.Controls.Add(Me.txtCodigoCancelamento)
        Me.pnlCancelamento.Controls.Add(Me.Label20)
        Me.pnlCancelamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCancelamento.Location = New System.Drawing.Point(0, 352)
        Me.pnlCancelamento.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCancelamento.Name = "pnlCancelamento"
        Me.pnlCancelamento.Size = New System.Drawing.Size(1161, 28)
        Me.pnlCancelamento.TabIndex = 279
        '
        'btnEventosCancelamento
        '
        Me.btnEventosCancelamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEventosCancelamento.Location = New System.Drawing.Point(334, 3)
        Me.btnEventosCancelamento.Name = "btnEventosCancelamento"
        Me.btnEventosCancelamento.Size = New System.Drawing.Size(25, 22)
        Me.btnEventosCancelamento.TabIndex = 239
        Me.btnEventosCancelamento.TabStop = False
        Me.btnEventosCancelamento.Text = "..."
        Me.btnEventosCancelamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEventosCancelamento.UseVisualStyleBackColor = True
        '
        'txtCodigoCancelamento
        '
        Me.txtCodigoCancelamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigoCancelamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCancelamento.Location = New System.Drawing.Point(243, 4)
        Me.txtCodigoCancelamento.Name = "txtCodigoCancelamento"
        Me.txtCodigoCancelamento.ReadOnly = True
        Me.txtCodigoCancelamento.Size = New System.Drawing.Size(86, 21)
        Me.txtCodigoCancelamento.TabIndex = 232
        Me.txtCodigoCancelamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCodigoCancelamento.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(139, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(98, 13)
        Me.Label20.TabIndex = 231
        Me.Label20.Tag = ""
        Me.Label20.Text = "Cancelar Evento"
        '
        'pnlDadosQuantidades
        '
        Me.pnlDadosQuantidades.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDadosQuantidades.Controls.Add(Me.txtQuantidade)
        Me.pnlDadosQuantidades.Controls.Add(Me.Label12)
        Me.pnlDadosQuantidades.Controls.Add(Me.txtVlTotal)
        Me.pnlDadosQuantidades.Controls.Add(Me.Label10)
        Me.pnlDadosQuantidades.Controls.Add(Me.Label5)
        Me.pnlDadosQuantidades.Controls.Add(Me.txtVlTotalNota)
        Me.pnlDadosQuantidades.Controls.Add(Me.txtVlUnitario)
        Me.pnlDadosQuantidades.Controls.Add(Me.txtVlUnitarioNota)
        Me.pnlDadosQuantidades.Controls.Add(Me.lblUnidade)
        Me.pnlDadosQuantidades.Controls.Add(Me.txtQuantidadeNota)
        Me.pnlDadosQuantidades.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDadosQuantidades.Location = New System.Drawing.Point(0, 432)
        Me.pnlDadosQuantidades.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDadosQuantidades.Name = "pnlDadosQuantidades"
        Me.pnlDadosQuantidades.Size = New System.Drawing.Size(1161, 73)
        Me.pnlDadosQuantidades.TabIndex = 280
        '
        'frm_Eventos_Reforma_Tributaria
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1161, 881)
        Me.Controls.Add(Me.pnlGrid)
        Me.Controls.Add(Me.pnlRodape)
        Me.Controls.Add(Me.pnlBotoes)
        Me.Controls.Add(Me.pnlDadosCreditos)
        Me.Controls.Add(Me.pnlDadosIBSCBS)
        Me.Controls.Add(Me.pnlCreditoPresumido)
        Me.Controls.Add(Me.pnlDadosQuantidades)
        Me.Controls.Add(Me.pnlDadosProduto)
        Me.Controls.Add(Me.pnlCancelamento)
        Me.Controls.Add(Me.pnlDataPrevisaoEntrega)
        Me.Controls.Add(Me.pnlIndicadorAceitacao)
        Me.Controls.Add(Me.pnlIndicadorDeQuitacao)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Eventos_Reforma_Tributaria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Eventos da Reforma Tributária"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.pnlCabecalho.PerformLayout()
        Me.pnlCreditoPresumido.ResumeLayout(False)
        Me.pnlCreditoPresumido.PerformLayout()
        Me.pnlDataPrevisaoEntrega.ResumeLayout(False)
        Me.pnlDataPrevisaoEntrega.PerformLayout()
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIndicadorDeQuitacao.ResumeLayout(False)
        Me.pnlIndicadorDeQuitacao.PerformLayout()
        Me.pnlDadosCreditos.ResumeLayout(False)
        Me.pnlDadosCreditos.PerformLayout()
        Me.pnlDadosProduto.ResumeLayout(False)
        Me.pnlDadosProduto.PerformLayout()
        Me.pnlBotoes.ResumeLayout(False)
        Me.pnlIndicadorAceitacao.ResumeLayout(False)
        Me.pnlIndicadorAceitacao.PerformLayout()
        Me.pnlDadosIBSCBS.ResumeLayout(False)
        Me.pnlDadosIBSCBS.PerformLayout()
        Me.pnlGrid.ResumeLayout(False)
        Me.pnlCancelamento.ResumeLayout(False)
        Me.pnlCancelamento.PerformLayout()
        Me.pnlDadosQuantidades.ResumeLayout(False)
        Me.pnlDadosQuantidades.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
