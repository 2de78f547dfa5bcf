Partial Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim LinkLabel45 As System.Windows.Forms.LinkLabel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Contratos_Gestao))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Mod1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Mod2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Mod3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Mod4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nota = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Indices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServicosContratadosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Valores_Fixos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Valores_Variaveis = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Equipamentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Termos_Aditivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NotasFaturadas_Contrato = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Contrato = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Horas_Contrato = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento_Gerar_NF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Gerar_OS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GerarProjecaoFinanceira = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ProjecaoDesdobramentoCustosReceitas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDescontoBonificação = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.cmbRenovarContrato = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txtValorCotacao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtValorConvertido = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnMoeda = New System.Windows.Forms.Button()
        Me.txtMoeda = New System.Windows.Forms.TextBox()
        Me.lbl_tabelaContabil = New System.Windows.Forms.Label()
        Me.btn_tabelaContabil = New System.Windows.Forms.Button()
        Me.txt_tabelaContabil = New System.Windows.Forms.TextBox()
        Me.lkb_tabelaContabil = New System.Windows.Forms.LinkLabel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.txtCodigoCidade = New System.Windows.Forms.TextBox()
        Me.ehtFuncionario = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaFuncionario1 = New dalroLor.ucPesquisaFuncionario()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cmb_Forma_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.txt_Comentarios = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txt_OBS_Interna = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Local_Prestacao_Servico = New System.Windows.Forms.TextBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_VlContrato = New System.Windows.Forms.TextBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_NrContrato = New System.Windows.Forms.TextBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Ano_Reajuste = New System.Windows.Forms.TextBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmb_Mes_Reajuste = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lkb_Equipamento = New System.Windows.Forms.LinkLabel()
        Me.lbl_Equipamento = New System.Windows.Forms.Label()
        Me.txt_Equipamento = New System.Windows.Forms.TextBox()
        Me.btn_Equipamento = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lkb_Indice = New System.Windows.Forms.LinkLabel()
        Me.lbl_Indice = New System.Windows.Forms.Label()
        Me.btn_Indice = New System.Windows.Forms.Button()
        Me.txt_Indice = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lkb_Servico = New System.Windows.Forms.LinkLabel()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lkb_Entidade = New System.Windows.Forms.LinkLabel()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        LinkLabel45 = New System.Windows.Forms.LinkLabel()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LinkLabel45
        '
        LinkLabel45.AutoSize = True
        LinkLabel45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LinkLabel45.LinkColor = System.Drawing.Color.Black
        LinkLabel45.Location = New System.Drawing.Point(125, 6)
        LinkLabel45.Name = "lkb_Obra"
        LinkLabel45.Size = New System.Drawing.Size(31, 13)
        LinkLabel45.TabIndex = 291
        LinkLabel45.TabStop = True
        LinkLabel45.Tag = "tag_obra"
        LinkLabel45.Text = "Obra"
        AddHandler LinkLabel45.LinkClicked, AddressOf lkb_Obra_LinkClicked
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Nota, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Importar_Doc, Me.btn_Sair, Me.btn_Detalhamento, Me.btn_Copiar, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(743, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Mod1, Me.btn_Imprimir_Mod2, Me.btn_Imprimir_Mod3, Me.btn_Imprimir_Mod4})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_Mod1
        '
        Me.btn_Imprimir_Mod1.Name = "btn_Imprimir_Mod1"
        Me.btn_Imprimir_Mod1.Size = New System.Drawing.Size(231, 22)
        Me.btn_Imprimir_Mod1.Text = "Imprimir Contrato - Modelo 1"
        '
        'btn_Imprimir_Mod2
        '
        Me.btn_Imprimir_Mod2.Name = "btn_Imprimir_Mod2"
        Me.btn_Imprimir_Mod2.Size = New System.Drawing.Size(231, 22)
        Me.btn_Imprimir_Mod2.Text = "Imprimir Contrato - Modelo 2"
        '
        'btn_Imprimir_Mod3
        '
        Me.btn_Imprimir_Mod3.Name = "btn_Imprimir_Mod3"
        Me.btn_Imprimir_Mod3.Size = New System.Drawing.Size(231, 22)
        Me.btn_Imprimir_Mod3.Text = "Imprimir Contrato - Modelo 3"
        '
        'btn_Imprimir_Mod4
        '
        Me.btn_Imprimir_Mod4.Name = "btn_Imprimir_Mod4"
        Me.btn_Imprimir_Mod4.Size = New System.Drawing.Size(231, 22)
        Me.btn_Imprimir_Mod4.Text = "Imprimir Contrato - Modelo 4"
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
        'btn_Nota
        '
        Me.btn_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), System.Drawing.Image)
        Me.btn_Nota.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nota.Name = "btn_Nota"
        Me.btn_Nota.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nota.ToolTipText = "Gerar Nota Fiscal Lançamento Atual"
        Me.btn_Nota.Visible = False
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
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Indices, Me.ServicosContratadosToolStripMenuItem1, Me.btn_Detalhamento_Valores_Fixos, Me.btn_Detalhamento_Valores_Variaveis, Me.btn_Detalhamento_Equipamentos, Me.btn_Termos_Aditivos, Me.btn_NotasFaturadas_Contrato, Me.btn_Historico_Contrato, Me.btn_Horas_Contrato, Me.ToolStripMenuItem1, Me.btn_Detalhamento_Gerar_NF, Me.ToolStripMenuItem2, Me.btn_Gerar_OS, Me.ToolStripMenuItem3, Me.btn_GerarProjecaoFinanceira, Me.btn_ProjecaoDesdobramentoCustosReceitas, Me.btnDescontoBonificação})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.ToolTipText = "Detalhamento"
        '
        'btn_Detalhamento_Indices
        '
        Me.btn_Detalhamento_Indices.Name = "btn_Detalhamento_Indices"
        Me.btn_Detalhamento_Indices.Size = New System.Drawing.Size(311, 22)
        Me.btn_Detalhamento_Indices.Text = "Indices"
        '
        'ServicosContratadosToolStripMenuItem1
        '
        Me.ServicosContratadosToolStripMenuItem1.Name = "ServicosContratadosToolStripMenuItem1"
        Me.ServicosContratadosToolStripMenuItem1.Size = New System.Drawing.Size(311, 22)
        Me.ServicosContratadosToolStripMenuItem1.Text = "Serviços Contratados"
        '
        'btn_Detalhamento_Valores_Fixos
        '
        Me.btn_Detalhamento_Valores_Fixos.Name = "btn_Detalhamento_Valores_Fixos"
        Me.btn_Detalhamento_Valores_Fixos.Size = New System.Drawing.Size(311, 22)
        Me.btn_Detalhamento_Valores_Fixos.Text = "Serviços Fixos"
        '
        'btn_Detalhamento_Valores_Variaveis
        '
        Me.btn_Detalhamento_Valores_Variaveis.Name = "btn_Detalhamento_Valores_Variaveis"
        Me.btn_Detalhamento_Valores_Variaveis.Size = New System.Drawing.Size(311, 22)
        Me.btn_Detalhamento_Valores_Variaveis.Text = "Serviços Variáveis"
        '
        'btn_Detalhamento_Equipamentos
        '
        Me.btn_Detalhamento_Equipamentos.Name = "btn_Detalhamento_Equipamentos"
        Me.btn_Detalhamento_Equipamentos.Size = New System.Drawing.Size(311, 22)
        Me.btn_Detalhamento_Equipamentos.Text = "Equipamentos"
        '
        'btn_Termos_Aditivos
        '
        Me.btn_Termos_Aditivos.Name = "btn_Termos_Aditivos"
        Me.btn_Termos_Aditivos.Size = New System.Drawing.Size(311, 22)
        Me.btn_Termos_Aditivos.Text = "Termos Aditivos"
        '
        'btn_NotasFaturadas_Contrato
        '
        Me.btn_NotasFaturadas_Contrato.Name = "btn_NotasFaturadas_Contrato"
        Me.btn_NotasFaturadas_Contrato.Size = New System.Drawing.Size(311, 22)
        Me.btn_NotasFaturadas_Contrato.Text = "Notas Faturadas do Contrato"
        '
        'btn_Historico_Contrato
        '
        Me.btn_Historico_Contrato.Name = "btn_Historico_Contrato"
        Me.btn_Historico_Contrato.Size = New System.Drawing.Size(311, 22)
        Me.btn_Historico_Contrato.Text = "Histórico do Contrato"
        '
        'btn_Horas_Contrato
        '
        Me.btn_Horas_Contrato.Name = "btn_Horas_Contrato"
        Me.btn_Horas_Contrato.Size = New System.Drawing.Size(311, 22)
        Me.btn_Horas_Contrato.Text = "Horas Contrato"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(308, 6)
        '
        'btn_Detalhamento_Gerar_NF
        '
        Me.btn_Detalhamento_Gerar_NF.Name = "btn_Detalhamento_Gerar_NF"
        Me.btn_Detalhamento_Gerar_NF.Size = New System.Drawing.Size(311, 22)
        Me.btn_Detalhamento_Gerar_NF.Text = "Gerar Nota Fiscal"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(308, 6)
        '
        'btn_Gerar_OS
        '
        Me.btn_Gerar_OS.Name = "btn_Gerar_OS"
        Me.btn_Gerar_OS.Size = New System.Drawing.Size(311, 22)
        Me.btn_Gerar_OS.Text = "Gerar Ordem de Serviço"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(308, 6)
        '
        'btn_GerarProjecaoFinanceira
        '
        Me.btn_GerarProjecaoFinanceira.Name = "btn_GerarProjecaoFinanceira"
        Me.btn_GerarProjecaoFinanceira.Size = New System.Drawing.Size(311, 22)
        Me.btn_GerarProjecaoFinanceira.Text = "Gerar Projeção Financeira - Valores Fixos"
        '
        'btn_ProjecaoDesdobramentoCustosReceitas
        '
        Me.btn_ProjecaoDesdobramentoCustosReceitas.Name = "btn_ProjecaoDesdobramentoCustosReceitas"
        Me.btn_ProjecaoDesdobramentoCustosReceitas.Size = New System.Drawing.Size(311, 22)
        Me.btn_ProjecaoDesdobramentoCustosReceitas.Text = "Projeção Desdobramento de Custos/Receitas"
        '
        'btnDescontoBonificação
        '
        Me.btnDescontoBonificação.Name = "btnDescontoBonificação"
        Me.btnDescontoBonificação.Size = New System.Drawing.Size(311, 22)
        Me.btnDescontoBonificação.Text = "Desconto/Bonificação"
        Me.btnDescontoBonificação.ToolTipText = "Desconto/Bonificação"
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
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(743, 22)
        Me.stb_Usuarios.TabIndex = 1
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
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Label90)
        Me.pnl_Principal.Controls.Add(Me.txtValorCotacao)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.txtValorConvertido)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.btnMoeda)
        Me.pnl_Principal.Controls.Add(Me.txtMoeda)
        Me.pnl_Principal.Controls.Add(Me.lbl_tabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.btn_tabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.txt_tabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.lkb_tabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.ehtFuncionario)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(743, 723)
        Me.pnl_Principal.TabIndex = 20
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.cmbRenovarContrato)
        Me.Panel22.Controls.Add(Me.Label16)
        Me.Panel22.Location = New System.Drawing.Point(-1, 686)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(743, 27)
        Me.Panel22.TabIndex = 40
        Me.Panel22.Tag = ""
        '
        'cmbRenovarContrato
        '
        Me.cmbRenovarContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRenovarContrato.FormattingEnabled = True
        Me.cmbRenovarContrato.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbRenovarContrato.Location = New System.Drawing.Point(173, 3)
        Me.cmbRenovarContrato.Name = "cmbRenovarContrato"
        Me.cmbRenovarContrato.Size = New System.Drawing.Size(60, 21)
        Me.cmbRenovarContrato.TabIndex = 272
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(61, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 13)
        Me.Label16.TabIndex = 273
        Me.Label16.Text = "Renovar Contrato"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(82, 466)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(74, 13)
        Me.Label90.TabIndex = 303
        Me.Label90.Tag = ""
        Me.Label90.Text = "Valor Cotação"
        '
        'txtValorCotacao
        '
        Me.txtValorCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCotacao.Location = New System.Drawing.Point(172, 463)
        Me.txtValorCotacao.Name = "txtValorCotacao"
        Me.txtValorCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txtValorCotacao.TabIndex = 302
        Me.txtValorCotacao.Tag = ""
        Me.txtValorCotacao.Text = "0,00"
        Me.txtValorCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(261, 444)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(200, 13)
        Me.Label15.TabIndex = 301
        Me.Label15.Tag = ""
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(262, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(200, 13)
        Me.Label14.TabIndex = 300
        Me.Label14.Tag = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 442)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 13)
        Me.Label13.TabIndex = 299
        Me.Label13.Tag = ""
        Me.Label13.Text = "Valor em Moeda do Contrato"
        '
        'txtValorConvertido
        '
        Me.txtValorConvertido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorConvertido.Location = New System.Drawing.Point(172, 439)
        Me.txtValorConvertido.Name = "txtValorConvertido"
        Me.txtValorConvertido.Size = New System.Drawing.Size(86, 21)
        Me.txtValorConvertido.TabIndex = 298
        Me.txtValorConvertido.Tag = ""
        Me.txtValorConvertido.Text = "0,00"
        Me.txtValorConvertido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(116, 272)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 297
        Me.Label7.Tag = ""
        Me.Label7.Text = "Moeda"
        '
        'btnMoeda
        '
        Me.btnMoeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoeda.Location = New System.Drawing.Point(234, 266)
        Me.btnMoeda.Name = "btnMoeda"
        Me.btnMoeda.Size = New System.Drawing.Size(25, 23)
        Me.btnMoeda.TabIndex = 296
        Me.btnMoeda.Text = "..."
        Me.btnMoeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoeda.UseVisualStyleBackColor = True
        '
        'txtMoeda
        '
        Me.txtMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoeda.Location = New System.Drawing.Point(173, 267)
        Me.txtMoeda.Name = "txtMoeda"
        Me.txtMoeda.Size = New System.Drawing.Size(60, 21)
        Me.txtMoeda.TabIndex = 295
        Me.txtMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_tabelaContabil
        '
        Me.lbl_tabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tabelaContabil.Location = New System.Drawing.Point(262, 247)
        Me.lbl_tabelaContabil.Name = "lbl_tabelaContabil"
        Me.lbl_tabelaContabil.Size = New System.Drawing.Size(200, 13)
        Me.lbl_tabelaContabil.TabIndex = 294
        Me.lbl_tabelaContabil.Tag = ""
        Me.lbl_tabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btn_tabelaContabil
        '
        Me.btn_tabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tabelaContabil.Location = New System.Drawing.Point(234, 242)
        Me.btn_tabelaContabil.Name = "btn_tabelaContabil"
        Me.btn_tabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_tabelaContabil.TabIndex = 293
        Me.btn_tabelaContabil.TabStop = False
        Me.btn_tabelaContabil.Tag = "tag_tabelaContabil"
        Me.btn_tabelaContabil.Text = "..."
        Me.btn_tabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_tabelaContabil.UseVisualStyleBackColor = True
        '
        'txt_tabelaContabil
        '
        Me.txt_tabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tabelaContabil.Location = New System.Drawing.Point(173, 243)
        Me.txt_tabelaContabil.Name = "txt_tabelaContabil"
        Me.txt_tabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_tabelaContabil.TabIndex = 292
        Me.txt_tabelaContabil.Tag = "tag_TabelaContabil"
        Me.txt_tabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lkb_tabelaContabil
        '
        Me.lkb_tabelaContabil.AutoSize = True
        Me.lkb_tabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_tabelaContabil.LinkColor = System.Drawing.Color.Black
        Me.lkb_tabelaContabil.Location = New System.Drawing.Point(75, 246)
        Me.lkb_tabelaContabil.Name = "lkb_tabelaContabil"
        Me.lkb_tabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.lkb_tabelaContabil.TabIndex = 292
        Me.lkb_tabelaContabil.TabStop = True
        Me.lkb_tabelaContabil.Tag = "tag_tabelaContabil"
        Me.lkb_tabelaContabil.Text = "Tabela Contábil"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.Label4)
        Me.Panel21.Controls.Add(Me.lblCidade)
        Me.Panel21.Controls.Add(Me.btnServico)
        Me.Panel21.Controls.Add(Me.txtCodigoCidade)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 168)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(743, 24)
        Me.Panel21.TabIndex = 261
        Me.Panel21.Tag = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 13)
        Me.Label4.TabIndex = 292
        Me.Label4.Text = "Cidade Prestação Serviço"
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidade.Location = New System.Drawing.Point(262, 7)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(49, 13)
        Me.lblCidade.TabIndex = 291
        Me.lblCidade.Text = "CIDADE"
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(234, 2)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 290
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'txtCodigoCidade
        '
        Me.txtCodigoCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCidade.Location = New System.Drawing.Point(173, 3)
        Me.txtCodigoCidade.Name = "txtCodigoCidade"
        Me.txtCodigoCidade.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoCidade.TabIndex = 289
        Me.txtCodigoCidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ehtFuncionario
        '
        Me.ehtFuncionario.Location = New System.Drawing.Point(87, 216)
        Me.ehtFuncionario.Name = "ehtFuncionario"
        Me.ehtFuncionario.Size = New System.Drawing.Size(599, 26)
        Me.ehtFuncionario.TabIndex = 260
        Me.ehtFuncionario.Text = "ElementHost1"
        Me.ehtFuncionario.Child = Me.UcPesquisaFuncionario1
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cmb_Ativo)
        Me.Panel20.Controls.Add(Me.Label3)
        Me.Panel20.Location = New System.Drawing.Point(-1, 658)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(743, 27)
        Me.Panel20.TabIndex = 39
        Me.Panel20.Tag = ""
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(173, 3)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 272
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(119, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 273
        Me.Label3.Text = "Ativo"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cmb_Forma_Faturamento)
        Me.Panel19.Controls.Add(Me.Label8)
        Me.Panel19.Location = New System.Drawing.Point(-1, 635)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(743, 24)
        Me.Panel19.TabIndex = 38
        Me.Panel19.Tag = "tag_forma_faturamento"
        '
        'cmb_Forma_Faturamento
        '
        Me.cmb_Forma_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Faturamento.FormattingEnabled = True
        Me.cmb_Forma_Faturamento.Items.AddRange(New Object() {"0 - NÃO INFORMADO", "1 - DIÁRIO", "2 - DEZENA", "3 - QUINZENA", "4 - MENSAL", "5 - ESPECIAL"})
        Me.cmb_Forma_Faturamento.Location = New System.Drawing.Point(173, 1)
        Me.cmb_Forma_Faturamento.Name = "cmb_Forma_Faturamento"
        Me.cmb_Forma_Faturamento.Size = New System.Drawing.Size(151, 21)
        Me.cmb_Forma_Faturamento.TabIndex = 275
        Me.cmb_Forma_Faturamento.Tag = "tag_forma_faturamento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(39, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 13)
        Me.Label8.TabIndex = 274
        Me.Label8.Tag = "tag_forma_faturamento"
        Me.Label8.Text = "Forma de Faturamento"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_OBS)
        Me.Panel18.Controls.Add(Me.Label2)
        Me.Panel18.Location = New System.Drawing.Point(-1, 591)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(743, 42)
        Me.Panel18.TabIndex = 37
        Me.Panel18.Tag = "tag_obs"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(173, 4)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(555, 35)
        Me.txt_OBS.TabIndex = 28
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(85, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Comentarios)
        Me.Panel17.Controls.Add(Me.Label62)
        Me.Panel17.Location = New System.Drawing.Point(-1, 553)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(743, 42)
        Me.Panel17.TabIndex = 36
        Me.Panel17.Tag = "tag_Comentarios"
        '
        'txt_Comentarios
        '
        Me.txt_Comentarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Comentarios.Location = New System.Drawing.Point(173, 3)
        Me.txt_Comentarios.MaxLength = 4000
        Me.txt_Comentarios.Multiline = True
        Me.txt_Comentarios.Name = "txt_Comentarios"
        Me.txt_Comentarios.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Comentarios.Size = New System.Drawing.Size(555, 35)
        Me.txt_Comentarios.TabIndex = 210
        Me.txt_Comentarios.Tag = "tag_Comentarios"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(89, 5)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(67, 13)
        Me.Label62.TabIndex = 209
        Me.Label62.Tag = "tag_Comentarios"
        Me.Label62.Text = "Comentários"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_OBS_Interna)
        Me.Panel16.Controls.Add(Me.Label5)
        Me.Panel16.Location = New System.Drawing.Point(-1, 513)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(743, 42)
        Me.Panel16.TabIndex = 35
        Me.Panel16.Tag = "tag" & Global.Microsoft.VisualBasic.ChrW(57375) & "_obs_interna"
        '
        'txt_OBS_Interna
        '
        Me.txt_OBS_Interna.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS_Interna.Location = New System.Drawing.Point(173, 3)
        Me.txt_OBS_Interna.Multiline = True
        Me.txt_OBS_Interna.Name = "txt_OBS_Interna"
        Me.txt_OBS_Interna.Size = New System.Drawing.Size(555, 35)
        Me.txt_OBS_Interna.TabIndex = 201
        Me.txt_OBS_Interna.Tag = "tag" & Global.Microsoft.VisualBasic.ChrW(57375) & "_obs_interna"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(42, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 13)
        Me.Label5.TabIndex = 200
        Me.Label5.Tag = "tag" & Global.Microsoft.VisualBasic.ChrW(57375) & "_obs_interna"
        Me.Label5.Text = "Observações Internas"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Label6)
        Me.Panel15.Controls.Add(Me.txt_Local_Prestacao_Servico)
        Me.Panel15.Location = New System.Drawing.Point(-1, 487)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(743, 24)
        Me.Panel15.TabIndex = 34
        Me.Panel15.Tag = "tag_Local_Prestacao_Servico"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 13)
        Me.Label6.TabIndex = 208
        Me.Label6.Tag = "tag_Local_Prestacao_Servico"
        Me.Label6.Text = "Local da Prestação do Serviço"
        '
        'txt_Local_Prestacao_Servico
        '
        Me.txt_Local_Prestacao_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Local_Prestacao_Servico.Location = New System.Drawing.Point(173, 3)
        Me.txt_Local_Prestacao_Servico.Name = "txt_Local_Prestacao_Servico"
        Me.txt_Local_Prestacao_Servico.Size = New System.Drawing.Size(555, 21)
        Me.txt_Local_Prestacao_Servico.TabIndex = 207
        Me.txt_Local_Prestacao_Servico.Tag = "tag_Local_Prestacao_Servico"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Label10)
        Me.Panel14.Controls.Add(Me.Label30)
        Me.Panel14.Controls.Add(Me.txt_VlContrato)
        Me.Panel14.Location = New System.Drawing.Point(-1, 412)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(743, 25)
        Me.Panel14.TabIndex = 33
        Me.Panel14.Tag = "tag_Valor_Contrato"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(260, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 295
        Me.Label10.Tag = ""
        Me.Label10.Text = "R$"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(64, 6)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(92, 13)
        Me.Label30.TabIndex = 283
        Me.Label30.Tag = "tag_Valor_Contrato"
        Me.Label30.Text = "Valor do Contrato"
        '
        'txt_VlContrato
        '
        Me.txt_VlContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlContrato.Location = New System.Drawing.Point(173, 3)
        Me.txt_VlContrato.Name = "txt_VlContrato"
        Me.txt_VlContrato.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlContrato.TabIndex = 282
        Me.txt_VlContrato.Tag = "tag_Valor_Contrato"
        Me.txt_VlContrato.Text = "0,00"
        Me.txt_VlContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Label12)
        Me.Panel13.Controls.Add(Me.txt_NrContrato)
        Me.Panel13.Location = New System.Drawing.Point(-1, 387)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(743, 26)
        Me.Panel13.TabIndex = 32
        Me.Panel13.Tag = "tag_Nro_Contrato"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(51, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 13)
        Me.Label12.TabIndex = 281
        Me.Label12.Tag = "tag_Nro_Contrato"
        Me.Label12.Text = "Número do Contrato"
        '
        'txt_NrContrato
        '
        Me.txt_NrContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrContrato.Location = New System.Drawing.Point(173, 3)
        Me.txt_NrContrato.MaxLength = 20
        Me.txt_NrContrato.Name = "txt_NrContrato"
        Me.txt_NrContrato.Size = New System.Drawing.Size(174, 21)
        Me.txt_NrContrato.TabIndex = 280
        Me.txt_NrContrato.Tag = "tag_Nro_Contrato"
        Me.txt_NrContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label11)
        Me.Panel12.Controls.Add(Me.txt_Ano_Reajuste)
        Me.Panel12.Location = New System.Drawing.Point(-1, 361)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(743, 24)
        Me.Panel12.TabIndex = 31
        Me.Panel12.Tag = "tag_ano_reajuste"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(69, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 279
        Me.Label11.Tag = "tag_ano_reajuste"
        Me.Label11.Text = "Ano de Reajuste"
        '
        'txt_Ano_Reajuste
        '
        Me.txt_Ano_Reajuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ano_Reajuste.Location = New System.Drawing.Point(173, 3)
        Me.txt_Ano_Reajuste.MaxLength = 4
        Me.txt_Ano_Reajuste.Name = "txt_Ano_Reajuste"
        Me.txt_Ano_Reajuste.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ano_Reajuste.TabIndex = 278
        Me.txt_Ano_Reajuste.Tag = "tag_ano_reajuste"
        Me.txt_Ano_Reajuste.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmb_Mes_Reajuste)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Location = New System.Drawing.Point(-1, 337)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(743, 24)
        Me.Panel11.TabIndex = 30
        Me.Panel11.Tag = "tag_mes_reajuste"
        '
        'cmb_Mes_Reajuste
        '
        Me.cmb_Mes_Reajuste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mes_Reajuste.FormattingEnabled = True
        Me.cmb_Mes_Reajuste.Items.AddRange(New Object() {"", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.cmb_Mes_Reajuste.Location = New System.Drawing.Point(173, 3)
        Me.cmb_Mes_Reajuste.Name = "cmb_Mes_Reajuste"
        Me.cmb_Mes_Reajuste.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Mes_Reajuste.TabIndex = 276
        Me.cmb_Mes_Reajuste.Tag = "tag_mes_reajuste"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(69, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 13)
        Me.Label9.TabIndex = 277
        Me.Label9.Tag = "tag_mes_reajuste"
        Me.Label9.Text = "Mês de Reajuste"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lab_DtFinal)
        Me.Panel10.Controls.Add(Me.txt_DtFinal)
        Me.Panel10.Location = New System.Drawing.Point(-1, 313)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(743, 24)
        Me.Panel10.TabIndex = 29
        Me.Panel10.Tag = ""
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(92, 7)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(63, 13)
        Me.lab_DtFinal.TabIndex = 192
        Me.lab_DtFinal.Text = "Data Final"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(173, 3)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 191
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lab_DtInicial)
        Me.Panel9.Controls.Add(Me.txt_DtInicial)
        Me.Panel9.Location = New System.Drawing.Point(-1, 289)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(743, 25)
        Me.Panel9.TabIndex = 28
        Me.Panel9.Tag = ""
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(85, 7)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(71, 13)
        Me.lab_DtInicial.TabIndex = 191
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(173, 3)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 190
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(LinkLabel45)
        Me.Panel8.Controls.Add(Me.lbl_Obra)
        Me.Panel8.Controls.Add(Me.txt_Obra)
        Me.Panel8.Controls.Add(Me.btn_Obra)
        Me.Panel8.Location = New System.Drawing.Point(0, 192)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(743, 24)
        Me.Panel8.TabIndex = 27
        Me.Panel8.Tag = "tag_obra"
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(262, 7)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 290
        Me.lbl_Obra.Tag = ""
        Me.lbl_Obra.Text = "OBRA"
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(173, 3)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 288
        Me.txt_Obra.Tag = "tag_obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(234, 2)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 289
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lkb_Equipamento)
        Me.Panel7.Controls.Add(Me.lbl_Equipamento)
        Me.Panel7.Controls.Add(Me.txt_Equipamento)
        Me.Panel7.Controls.Add(Me.btn_Equipamento)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 144)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(743, 24)
        Me.Panel7.TabIndex = 26
        Me.Panel7.Tag = "tag_equipamento"
        '
        'lkb_Equipamento
        '
        Me.lkb_Equipamento.AutoSize = True
        Me.lkb_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Equipamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Equipamento.Location = New System.Drawing.Point(87, 8)
        Me.lkb_Equipamento.Name = "lkb_Equipamento"
        Me.lkb_Equipamento.Size = New System.Drawing.Size(69, 13)
        Me.lkb_Equipamento.TabIndex = 290
        Me.lkb_Equipamento.TabStop = True
        Me.lkb_Equipamento.Tag = "tag_equipamento"
        Me.lkb_Equipamento.Text = "Equipamento"
        '
        'lbl_Equipamento
        '
        Me.lbl_Equipamento.AutoSize = True
        Me.lbl_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Equipamento.Location = New System.Drawing.Point(261, 7)
        Me.lbl_Equipamento.Name = "lbl_Equipamento"
        Me.lbl_Equipamento.Size = New System.Drawing.Size(87, 13)
        Me.lbl_Equipamento.TabIndex = 289
        Me.lbl_Equipamento.Tag = ""
        Me.lbl_Equipamento.Text = "EQUIPAMENTO"
        '
        'txt_Equipamento
        '
        Me.txt_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Equipamento.Location = New System.Drawing.Point(173, 3)
        Me.txt_Equipamento.MaxLength = 9
        Me.txt_Equipamento.Name = "txt_Equipamento"
        Me.txt_Equipamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Equipamento.TabIndex = 287
        Me.txt_Equipamento.Tag = "tag_equipamento"
        Me.txt_Equipamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Equipamento
        '
        Me.btn_Equipamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Equipamento.Location = New System.Drawing.Point(234, 2)
        Me.btn_Equipamento.Name = "btn_Equipamento"
        Me.btn_Equipamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Equipamento.TabIndex = 288
        Me.btn_Equipamento.TabStop = False
        Me.btn_Equipamento.Tag = "tag_equipamento"
        Me.btn_Equipamento.Text = "..."
        Me.btn_Equipamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Equipamento.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel6.Controls.Add(Me.lbl_FrPagto)
        Me.Panel6.Controls.Add(Me.btn_FrPagto)
        Me.Panel6.Controls.Add(Me.txt_FrPagto)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 120)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(743, 24)
        Me.Panel6.TabIndex = 25
        Me.Panel6.Tag = "tag_forma_pagto"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(62, 8)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(94, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 289
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Tag = "tag_forma_pagto"
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(261, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 288
        Me.lbl_FrPagto.Tag = ""
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(234, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 287
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_forma_pagto"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(173, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 286
        Me.txt_FrPagto.Tag = "tag_forma_pagto"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lkb_Carteira)
        Me.Panel5.Controls.Add(Me.lbl_Carteira)
        Me.Panel5.Controls.Add(Me.btn_Carteira)
        Me.Panel5.Controls.Add(Me.txt_Carteira)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 96)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(743, 24)
        Me.Panel5.TabIndex = 24
        Me.Panel5.Tag = "tag_carteira"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(110, 8)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Carteira.TabIndex = 288
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Tag = "tag_carteira"
        Me.lkb_Carteira.Text = "Carteira"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(261, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 287
        Me.lbl_Carteira.Tag = ""
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(234, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 286
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(173, 3)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 285
        Me.txt_Carteira.Tag = "tag_carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lkb_Indice)
        Me.Panel4.Controls.Add(Me.lbl_Indice)
        Me.Panel4.Controls.Add(Me.btn_Indice)
        Me.Panel4.Controls.Add(Me.txt_Indice)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(743, 24)
        Me.Panel4.TabIndex = 23
        Me.Panel4.Tag = ""
        '
        'lkb_Indice
        '
        Me.lkb_Indice.AutoSize = True
        Me.lkb_Indice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Indice.LinkColor = System.Drawing.Color.Black
        Me.lkb_Indice.Location = New System.Drawing.Point(114, 7)
        Me.lkb_Indice.Name = "lkb_Indice"
        Me.lkb_Indice.Size = New System.Drawing.Size(42, 13)
        Me.lkb_Indice.TabIndex = 292
        Me.lkb_Indice.TabStop = True
        Me.lkb_Indice.Text = "Índice"
        '
        'lbl_Indice
        '
        Me.lbl_Indice.AutoSize = True
        Me.lbl_Indice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Indice.Location = New System.Drawing.Point(262, 7)
        Me.lbl_Indice.Name = "lbl_Indice"
        Me.lbl_Indice.Size = New System.Drawing.Size(45, 13)
        Me.lbl_Indice.TabIndex = 291
        Me.lbl_Indice.Text = "INDICE"
        '
        'btn_Indice
        '
        Me.btn_Indice.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indice.Location = New System.Drawing.Point(234, 2)
        Me.btn_Indice.Name = "btn_Indice"
        Me.btn_Indice.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indice.TabIndex = 290
        Me.btn_Indice.Text = "..."
        Me.btn_Indice.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indice.UseVisualStyleBackColor = True
        '
        'txt_Indice
        '
        Me.txt_Indice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Indice.Location = New System.Drawing.Point(173, 3)
        Me.txt_Indice.Name = "txt_Indice"
        Me.txt_Indice.Size = New System.Drawing.Size(60, 21)
        Me.txt_Indice.TabIndex = 289
        Me.txt_Indice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lkb_Servico)
        Me.Panel3.Controls.Add(Me.lbl_Servico)
        Me.Panel3.Controls.Add(Me.btn_Servico)
        Me.Panel3.Controls.Add(Me.txt_Servico)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(743, 24)
        Me.Panel3.TabIndex = 22
        Me.Panel3.Tag = ""
        '
        'lkb_Servico
        '
        Me.lkb_Servico.AutoSize = True
        Me.lkb_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Servico.LinkColor = System.Drawing.Color.Black
        Me.lkb_Servico.Location = New System.Drawing.Point(107, 7)
        Me.lkb_Servico.Name = "lkb_Servico"
        Me.lkb_Servico.Size = New System.Drawing.Size(49, 13)
        Me.lkb_Servico.TabIndex = 287
        Me.lkb_Servico.TabStop = True
        Me.lkb_Servico.Text = "Serviço"
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(262, 7)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 286
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(234, 2)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 285
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(173, 3)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 284
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lkb_Entidade)
        Me.Panel2.Controls.Add(Me.lbl_Entidade)
        Me.Panel2.Controls.Add(Me.btn_Entidade)
        Me.Panel2.Controls.Add(Me.txt_Entidade)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(743, 24)
        Me.Panel2.TabIndex = 21
        Me.Panel2.Tag = ""
        '
        'lkb_Entidade
        '
        Me.lkb_Entidade.AutoSize = True
        Me.lkb_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Entidade.LinkColor = System.Drawing.Color.Black
        Me.lkb_Entidade.Location = New System.Drawing.Point(100, 7)
        Me.lkb_Entidade.Name = "lkb_Entidade"
        Me.lkb_Entidade.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Entidade.TabIndex = 286
        Me.lkb_Entidade.TabStop = True
        Me.lkb_Entidade.Text = "Entidade"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(262, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 285
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(234, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 284
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(173, 3)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 283
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Codigo)
        Me.Panel1.Controls.Add(Me.lbl_Cod)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(743, 24)
        Me.Panel1.TabIndex = 20
        Me.Panel1.Tag = ""
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(173, 2)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 5
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(234, 6)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 6
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(111, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Código"
        '
        'frm_Contratos_Gestao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 772)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Contratos_Gestao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Contratos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
