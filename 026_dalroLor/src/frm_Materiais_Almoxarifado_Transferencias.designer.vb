Partial Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Almoxarifado_Transferencias))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Numero_Serie = New System.Windows.Forms.ToolStripButton()
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_CancelaOP = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Contagem = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_LocalizarArquivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ExemploLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImportarDocumentos = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lay_Lote = New System.Windows.Forms.Panel()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.lkb_Lote = New System.Windows.Forms.LinkLabel()
        Me.pnl_Quantidade = New System.Windows.Forms.Panel()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnl_Tecnico = New System.Windows.Forms.Panel()
        Me.lbl_Tecnico = New System.Windows.Forms.Label()
        Me.txt_Tecnico = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btn_Tecnico = New System.Windows.Forms.Button()
        Me.pnl_ProtocoloIsp = New System.Windows.Forms.Panel()
        Me.txt_Protocolo_ISP = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.pnl_Finalidade = New System.Windows.Forms.Panel()
        Me.lbl_Finalidade_Saida = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_Finalidade_Saida = New System.Windows.Forms.TextBox()
        Me.btn_Finalidade_Saida = New System.Windows.Forms.Button()
        Me.pnl_TipoAcesso = New System.Windows.Forms.Panel()
        Me.lbl_Tipo_Acesso = New System.Windows.Forms.Label()
        Me.txt_Tipo_Acesso = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Acesso = New System.Windows.Forms.Button()
        Me.pnl_AlmoxEntrada = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado_Entrada = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Almoxarifado_Entrada = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado_Entrada = New System.Windows.Forms.Button()
        Me.pnl_AlmoxSaida = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado_Saida = New System.Windows.Forms.TextBox()
        Me.lab_Almoxarifado_Saida = New System.Windows.Forms.Label()
        Me.lbl_Almoxarifado_Saida = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado_Saida = New System.Windows.Forms.Button()
        Me.pnl_Item = New System.Windows.Forms.Panel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_DtTransferencia = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuarios_Autorizacoes = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_PRODUTO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.lay_Lote.SuspendLayout()
        Me.pnl_Quantidade.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Tecnico.SuspendLayout()
        Me.pnl_ProtocoloIsp.SuspendLayout()
        Me.pnl_Finalidade.SuspendLayout()
        Me.pnl_TipoAcesso.SuspendLayout()
        Me.pnl_AlmoxEntrada.SuspendLayout()
        Me.pnl_AlmoxSaida.SuspendLayout()
        Me.pnl_Item.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator3, Me.btn_Copiar, Me.btn_Historico_Alteracoes, Me.ToolStripSeparator2, Me.btn_Numero_Serie, Me.btn_Finalizar, Me.btn_CancelaOP, Me.btn_Importar_Contagem, Me.btn_ImportarDocumentos})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1165, 25)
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
        Me.btn_Imprimir.Text = "Imprimir Romaneio"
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
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Numero_Serie
        '
        Me.btn_Numero_Serie.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Numero_Serie.Enabled = False
        Me.btn_Numero_Serie.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Numero_Serie.Name = "btn_Numero_Serie"
        Me.btn_Numero_Serie.Size = New System.Drawing.Size(23, 22)
        Me.btn_Numero_Serie.ToolTipText = "Selecionar Números de Série"
        '
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Finalizar Transferência"
        '
        'btn_CancelaOP
        '
        Me.btn_CancelaOP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CancelaOP.Image = CType(resources.GetObject("btn_CancelaOP.Image"), System.Drawing.Image)
        Me.btn_CancelaOP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CancelaOP.Name = "btn_CancelaOP"
        Me.btn_CancelaOP.Size = New System.Drawing.Size(23, 22)
        Me.btn_CancelaOP.ToolTipText = "Cancelar Transferência"
        '
        'btn_Importar_Contagem
        '
        Me.btn_Importar_Contagem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Contagem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LocalizarArquivo, Me.btn_ExemploLayout})
        Me.btn_Importar_Contagem.Image = CType(resources.GetObject("btn_Importar_Contagem.Image"), System.Drawing.Image)
        Me.btn_Importar_Contagem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Contagem.Name = "btn_Importar_Contagem"
        Me.btn_Importar_Contagem.Size = New System.Drawing.Size(29, 22)
        Me.btn_Importar_Contagem.ToolTipText = "Importar Arquivo de Tabela de Preço"
        '
        'btn_LocalizarArquivo
        '
        Me.btn_LocalizarArquivo.Name = "btn_LocalizarArquivo"
        Me.btn_LocalizarArquivo.Size = New System.Drawing.Size(165, 22)
        Me.btn_LocalizarArquivo.Text = "Localizar Arquivo"
        '
        'btn_ExemploLayout
        '
        Me.btn_ExemploLayout.Name = "btn_ExemploLayout"
        Me.btn_ExemploLayout.Size = New System.Drawing.Size(165, 22)
        Me.btn_ExemploLayout.Text = "Exemplo Layout"
        '
        'btn_ImportarDocumentos
        '
        Me.btn_ImportarDocumentos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ImportarDocumentos.Image = CType(resources.GetObject("btn_ImportarDocumentos.Image"), System.Drawing.Image)
        Me.btn_ImportarDocumentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ImportarDocumentos.Name = "btn_ImportarDocumentos"
        Me.btn_ImportarDocumentos.Size = New System.Drawing.Size(23, 22)
        Me.btn_ImportarDocumentos.ToolTipText = "Importar Dados"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_OBS"
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(160, 125)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(700, 55)
        Me.txt_OBS.TabIndex = 8
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(221, 81)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 6
        Me.lbl_Status.Text = "STATUS"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(221, 57)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 4
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(98, 81)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 231
        Me.Label24.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(160, 77)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 5
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(107, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Filial "
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(160, 53)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 3
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(160, 29)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(221, 33)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(65, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(16, 188)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(116, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Lançamento dos Itens "
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Principal.Controls.Add(Me.lay_Lote)
        Me.pnl_Principal.Controls.Add(Me.pnl_Quantidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tecnico)
        Me.pnl_Principal.Controls.Add(Me.pnl_ProtocoloIsp)
        Me.pnl_Principal.Controls.Add(Me.pnl_Finalidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_TipoAcesso)
        Me.pnl_Principal.Controls.Add(Me.pnl_AlmoxEntrada)
        Me.pnl_Principal.Controls.Add(Me.pnl_AlmoxSaida)
        Me.pnl_Principal.Controls.Add(Me.pnl_Item)
        Me.pnl_Principal.Controls.Add(Me.txt_DtTransferencia)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.dgv_Detalhamento)
        Me.pnl_Principal.Controls.Add(Me.GroupBox1)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.lbl_Status)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.ed_Status)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.ed_Filial)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1165, 761)
        Me.pnl_Principal.TabIndex = 1
        '
        'lay_Lote
        '
        Me.lay_Lote.Controls.Add(Me.txt_Lote)
        Me.lay_Lote.Controls.Add(Me.btn_Lote)
        Me.lay_Lote.Controls.Add(Me.lbl_Lote)
        Me.lay_Lote.Controls.Add(Me.lkb_Lote)
        Me.lay_Lote.Location = New System.Drawing.Point(19, 450)
        Me.lay_Lote.Name = "lay_Lote"
        Me.lay_Lote.Size = New System.Drawing.Size(1114, 24)
        Me.lay_Lote.TabIndex = 390
        Me.lay_Lote.Tag = "tag_lote"
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(156, 1)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 25
        Me.txt_Lote.Tag = "tag_lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(218, 0)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 26
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 105
        Me.lbl_Lote.Text = "LOTE"
        '
        'lkb_Lote
        '
        Me.lkb_Lote.AutoSize = True
        Me.lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Lote.LinkColor = System.Drawing.Color.Black
        Me.lkb_Lote.Location = New System.Drawing.Point(112, 4)
        Me.lkb_Lote.Name = "lkb_Lote"
        Me.lkb_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lkb_Lote.TabIndex = 183
        Me.lkb_Lote.TabStop = True
        Me.lkb_Lote.Tag = "tag_lote"
        Me.lkb_Lote.Text = "Lote"
        '
        'pnl_Quantidade
        '
        Me.pnl_Quantidade.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Quantidade.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Quantidade.Controls.Add(Me.txt_NrQuantidade)
        Me.pnl_Quantidade.Controls.Add(Me.Label4)
        Me.pnl_Quantidade.Location = New System.Drawing.Point(19, 421)
        Me.pnl_Quantidade.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_Quantidade.Name = "pnl_Quantidade"
        Me.pnl_Quantidade.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_Quantidade.TabIndex = 389
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(243, 5)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 19
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(156, 1)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 25
        Me.txt_NrQuantidade.Tag = ""
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(68, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 196
        Me.Label4.Tag = ""
        Me.Label4.Text = "Quantidade"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.Label7)
        Me.pnl_Produto.Location = New System.Drawing.Point(19, 396)
        Me.pnl_Produto.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_Produto.TabIndex = 388
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(156, 1)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 23
        Me.txt_Produto.Tag = ""
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(246, 4)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 19
        Me.lbl_Produto.Tag = ""
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(218, 0)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 24
        Me.btn_Produto.Tag = ""
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(89, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 204
        Me.Label7.Tag = ""
        Me.Label7.Text = "Produto"
        '
        'pnl_Tecnico
        '
        Me.pnl_Tecnico.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_Tecnico.Controls.Add(Me.lbl_Tecnico)
        Me.pnl_Tecnico.Controls.Add(Me.txt_Tecnico)
        Me.pnl_Tecnico.Controls.Add(Me.Label38)
        Me.pnl_Tecnico.Controls.Add(Me.btn_Tecnico)
        Me.pnl_Tecnico.Location = New System.Drawing.Point(19, 370)
        Me.pnl_Tecnico.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_Tecnico.Name = "pnl_Tecnico"
        Me.pnl_Tecnico.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_Tecnico.TabIndex = 387
        Me.pnl_Tecnico.Tag = "tag_Tecnico"
        '
        'lbl_Tecnico
        '
        Me.lbl_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tecnico.Location = New System.Drawing.Point(246, 6)
        Me.lbl_Tecnico.Name = "lbl_Tecnico"
        Me.lbl_Tecnico.Size = New System.Drawing.Size(705, 17)
        Me.lbl_Tecnico.TabIndex = 267
        Me.lbl_Tecnico.Tag = "tag_Tecnico"
        Me.lbl_Tecnico.Text = "TÉCNICO"
        '
        'txt_Tecnico
        '
        Me.txt_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tecnico.Location = New System.Drawing.Point(156, 1)
        Me.txt_Tecnico.Name = "txt_Tecnico"
        Me.txt_Tecnico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tecnico.TabIndex = 21
        Me.txt_Tecnico.Tag = "tag_Tecnico"
        Me.txt_Tecnico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(97, 4)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 13)
        Me.Label38.TabIndex = 268
        Me.Label38.Tag = "tag_Tecnico"
        Me.Label38.Text = "Técnico"
        '
        'btn_Tecnico
        '
        Me.btn_Tecnico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tecnico.Location = New System.Drawing.Point(218, 0)
        Me.btn_Tecnico.Name = "btn_Tecnico"
        Me.btn_Tecnico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tecnico.TabIndex = 22
        Me.btn_Tecnico.TabStop = False
        Me.btn_Tecnico.Tag = "tag_Tecnico"
        Me.btn_Tecnico.Text = "..."
        Me.btn_Tecnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tecnico.UseVisualStyleBackColor = True
        '
        'pnl_ProtocoloIsp
        '
        Me.pnl_ProtocoloIsp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_ProtocoloIsp.Controls.Add(Me.txt_Protocolo_ISP)
        Me.pnl_ProtocoloIsp.Controls.Add(Me.Label36)
        Me.pnl_ProtocoloIsp.Location = New System.Drawing.Point(19, 345)
        Me.pnl_ProtocoloIsp.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_ProtocoloIsp.Name = "pnl_ProtocoloIsp"
        Me.pnl_ProtocoloIsp.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_ProtocoloIsp.TabIndex = 386
        Me.pnl_ProtocoloIsp.Tag = "tag_Protocolo"
        '
        'txt_Protocolo_ISP
        '
        Me.txt_Protocolo_ISP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Protocolo_ISP.Location = New System.Drawing.Point(156, 1)
        Me.txt_Protocolo_ISP.MaxLength = 60
        Me.txt_Protocolo_ISP.Name = "txt_Protocolo_ISP"
        Me.txt_Protocolo_ISP.Size = New System.Drawing.Size(391, 21)
        Me.txt_Protocolo_ISP.TabIndex = 20
        Me.txt_Protocolo_ISP.Tag = "tag_Protocolo"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(70, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(71, 13)
        Me.Label36.TabIndex = 268
        Me.Label36.Tag = "tag_Protocolo"
        Me.Label36.Text = "Protocolo ISP"
        '
        'pnl_Finalidade
        '
        Me.pnl_Finalidade.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_Finalidade.Controls.Add(Me.lbl_Finalidade_Saida)
        Me.pnl_Finalidade.Controls.Add(Me.Label34)
        Me.pnl_Finalidade.Controls.Add(Me.txt_Finalidade_Saida)
        Me.pnl_Finalidade.Controls.Add(Me.btn_Finalidade_Saida)
        Me.pnl_Finalidade.Location = New System.Drawing.Point(19, 320)
        Me.pnl_Finalidade.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_Finalidade.Name = "pnl_Finalidade"
        Me.pnl_Finalidade.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_Finalidade.TabIndex = 385
        Me.pnl_Finalidade.Tag = "tag_Finalidade"
        '
        'lbl_Finalidade_Saida
        '
        Me.lbl_Finalidade_Saida.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lbl_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Finalidade_Saida.Location = New System.Drawing.Point(246, 5)
        Me.lbl_Finalidade_Saida.Name = "lbl_Finalidade_Saida"
        Me.lbl_Finalidade_Saida.Size = New System.Drawing.Size(705, 15)
        Me.lbl_Finalidade_Saida.TabIndex = 267
        Me.lbl_Finalidade_Saida.Tag = "tag_Finalidade"
        Me.lbl_Finalidade_Saida.Text = "FINALIDADE DE SAÍDA"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(41, 3)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(99, 13)
        Me.Label34.TabIndex = 268
        Me.Label34.Tag = "tag_Finalidade"
        Me.Label34.Text = "Finalidade de Saída"
        '
        'txt_Finalidade_Saida
        '
        Me.txt_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Finalidade_Saida.Location = New System.Drawing.Point(156, 1)
        Me.txt_Finalidade_Saida.Name = "txt_Finalidade_Saida"
        Me.txt_Finalidade_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Finalidade_Saida.TabIndex = 18
        Me.txt_Finalidade_Saida.Tag = "tag_Finalidade"
        Me.txt_Finalidade_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Finalidade_Saida
        '
        Me.btn_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Finalidade_Saida.Location = New System.Drawing.Point(218, -2)
        Me.btn_Finalidade_Saida.Name = "btn_Finalidade_Saida"
        Me.btn_Finalidade_Saida.Size = New System.Drawing.Size(25, 24)
        Me.btn_Finalidade_Saida.TabIndex = 19
        Me.btn_Finalidade_Saida.TabStop = False
        Me.btn_Finalidade_Saida.Tag = "tag_Finalidade"
        Me.btn_Finalidade_Saida.Text = "..."
        Me.btn_Finalidade_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Finalidade_Saida.UseVisualStyleBackColor = True
        '
        'pnl_TipoAcesso
        '
        Me.pnl_TipoAcesso.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_TipoAcesso.Controls.Add(Me.lbl_Tipo_Acesso)
        Me.pnl_TipoAcesso.Controls.Add(Me.txt_Tipo_Acesso)
        Me.pnl_TipoAcesso.Controls.Add(Me.Label5)
        Me.pnl_TipoAcesso.Controls.Add(Me.btn_Tipo_Acesso)
        Me.pnl_TipoAcesso.Location = New System.Drawing.Point(19, 294)
        Me.pnl_TipoAcesso.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_TipoAcesso.Name = "pnl_TipoAcesso"
        Me.pnl_TipoAcesso.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_TipoAcesso.TabIndex = 384
        Me.pnl_TipoAcesso.Tag = "tag_TipoAcesso"
        '
        'lbl_Tipo_Acesso
        '
        Me.lbl_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Acesso.Location = New System.Drawing.Point(246, 5)
        Me.lbl_Tipo_Acesso.Name = "lbl_Tipo_Acesso"
        Me.lbl_Tipo_Acesso.Size = New System.Drawing.Size(705, 15)
        Me.lbl_Tipo_Acesso.TabIndex = 267
        Me.lbl_Tipo_Acesso.Tag = "tag_TipoAcesso"
        Me.lbl_Tipo_Acesso.Text = "TIPO DE ACESSO"
        '
        'txt_Tipo_Acesso
        '
        Me.txt_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Acesso.Location = New System.Drawing.Point(156, 2)
        Me.txt_Tipo_Acesso.Name = "txt_Tipo_Acesso"
        Me.txt_Tipo_Acesso.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Acesso.TabIndex = 16
        Me.txt_Tipo_Acesso.Tag = "tag_TipoAcesso"
        Me.txt_Tipo_Acesso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(60, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 268
        Me.Label5.Tag = "tag_TipoAcesso"
        Me.Label5.Text = "Tipo de Acesso"
        '
        'btn_Tipo_Acesso
        '
        Me.btn_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Acesso.Location = New System.Drawing.Point(218, 1)
        Me.btn_Tipo_Acesso.Name = "btn_Tipo_Acesso"
        Me.btn_Tipo_Acesso.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Acesso.TabIndex = 17
        Me.btn_Tipo_Acesso.TabStop = False
        Me.btn_Tipo_Acesso.Tag = "tag_TipoAcesso"
        Me.btn_Tipo_Acesso.Text = "..."
        Me.btn_Tipo_Acesso.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Acesso.UseVisualStyleBackColor = True
        '
        'pnl_AlmoxEntrada
        '
        Me.pnl_AlmoxEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_AlmoxEntrada.Controls.Add(Me.txt_Almoxarifado_Entrada)
        Me.pnl_AlmoxEntrada.Controls.Add(Me.Label6)
        Me.pnl_AlmoxEntrada.Controls.Add(Me.lbl_Almoxarifado_Entrada)
        Me.pnl_AlmoxEntrada.Controls.Add(Me.btn_Almoxarifado_Entrada)
        Me.pnl_AlmoxEntrada.Location = New System.Drawing.Point(19, 268)
        Me.pnl_AlmoxEntrada.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_AlmoxEntrada.Name = "pnl_AlmoxEntrada"
        Me.pnl_AlmoxEntrada.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_AlmoxEntrada.TabIndex = 383
        '
        'txt_Almoxarifado_Entrada
        '
        Me.txt_Almoxarifado_Entrada.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Almoxarifado_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado_Entrada.Location = New System.Drawing.Point(156, 2)
        Me.txt_Almoxarifado_Entrada.Name = "txt_Almoxarifado_Entrada"
        Me.txt_Almoxarifado_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado_Entrada.TabIndex = 14
        Me.txt_Almoxarifado_Entrada.Tag = ""
        Me.txt_Almoxarifado_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 13)
        Me.Label6.TabIndex = 363
        Me.Label6.Tag = ""
        Me.Label6.Text = "Almoxarifado Entrada"
        '
        'lbl_Almoxarifado_Entrada
        '
        Me.lbl_Almoxarifado_Entrada.AutoSize = True
        Me.lbl_Almoxarifado_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado_Entrada.Location = New System.Drawing.Point(245, 6)
        Me.lbl_Almoxarifado_Entrada.Name = "lbl_Almoxarifado_Entrada"
        Me.lbl_Almoxarifado_Entrada.Size = New System.Drawing.Size(152, 13)
        Me.lbl_Almoxarifado_Entrada.TabIndex = 364
        Me.lbl_Almoxarifado_Entrada.Tag = ""
        Me.lbl_Almoxarifado_Entrada.Text = "ALMOXARIFADO ENTRADA"
        '
        'btn_Almoxarifado_Entrada
        '
        Me.btn_Almoxarifado_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado_Entrada.Location = New System.Drawing.Point(217, 1)
        Me.btn_Almoxarifado_Entrada.Name = "btn_Almoxarifado_Entrada"
        Me.btn_Almoxarifado_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado_Entrada.TabIndex = 15
        Me.btn_Almoxarifado_Entrada.Tag = ""
        Me.btn_Almoxarifado_Entrada.Text = "..."
        Me.btn_Almoxarifado_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado_Entrada.UseVisualStyleBackColor = True
        '
        'pnl_AlmoxSaida
        '
        Me.pnl_AlmoxSaida.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_AlmoxSaida.Controls.Add(Me.txt_Almoxarifado_Saida)
        Me.pnl_AlmoxSaida.Controls.Add(Me.lab_Almoxarifado_Saida)
        Me.pnl_AlmoxSaida.Controls.Add(Me.lbl_Almoxarifado_Saida)
        Me.pnl_AlmoxSaida.Controls.Add(Me.btn_Almoxarifado_Saida)
        Me.pnl_AlmoxSaida.Location = New System.Drawing.Point(19, 242)
        Me.pnl_AlmoxSaida.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_AlmoxSaida.Name = "pnl_AlmoxSaida"
        Me.pnl_AlmoxSaida.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_AlmoxSaida.TabIndex = 382
        '
        'txt_Almoxarifado_Saida
        '
        Me.txt_Almoxarifado_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado_Saida.Location = New System.Drawing.Point(156, 2)
        Me.txt_Almoxarifado_Saida.Name = "txt_Almoxarifado_Saida"
        Me.txt_Almoxarifado_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado_Saida.TabIndex = 12
        Me.txt_Almoxarifado_Saida.Tag = ""
        Me.txt_Almoxarifado_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Almoxarifado_Saida
        '
        Me.lab_Almoxarifado_Saida.AutoSize = True
        Me.lab_Almoxarifado_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado_Saida.Location = New System.Drawing.Point(22, 5)
        Me.lab_Almoxarifado_Saida.Name = "lab_Almoxarifado_Saida"
        Me.lab_Almoxarifado_Saida.Size = New System.Drawing.Size(117, 13)
        Me.lab_Almoxarifado_Saida.TabIndex = 359
        Me.lab_Almoxarifado_Saida.Tag = ""
        Me.lab_Almoxarifado_Saida.Text = "Almoxarifado Saída"
        '
        'lbl_Almoxarifado_Saida
        '
        Me.lbl_Almoxarifado_Saida.AutoSize = True
        Me.lbl_Almoxarifado_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado_Saida.Location = New System.Drawing.Point(245, 5)
        Me.lbl_Almoxarifado_Saida.Name = "lbl_Almoxarifado_Saida"
        Me.lbl_Almoxarifado_Saida.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Almoxarifado_Saida.TabIndex = 360
        Me.lbl_Almoxarifado_Saida.Tag = ""
        Me.lbl_Almoxarifado_Saida.Text = "ALMOXARIFADO SAIDA"
        '
        'btn_Almoxarifado_Saida
        '
        Me.btn_Almoxarifado_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado_Saida.Location = New System.Drawing.Point(217, 0)
        Me.btn_Almoxarifado_Saida.Name = "btn_Almoxarifado_Saida"
        Me.btn_Almoxarifado_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado_Saida.TabIndex = 13
        Me.btn_Almoxarifado_Saida.Tag = ""
        Me.btn_Almoxarifado_Saida.Text = "..."
        Me.btn_Almoxarifado_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado_Saida.UseVisualStyleBackColor = True
        '
        'pnl_Item
        '
        Me.pnl_Item.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnl_Item.Controls.Add(Me.ed_Item)
        Me.pnl_Item.Controls.Add(Me.lbl_ID)
        Me.pnl_Item.Controls.Add(Me.Label3)
        Me.pnl_Item.Location = New System.Drawing.Point(19, 216)
        Me.pnl_Item.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnl_Item.Name = "pnl_Item"
        Me.pnl_Item.Size = New System.Drawing.Size(1114, 24)
        Me.pnl_Item.TabIndex = 381
        Me.pnl_Item.Tag = "tag_Item"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(156, 2)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 10
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(217, 6)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 11
        Me.lbl_ID.Text = "00000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(102, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 194
        Me.Label3.Text = "Item"
        '
        'txt_DtTransferencia
        '
        Me.txt_DtTransferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtTransferencia.Location = New System.Drawing.Point(160, 101)
        Me.txt_DtTransferencia.Name = "txt_DtTransferencia"
        Me.txt_DtTransferencia.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtTransferencia.TabIndex = 7
        Me.txt_DtTransferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(27, 105)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 13)
        Me.Label14.TabIndex = 366
        Me.Label14.Text = "Data Transferência"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.CD_ALMOXARIFADO_SAIDA, Me.DS_ALMOXARIFADO_SAIDA, Me.CD_ALMOXARIFADO_ENTRADA, Me.DS_ALMOXARIFADO_ENTRADA, Me.CD_LOTE, Me.DS_LOTE, Me.NR_QUANTIDADE, Me.BTN_EXCLUIR_PRODUTO, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 484)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_Detalhamento.RowTemplate.Height = 20
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1148, 215)
        Me.dgv_Detalhamento.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 699)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1148, 66)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'ed_NrItens
        '
        Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrItens.Location = New System.Drawing.Point(4, 33)
        Me.ed_NrItens.Name = "ed_NrItens"
        Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
        Me.ed_NrItens.TabIndex = 83
        Me.ed_NrItens.Text = "0"
        Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ToolStripStatusLabel1, Me.lbl_Usuarios_Autorizacoes})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1148, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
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
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabel1.Text = " | "
        '
        'lbl_Usuarios_Autorizacoes
        '
        Me.lbl_Usuarios_Autorizacoes.AutoSize = False
        Me.lbl_Usuarios_Autorizacoes.Name = "lbl_Usuarios_Autorizacoes"
        Me.lbl_Usuarios_Autorizacoes.Size = New System.Drawing.Size(111, 17)
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 40
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. de identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 133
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
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'CD_ALMOXARIFADO_SAIDA
        '
        Me.CD_ALMOXARIFADO_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO_SAIDA.DataPropertyName = "CD_ALMOXARIFADO_SAIDA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO_SAIDA.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_ALMOXARIFADO_SAIDA.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO_SAIDA.Name = "CD_ALMOXARIFADO_SAIDA"
        Me.CD_ALMOXARIFADO_SAIDA.Width = 45
        '
        'DS_ALMOXARIFADO_SAIDA
        '
        Me.DS_ALMOXARIFADO_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ALMOXARIFADO_SAIDA.DataPropertyName = "DS_ALMOXARIFADO_SAIDA"
        Me.DS_ALMOXARIFADO_SAIDA.HeaderText = "Almox. Saída"
        Me.DS_ALMOXARIFADO_SAIDA.Name = "DS_ALMOXARIFADO_SAIDA"
        Me.DS_ALMOXARIFADO_SAIDA.Width = 150
        '
        'CD_ALMOXARIFADO_ENTRADA
        '
        Me.CD_ALMOXARIFADO_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO_ENTRADA.DataPropertyName = "CD_ALMOXARIFADO_ENTRADA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO_ENTRADA.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_ALMOXARIFADO_ENTRADA.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO_ENTRADA.Name = "CD_ALMOXARIFADO_ENTRADA"
        Me.CD_ALMOXARIFADO_ENTRADA.Width = 45
        '
        'DS_ALMOXARIFADO_ENTRADA
        '
        Me.DS_ALMOXARIFADO_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ALMOXARIFADO_ENTRADA.DataPropertyName = "DS_ALMOXARIFADO_ENTRADA"
        Me.DS_ALMOXARIFADO_ENTRADA.HeaderText = "Almox. Entrada"
        Me.DS_ALMOXARIFADO_ENTRADA.Name = "DS_ALMOXARIFADO_ENTRADA"
        Me.DS_ALMOXARIFADO_ENTRADA.Width = 150
        '
        'CD_LOTE
        '
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "Cód. Lote"
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 79
        '
        'DS_LOTE
        '
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.Width = 53
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'BTN_EXCLUIR_PRODUTO
        '
        Me.BTN_EXCLUIR_PRODUTO.DataPropertyName = "X_EXCLUIR_PRODUTO"
        Me.BTN_EXCLUIR_PRODUTO.HeaderText = "                               "
        Me.BTN_EXCLUIR_PRODUTO.Name = "BTN_EXCLUIR_PRODUTO"
        Me.BTN_EXCLUIR_PRODUTO.Width = 106
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'frm_Materiais_Almoxarifado_Transferencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1165, 786)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Materiais_Almoxarifado_Transferencias"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Transferências entre Almoxarifados"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.lay_Lote.ResumeLayout(False)
        Me.lay_Lote.PerformLayout()
        Me.pnl_Quantidade.ResumeLayout(False)
        Me.pnl_Quantidade.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Tecnico.ResumeLayout(False)
        Me.pnl_Tecnico.PerformLayout()
        Me.pnl_ProtocoloIsp.ResumeLayout(False)
        Me.pnl_ProtocoloIsp.PerformLayout()
        Me.pnl_Finalidade.ResumeLayout(False)
        Me.pnl_Finalidade.PerformLayout()
        Me.pnl_TipoAcesso.ResumeLayout(False)
        Me.pnl_TipoAcesso.PerformLayout()
        Me.pnl_AlmoxEntrada.ResumeLayout(False)
        Me.pnl_AlmoxEntrada.PerformLayout()
        Me.pnl_AlmoxSaida.ResumeLayout(False)
        Me.pnl_AlmoxSaida.PerformLayout()
        Me.pnl_Item.ResumeLayout(False)
        Me.pnl_Item.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub

End Class
