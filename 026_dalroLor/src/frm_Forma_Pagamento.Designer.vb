Partial Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Forma_Pagamento))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txt_FrPagto = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lbl_Cod = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.cmb_VerificarCredito = New System.Windows.Forms.ComboBox()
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
		Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
		Me.btn_Detalhamento_FrPagto_Vinculada = New System.Windows.Forms.ToolStripMenuItem()
		Me.btn_DescontoPorValor = New System.Windows.Forms.ToolStripMenuItem()
		Me.btnIntervalosPercentuais = New System.Windows.Forms.ToolStripMenuItem()
		Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
		Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
		Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txt_NrDias_Limite = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txt_NrDias = New System.Windows.Forms.TextBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btn_Adicionar_Intervalo_Multiplo = New System.Windows.Forms.Button()
		Me.dgv_Intervalos = New System.Windows.Forms.DataGridView()
		Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.NR_DIAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.NR_DIAS_LIMITE = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.X_EXCLUIR = New System.Windows.Forms.DataGridViewButtonColumn()
		Me.btn_Adicionar_Intervalo = New System.Windows.Forms.Button()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.cmb_X_PDV_CONSULTA_CHEQUE = New System.Windows.Forms.ComboBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.cmb_Tipo_Pagto = New System.Windows.Forms.ComboBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.cmb_VerificaParcelas = New System.Windows.Forms.ComboBox()
		Me.gb_PDV = New System.Windows.Forms.GroupBox()
		Me.cmbGerarNFCE = New System.Windows.Forms.ComboBox()
		Me.Label74 = New System.Windows.Forms.Label()
		Me.Label73 = New System.Windows.Forms.Label()
		Me.lbl_ContaCorrente = New System.Windows.Forms.Label()
		Me.btnContaCorrente = New System.Windows.Forms.Button()
		Me.txt_ContaCorrente = New System.Windows.Forms.TextBox()
		Me.Label72 = New System.Windows.Forms.Label()
		Me.lblTabelaContabil = New System.Windows.Forms.Label()
		Me.btnTabelaContabil = New System.Windows.Forms.Button()
		Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
		Me.Label66 = New System.Windows.Forms.Label()
		Me.cmbTransacaoDadosPos = New System.Windows.Forms.ComboBox()
		Me.cmb_Imprimir_Comprovante_Troca = New System.Windows.Forms.ComboBox()
		Me.Label61 = New System.Windows.Forms.Label()
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV = New System.Windows.Forms.ComboBox()
		Me.Label59 = New System.Windows.Forms.Label()
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda = New System.Windows.Forms.ComboBox()
		Me.Label55 = New System.Windows.Forms.Label()
		Me.txt_NrDia_Padrao_Virada = New System.Windows.Forms.TextBox()
		Me.Label53 = New System.Windows.Forms.Label()
		Me.cmb_Contas_Receber = New System.Windows.Forms.ComboBox()
		Me.Label48 = New System.Windows.Forms.Label()
		Me.cmb_Caixa_Diario = New System.Windows.Forms.ComboBox()
		Me.Label47 = New System.Windows.Forms.Label()
		Me.txt_Tabela_Contabil = New System.Windows.Forms.TextBox()
		Me.cmb_X_PDV = New System.Windows.Forms.ComboBox()
		Me.Label29 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.txt_NomeCupom_Fiscal = New System.Windows.Forms.TextBox()
		Me.Label24 = New System.Windows.Forms.Label()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.cmb_TEF_POS = New System.Windows.Forms.ComboBox()
		Me.txt_PrAdministradora_TEF = New System.Windows.Forms.TextBox()
		Me.Label23 = New System.Windows.Forms.Label()
		Me.txt_NrDia_Padrao_Vencimento = New System.Windows.Forms.TextBox()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.cmb_Carne = New System.Windows.Forms.ComboBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label54 = New System.Windows.Forms.Label()
		Me.cmb_Copia_Cupom = New System.Windows.Forms.ComboBox()
		Me.txt_Entidade = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label22 = New System.Windows.Forms.Label()
		Me.cmb_Abre_Gaveta_Dinheiro = New System.Windows.Forms.ComboBox()
		Me.cmb_Padrao_Gerar_Financeiro_TEF = New System.Windows.Forms.ComboBox()
		Me.lbl_Entidade = New System.Windows.Forms.Label()
		Me.btn_Entidade = New System.Windows.Forms.Button()
		Me.Label41 = New System.Windows.Forms.Label()
		Me.cmb_TEF = New System.Windows.Forms.ComboBox()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.txt_Carteira = New System.Windows.Forms.TextBox()
		Me.Label20 = New System.Windows.Forms.Label()
		Me.btn_Carteira = New System.Windows.Forms.Button()
		Me.lbl_Carteira = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.txt_PrMaximoDesconto = New System.Windows.Forms.TextBox()
		Me.Label40 = New System.Windows.Forms.Label()
		Me.txt_VlMaximoDesconto = New System.Windows.Forms.TextBox()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.txt_VlAdicional = New System.Windows.Forms.TextBox()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.cmb_Cheque = New System.Windows.Forms.ComboBox()
		Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
		Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.cmb_Entrada_Percentual = New System.Windows.Forms.ComboBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.cmb_Exibir_Somente_Compra = New System.Windows.Forms.ComboBox()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.cmb_Exibir_Somente_Venda = New System.Windows.Forms.ComboBox()
		Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
		Me.Label38 = New System.Windows.Forms.Label()
		Me.txt_PrComissao = New System.Windows.Forms.TextBox()
		Me.Label37 = New System.Windows.Forms.Label()
		Me.Label36 = New System.Windows.Forms.Label()
		Me.cmb_Entrada_Valor = New System.Windows.Forms.ComboBox()
		Me.cmb_Calcular_Adicional_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.Label35 = New System.Windows.Forms.Label()
		Me.cmb_Total_Frete_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.Label34 = New System.Windows.Forms.Label()
		Me.cmb_Desconta_Retencao_Pis_Cofins = New System.Windows.Forms.ComboBox()
		Me.Label33 = New System.Windows.Forms.Label()
		Me.cmb_Geral_Condicao_Especial = New System.Windows.Forms.ComboBox()
		Me.Label32 = New System.Windows.Forms.Label()
		Me.txt_PrMarkup_Tabela_Preco = New System.Windows.Forms.TextBox()
		Me.Label31 = New System.Windows.Forms.Label()
		Me.txt_Status_Situacao_Fluxo_Orcamentos = New System.Windows.Forms.TextBox()
		Me.lab_Status_Situacao_Fluxo_Orcamentos = New System.Windows.Forms.Label()
		Me.lbl_Status_Situacao_Fluxo_Orcamentos = New System.Windows.Forms.Label()
		Me.btn_Status_Situacao_Fluxo_Orcamentos = New System.Windows.Forms.Button()
		Me.lbl_Moeda = New System.Windows.Forms.Label()
		Me.btn_Moeda = New System.Windows.Forms.Button()
		Me.Label39 = New System.Windows.Forms.Label()
		Me.txt_Moeda = New System.Windows.Forms.TextBox()
		Me.Label30 = New System.Windows.Forms.Label()
		Me.cmb_Integracao_web = New System.Windows.Forms.ComboBox()
		Me.Label28 = New System.Windows.Forms.Label()
		Me.txt_PrAdicional = New System.Windows.Forms.TextBox()
		Me.Label27 = New System.Windows.Forms.Label()
		Me.cmb_Total_ICMSST_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.cmb_Desconta_Retencao = New System.Windows.Forms.ComboBox()
		Me.Label78 = New System.Windows.Forms.Label()
		Me.Label26 = New System.Windows.Forms.Label()
		Me.cmb_Total_IPI_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.txt_PrMaximoDesconto_Produto_Promocao = New System.Windows.Forms.TextBox()
		Me.Label25 = New System.Windows.Forms.Label()
		Me.txt_Codigo = New System.Windows.Forms.TextBox()
		Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
		Me.chkVincularPagamentoDfe = New System.Windows.Forms.CheckBox()
		Me.Label62 = New System.Windows.Forms.Label()
		Me.cmbParcelamento = New System.Windows.Forms.ComboBox()
		Me.ckxPadraoEcommerce = New System.Windows.Forms.CheckBox()
		Me.chkPadraoTipoPagamento = New System.Windows.Forms.CheckBox()
		Me.cmb_Tipo_Pagamento_NFCe = New System.Windows.Forms.ComboBox()
		Me.Label50 = New System.Windows.Forms.Label()
		Me.cbxFormaPagamentoEcommerce = New System.Windows.Forms.ComboBox()
		Me.Label63 = New System.Windows.Forms.Label()
		Me.pnl_Principal = New System.Windows.Forms.Panel()
		Me.Panel30 = New System.Windows.Forms.Panel()
		Me.Panel29 = New System.Windows.Forms.Panel()
		Me.Panel40 = New System.Windows.Forms.Panel()
		Me.Label75 = New System.Windows.Forms.Label()
		Me.cmbIgnorarContabilizacaoFinanceira = New System.Windows.Forms.ComboBox()
		Me.Label76 = New System.Windows.Forms.Label()
		Me.Panel37 = New System.Windows.Forms.Panel()
		Me.cmbExibirQrCode = New System.Windows.Forms.ComboBox()
		Me.Label67 = New System.Windows.Forms.Label()
		Me.Panel36 = New System.Windows.Forms.Panel()
		Me.lblCarteiraDigital = New System.Windows.Forms.Label()
		Me.btnCarteiraDigital = New System.Windows.Forms.Button()
		Me.txtCarteiraDigital = New System.Windows.Forms.TextBox()
		Me.Label65 = New System.Windows.Forms.Label()
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana = New System.Windows.Forms.Panel()
		Me.txtFilial = New System.Windows.Forms.TextBox()
		Me.lab_Filial = New System.Windows.Forms.Label()
		Me.btn_Filial = New System.Windows.Forms.Button()
		Me.lblFilial = New System.Windows.Forms.Label()
		Me.Label58 = New System.Windows.Forms.Label()
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana = New System.Windows.Forms.ComboBox()
		Me.Panel33 = New System.Windows.Forms.Panel()
		Me.Label52 = New System.Windows.Forms.Label()
		Me.cmb_Metodo_Calculo_Indice_Venda = New System.Windows.Forms.ComboBox()
		Me.Panel38 = New System.Windows.Forms.Panel()
		Me.txt_PrJuro_Composto = New System.Windows.Forms.TextBox()
		Me.Label68 = New System.Windows.Forms.Label()
		Me.pnlBandeira = New System.Windows.Forms.Panel()
		Me.txtBandeira = New System.Windows.Forms.TextBox()
		Me.lblBandeira = New System.Windows.Forms.Label()
		Me.Label64 = New System.Windows.Forms.Label()
		Me.btnBandeira = New System.Windows.Forms.Button()
		Me.Panel32 = New System.Windows.Forms.Panel()
		Me.txt_PrIndice_Venda = New System.Windows.Forms.TextBox()
		Me.Label51 = New System.Windows.Forms.Label()
		Me.Panel28 = New System.Windows.Forms.Panel()
		Me.txt_VlMinimo_Parcela = New System.Windows.Forms.TextBox()
		Me.Label45 = New System.Windows.Forms.Label()
		Me.Label46 = New System.Windows.Forms.Label()
		Me.Panel27 = New System.Windows.Forms.Panel()
		Me.txt_PrDesconto_Sugerido = New System.Windows.Forms.TextBox()
		Me.Label44 = New System.Windows.Forms.Label()
		Me.Panel26 = New System.Windows.Forms.Panel()
		Me.txt_VlMinimo_Venda_Descontos = New System.Windows.Forms.TextBox()
		Me.Label42 = New System.Windows.Forms.Label()
		Me.Label43 = New System.Windows.Forms.Label()
		Me.Panel25 = New System.Windows.Forms.Panel()
		Me.Panel24 = New System.Windows.Forms.Panel()
		Me.Panel23 = New System.Windows.Forms.Panel()
		Me.Panel22 = New System.Windows.Forms.Panel()
		Me.Panel21 = New System.Windows.Forms.Panel()
		Me.Panel20 = New System.Windows.Forms.Panel()
		Me.Panel19 = New System.Windows.Forms.Panel()
		Me.pnl_Extensao_Contabil = New System.Windows.Forms.Panel()
		Me.txt_Extensao_Contabil = New System.Windows.Forms.TextBox()
		Me.Label60 = New System.Windows.Forms.Label()
		Me.Panel18 = New System.Windows.Forms.Panel()
		Me.Panel17 = New System.Windows.Forms.Panel()
		Me.Panel16 = New System.Windows.Forms.Panel()
		Me.Panel31 = New System.Windows.Forms.Panel()
		Me.Label49 = New System.Windows.Forms.Label()
		Me.cmb_Detalhar_Parcelas_XML_NFe = New System.Windows.Forms.ComboBox()
		Me.Panel35 = New System.Windows.Forms.Panel()
		Me.Label57 = New System.Windows.Forms.Label()
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF = New System.Windows.Forms.ComboBox()
		Me.Panel15 = New System.Windows.Forms.Panel()
		Me.Panel14 = New System.Windows.Forms.Panel()
		Me.Panel13 = New System.Windows.Forms.Panel()
		Me.Panel12 = New System.Windows.Forms.Panel()
		Me.Panel11 = New System.Windows.Forms.Panel()
		Me.Panel10 = New System.Windows.Forms.Panel()
		Me.Panel34 = New System.Windows.Forms.Panel()
		Me.Label71 = New System.Windows.Forms.Label()
		Me.cmb_Desconta_Retencao_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.Label56 = New System.Windows.Forms.Label()
		Me.Panel9 = New System.Windows.Forms.Panel()
		Me.Label70 = New System.Windows.Forms.Label()
		Me.Panel39 = New System.Windows.Forms.Panel()
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela = New System.Windows.Forms.ComboBox()
		Me.Label69 = New System.Windows.Forms.Label()
		Me.Panel8 = New System.Windows.Forms.Panel()
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.pnlGerarDiferencaPrimeiraParcela = New System.Windows.Forms.Panel()
		Me.cmb_GerarDiferencaPrimeiraParcela = New System.Windows.Forms.ComboBox()
		Me.labelGerarDiferencaPrimeiraParcela = New System.Windows.Forms.Label()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.lay_Produto = New System.Windows.Forms.Panel()
		Me.bar_Menu.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		CType(Me.dgv_Intervalos, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gb_PDV.SuspendLayout()
		Me.stb_Usuarios.SuspendLayout()
		Me.pnl_Cabecalho.SuspendLayout()
		Me.pnl_Principal.SuspendLayout()
		Me.Panel30.SuspendLayout()
		Me.Panel29.SuspendLayout()
		Me.Panel40.SuspendLayout()
		Me.Panel37.SuspendLayout()
		Me.Panel36.SuspendLayout()
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.SuspendLayout()
		Me.Panel33.SuspendLayout()
		Me.Panel38.SuspendLayout()
		Me.pnlBandeira.SuspendLayout()
		Me.Panel32.SuspendLayout()
		Me.Panel28.SuspendLayout()
		Me.Panel27.SuspendLayout()
		Me.Panel26.SuspendLayout()
		Me.Panel25.SuspendLayout()
		Me.Panel24.SuspendLayout()
		Me.Panel23.SuspendLayout()
		Me.Panel22.SuspendLayout()
		Me.Panel21.SuspendLayout()
		Me.Panel20.SuspendLayout()
		Me.Panel19.SuspendLayout()
		Me.pnl_Extensao_Contabil.SuspendLayout()
		Me.Panel18.SuspendLayout()
		Me.Panel17.SuspendLayout()
		Me.Panel16.SuspendLayout()
		Me.Panel31.SuspendLayout()
		Me.Panel35.SuspendLayout()
		Me.Panel15.SuspendLayout()
		Me.Panel14.SuspendLayout()
		Me.Panel13.SuspendLayout()
		Me.Panel12.SuspendLayout()
		Me.Panel11.SuspendLayout()
		Me.Panel10.SuspendLayout()
		Me.Panel34.SuspendLayout()
		Me.Panel9.SuspendLayout()
		Me.Panel39.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.pnlGerarDiferencaPrimeiraParcela.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.lay_Produto.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(265, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(45, 13)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "Código"
		'
		'txt_FrPagto
		'
		Me.txt_FrPagto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_FrPagto.Location = New System.Drawing.Point(325, 29)
		Me.txt_FrPagto.MaxLength = 100
		Me.txt_FrPagto.Name = "txt_FrPagto"
		Me.txt_FrPagto.Size = New System.Drawing.Size(383, 21)
		Me.txt_FrPagto.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(271, 33)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(39, 13)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "Nome"
		'
		'lbl_Cod
		'
		Me.lbl_Cod.AutoSize = True
		Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Cod.Location = New System.Drawing.Point(392, 9)
		Me.lbl_Cod.Name = "lbl_Cod"
		Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
		Me.lbl_Cod.TabIndex = 1
		Me.lbl_Cod.Text = "00000"
		Me.lbl_Cod.Visible = False
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(226, 4)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(84, 13)
		Me.Label10.TabIndex = 28
		Me.Label10.Tag = "tag_VerificarCredito"
		Me.Label10.Text = "Verificar Crédito"
		'
		'cmb_VerificarCredito
		'
		Me.cmb_VerificarCredito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_VerificarCredito.FormattingEnabled = True
		Me.cmb_VerificarCredito.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_VerificarCredito.Location = New System.Drawing.Point(325, 0)
		Me.cmb_VerificarCredito.Name = "cmb_VerificarCredito"
		Me.cmb_VerificarCredito.Size = New System.Drawing.Size(60, 21)
		Me.cmb_VerificarCredito.TabIndex = 4
		Me.cmb_VerificarCredito.Tag = "tag_VerificarCredito"
		'
		'bar_Menu
		'
		Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Detalhamento, Me.btn_Sair, Me.btn_Historico_Alteracoes, Me.btn_Copiar})
		Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
		Me.bar_Menu.Name = "bar_Menu"
		Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.bar_Menu.Size = New System.Drawing.Size(1312, 25)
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
		'btn_Detalhamento
		'
		Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_FrPagto_Vinculada, Me.btn_DescontoPorValor, Me.btnIntervalosPercentuais})
		Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
		Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Detalhamento.Name = "btn_Detalhamento"
		Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
		Me.btn_Detalhamento.ToolTipText = "Detalhamento"
		'
		'btn_Detalhamento_FrPagto_Vinculada
		'
		Me.btn_Detalhamento_FrPagto_Vinculada.Name = "btn_Detalhamento_FrPagto_Vinculada"
		Me.btn_Detalhamento_FrPagto_Vinculada.Size = New System.Drawing.Size(310, 22)
		Me.btn_Detalhamento_FrPagto_Vinculada.Text = "Forma de Pagamento Vinculadas"
		'
		'btn_DescontoPorValor
		'
		Me.btn_DescontoPorValor.Name = "btn_DescontoPorValor"
		Me.btn_DescontoPorValor.Size = New System.Drawing.Size(310, 22)
		Me.btn_DescontoPorValor.Text = "Desconto por Valor (Pré-Venda / Orçamento)"
		'
		'btnIntervalosPercentuais
		'
		Me.btnIntervalosPercentuais.Name = "btnIntervalosPercentuais"
		Me.btnIntervalosPercentuais.Size = New System.Drawing.Size(310, 22)
		Me.btnIntervalosPercentuais.Text = "Intervalos e Percentuais"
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
		'btn_Copiar
		'
		Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
		Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Copiar.Name = "btn_Copiar"
		Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
		Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(225, 41)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(75, 13)
		Me.Label6.TabIndex = 94
		Me.Label6.Text = "Nr. Dias Limite"
		'
		'txt_NrDias_Limite
		'
		Me.txt_NrDias_Limite.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_NrDias_Limite.Location = New System.Drawing.Point(316, 38)
		Me.txt_NrDias_Limite.MaxLength = 4
		Me.txt_NrDias_Limite.Name = "txt_NrDias_Limite"
		Me.txt_NrDias_Limite.Size = New System.Drawing.Size(63, 21)
		Me.txt_NrDias_Limite.TabIndex = 1
		Me.txt_NrDias_Limite.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(181, 17)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(119, 13)
		Me.Label3.TabIndex = 93
		Me.Label3.Text = "Nr. de Dias / Intervalos"
		'
		'txt_NrDias
		'
		Me.txt_NrDias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_NrDias.Location = New System.Drawing.Point(316, 14)
		Me.txt_NrDias.MaxLength = 4
		Me.txt_NrDias.Name = "txt_NrDias"
		Me.txt_NrDias.Size = New System.Drawing.Size(63, 21)
		Me.txt_NrDias.TabIndex = 0
		Me.txt_NrDias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.btn_Adicionar_Intervalo_Multiplo)
		Me.GroupBox1.Controls.Add(Me.dgv_Intervalos)
		Me.GroupBox1.Controls.Add(Me.btn_Adicionar_Intervalo)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.txt_NrDias_Limite)
		Me.GroupBox1.Controls.Add(Me.txt_NrDias)
		Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(1283, 260)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Tag = "tag_Definicao_Intervaloes"
		Me.GroupBox1.Text = " Definição dos Intervalos "
		'
		'btn_Adicionar_Intervalo_Multiplo
		'
		Me.btn_Adicionar_Intervalo_Multiplo.Location = New System.Drawing.Point(461, 37)
		Me.btn_Adicionar_Intervalo_Multiplo.Name = "btn_Adicionar_Intervalo_Multiplo"
		Me.btn_Adicionar_Intervalo_Multiplo.Size = New System.Drawing.Size(168, 23)
		Me.btn_Adicionar_Intervalo_Multiplo.TabIndex = 3
		Me.btn_Adicionar_Intervalo_Multiplo.Text = "Adicionar Múltiplos Intervalos"
		Me.btn_Adicionar_Intervalo_Multiplo.UseVisualStyleBackColor = True
		'
		'dgv_Intervalos
		'
		Me.dgv_Intervalos.AllowUserToAddRows = False
		Me.dgv_Intervalos.AllowUserToDeleteRows = False
		Me.dgv_Intervalos.AllowUserToOrderColumns = True
		Me.dgv_Intervalos.BackgroundColor = System.Drawing.Color.White
		Me.dgv_Intervalos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgv_Intervalos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FORMA_PAGAMENTO, Me.CD_ITEM, Me.NR_DIAS, Me.NR_DIAS_LIMITE, Me.X_EXCLUIR})
		Me.dgv_Intervalos.Location = New System.Drawing.Point(316, 65)
		Me.dgv_Intervalos.Name = "dgv_Intervalos"
		Me.dgv_Intervalos.Size = New System.Drawing.Size(383, 171)
		Me.dgv_Intervalos.TabIndex = 4
		'
		'CD_FORMA_PAGAMENTO
		'
		Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
		Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
		Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
		Me.CD_FORMA_PAGAMENTO.ReadOnly = True
		Me.CD_FORMA_PAGAMENTO.Visible = False
		Me.CD_FORMA_PAGAMENTO.Width = 65
		'
		'CD_ITEM
		'
		Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.CD_ITEM.DataPropertyName = "CD_ITEM"
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle1
		Me.CD_ITEM.HeaderText = "Item"
		Me.CD_ITEM.Name = "CD_ITEM"
		Me.CD_ITEM.ReadOnly = True
		Me.CD_ITEM.Width = 40
		'
		'NR_DIAS
		'
		Me.NR_DIAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.NR_DIAS.DataPropertyName = "NR_DIAS"
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		Me.NR_DIAS.DefaultCellStyle = DataGridViewCellStyle2
		Me.NR_DIAS.HeaderText = "Intervalo"
		Me.NR_DIAS.Name = "NR_DIAS"
		'
		'NR_DIAS_LIMITE
		'
		Me.NR_DIAS_LIMITE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.NR_DIAS_LIMITE.DataPropertyName = "NR_DIAS_LIMITE"
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle3.NullValue = Nothing
		Me.NR_DIAS_LIMITE.DefaultCellStyle = DataGridViewCellStyle3
		Me.NR_DIAS_LIMITE.HeaderText = "Limite"
		Me.NR_DIAS_LIMITE.Name = "NR_DIAS_LIMITE"
		'
		'X_EXCLUIR
		'
		Me.X_EXCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.X_EXCLUIR.DataPropertyName = "X_EXCLUIR"
		Me.X_EXCLUIR.HeaderText = ""
		Me.X_EXCLUIR.Name = "X_EXCLUIR"
		Me.X_EXCLUIR.Text = ""
		'
		'btn_Adicionar_Intervalo
		'
		Me.btn_Adicionar_Intervalo.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_Adicionar_Intervalo.Location = New System.Drawing.Point(380, 37)
		Me.btn_Adicionar_Intervalo.Name = "btn_Adicionar_Intervalo"
		Me.btn_Adicionar_Intervalo.Size = New System.Drawing.Size(75, 23)
		Me.btn_Adicionar_Intervalo.TabIndex = 2
		Me.btn_Adicionar_Intervalo.Text = "Adicionar"
		Me.btn_Adicionar_Intervalo.UseVisualStyleBackColor = True
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(190, 89)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(111, 13)
		Me.Label11.TabIndex = 93
		Me.Label11.Tag = "tag_PDV_CONSULTA_CHEQUE"
		Me.Label11.Text = "Consulta Cheque PDV"
		'
		'cmb_X_PDV_CONSULTA_CHEQUE
		'
		Me.cmb_X_PDV_CONSULTA_CHEQUE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_X_PDV_CONSULTA_CHEQUE.FormattingEnabled = True
		Me.cmb_X_PDV_CONSULTA_CHEQUE.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_X_PDV_CONSULTA_CHEQUE.Location = New System.Drawing.Point(316, 85)
		Me.cmb_X_PDV_CONSULTA_CHEQUE.Name = "cmb_X_PDV_CONSULTA_CHEQUE"
		Me.cmb_X_PDV_CONSULTA_CHEQUE.Size = New System.Drawing.Size(60, 21)
		Me.cmb_X_PDV_CONSULTA_CHEQUE.TabIndex = 3
		Me.cmb_X_PDV_CONSULTA_CHEQUE.Tag = "tag_PDV_CONSULTA_CHEQUE"
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(211, 57)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(99, 13)
		Me.Label12.TabIndex = 95
		Me.Label12.Text = "Tipo Pagamento"
		'
		'cmb_Tipo_Pagto
		'
		Me.cmb_Tipo_Pagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Tipo_Pagto.FormattingEnabled = True
		Me.cmb_Tipo_Pagto.Items.AddRange(New Object() {"0-A Vista", "1-A Prazo", "2-Outros"})
		Me.cmb_Tipo_Pagto.Location = New System.Drawing.Point(325, 53)
		Me.cmb_Tipo_Pagto.Name = "cmb_Tipo_Pagto"
		Me.cmb_Tipo_Pagto.Size = New System.Drawing.Size(89, 21)
		Me.cmb_Tipo_Pagto.TabIndex = 3
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Location = New System.Drawing.Point(221, 7)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(89, 13)
		Me.Label13.TabIndex = 97
		Me.Label13.Tag = "tag_VerificaParcelas"
		Me.Label13.Text = "Verificar Parcelas"
		'
		'cmb_VerificaParcelas
		'
		Me.cmb_VerificaParcelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_VerificaParcelas.FormattingEnabled = True
		Me.cmb_VerificaParcelas.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_VerificaParcelas.Location = New System.Drawing.Point(325, 3)
		Me.cmb_VerificaParcelas.Name = "cmb_VerificaParcelas"
		Me.cmb_VerificaParcelas.Size = New System.Drawing.Size(60, 21)
		Me.cmb_VerificaParcelas.TabIndex = 5
		Me.cmb_VerificaParcelas.Tag = "tag_VerificaParcelas"
		'
		'gb_PDV
		'
		Me.gb_PDV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.gb_PDV.AutoSize = True
		Me.gb_PDV.Controls.Add(Me.cmbGerarNFCE)
		Me.gb_PDV.Controls.Add(Me.Label74)
		Me.gb_PDV.Controls.Add(Me.Label73)
		Me.gb_PDV.Controls.Add(Me.lbl_ContaCorrente)
		Me.gb_PDV.Controls.Add(Me.btnContaCorrente)
		Me.gb_PDV.Controls.Add(Me.txt_ContaCorrente)
		Me.gb_PDV.Controls.Add(Me.Label72)
		Me.gb_PDV.Controls.Add(Me.lblTabelaContabil)
		Me.gb_PDV.Controls.Add(Me.btnTabelaContabil)
		Me.gb_PDV.Controls.Add(Me.txtTabelaContabil)
		Me.gb_PDV.Controls.Add(Me.Label66)
		Me.gb_PDV.Controls.Add(Me.cmbTransacaoDadosPos)
		Me.gb_PDV.Controls.Add(Me.cmb_Imprimir_Comprovante_Troca)
		Me.gb_PDV.Controls.Add(Me.Label61)
		Me.gb_PDV.Controls.Add(Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV)
		Me.gb_PDV.Controls.Add(Me.Label59)
		Me.gb_PDV.Controls.Add(Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda)
		Me.gb_PDV.Controls.Add(Me.Label55)
		Me.gb_PDV.Controls.Add(Me.txt_NrDia_Padrao_Virada)
		Me.gb_PDV.Controls.Add(Me.Label53)
		Me.gb_PDV.Controls.Add(Me.cmb_Contas_Receber)
		Me.gb_PDV.Controls.Add(Me.Label48)
		Me.gb_PDV.Controls.Add(Me.cmb_Caixa_Diario)
		Me.gb_PDV.Controls.Add(Me.Label47)
		Me.gb_PDV.Controls.Add(Me.txt_Tabela_Contabil)
		Me.gb_PDV.Controls.Add(Me.cmb_X_PDV)
		Me.gb_PDV.Controls.Add(Me.Label29)
		Me.gb_PDV.Controls.Add(Me.Label7)
		Me.gb_PDV.Controls.Add(Me.txt_NomeCupom_Fiscal)
		Me.gb_PDV.Controls.Add(Me.Label24)
		Me.gb_PDV.Controls.Add(Me.Label17)
		Me.gb_PDV.Controls.Add(Me.cmb_TEF_POS)
		Me.gb_PDV.Controls.Add(Me.txt_PrAdministradora_TEF)
		Me.gb_PDV.Controls.Add(Me.Label11)
		Me.gb_PDV.Controls.Add(Me.Label23)
		Me.gb_PDV.Controls.Add(Me.cmb_X_PDV_CONSULTA_CHEQUE)
		Me.gb_PDV.Controls.Add(Me.txt_NrDia_Padrao_Vencimento)
		Me.gb_PDV.Controls.Add(Me.Label16)
		Me.gb_PDV.Controls.Add(Me.cmb_Carne)
		Me.gb_PDV.Controls.Add(Me.Label5)
		Me.gb_PDV.Controls.Add(Me.Label54)
		Me.gb_PDV.Controls.Add(Me.cmb_Copia_Cupom)
		Me.gb_PDV.Controls.Add(Me.txt_Entidade)
		Me.gb_PDV.Controls.Add(Me.Label8)
		Me.gb_PDV.Controls.Add(Me.Label22)
		Me.gb_PDV.Controls.Add(Me.cmb_Abre_Gaveta_Dinheiro)
		Me.gb_PDV.Controls.Add(Me.cmb_Padrao_Gerar_Financeiro_TEF)
		Me.gb_PDV.Controls.Add(Me.lbl_Entidade)
		Me.gb_PDV.Controls.Add(Me.btn_Entidade)
		Me.gb_PDV.Controls.Add(Me.Label41)
		Me.gb_PDV.Location = New System.Drawing.Point(9, 3)
		Me.gb_PDV.Name = "gb_PDV"
		Me.gb_PDV.Size = New System.Drawing.Size(1283, 558)
		Me.gb_PDV.TabIndex = 0
		Me.gb_PDV.TabStop = False
		Me.gb_PDV.Tag = "tag_Configuracao_PDV"
		Me.gb_PDV.Text = " Configurações PDV "
		'
		'cmbGerarNFCE
		'
		Me.cmbGerarNFCE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbGerarNFCE.FormattingEnabled = True
		Me.cmbGerarNFCE.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmbGerarNFCE.Location = New System.Drawing.Point(316, 512)
		Me.cmbGerarNFCE.Name = "cmbGerarNFCE"
		Me.cmbGerarNFCE.Size = New System.Drawing.Size(60, 21)
		Me.cmbGerarNFCE.TabIndex = 328
		Me.cmbGerarNFCE.Tag = "tag_tag_Imprimir_Comprovante_Troca"
		'
		'Label74
		'
		Me.Label74.AutoSize = True
		Me.Label74.Location = New System.Drawing.Point(237, 516)
		Me.Label74.Name = "Label74"
		Me.Label74.Size = New System.Drawing.Size(63, 13)
		Me.Label74.TabIndex = 329
		Me.Label74.Tag = "tag_Imprimir_Comprovante_Troca"
		Me.Label74.Text = "Gerar NFCe"
		'
		'Label73
		'
		Me.Label73.AutoSize = True
		Me.Label73.Location = New System.Drawing.Point(218, 494)
		Me.Label73.Name = "Label73"
		Me.Label73.Size = New System.Drawing.Size(82, 13)
		Me.Label73.TabIndex = 327
		Me.Label73.Tag = "tag_Conta_Corrente"
		Me.Label73.Text = "Conta Corrente"
		'
		'lbl_ContaCorrente
		'
		Me.lbl_ContaCorrente.AutoSize = True
		Me.lbl_ContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_ContaCorrente.Location = New System.Drawing.Point(404, 492)
		Me.lbl_ContaCorrente.Name = "lbl_ContaCorrente"
		Me.lbl_ContaCorrente.Size = New System.Drawing.Size(104, 13)
		Me.lbl_ContaCorrente.TabIndex = 326
		Me.lbl_ContaCorrente.Text = "CONTA CORRENTE"
		'
		'btnContaCorrente
		'
		Me.btnContaCorrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnContaCorrente.Location = New System.Drawing.Point(376, 488)
		Me.btnContaCorrente.Name = "btnContaCorrente"
		Me.btnContaCorrente.Size = New System.Drawing.Size(25, 23)
		Me.btnContaCorrente.TabIndex = 325
		Me.btnContaCorrente.TabStop = False
		Me.btnContaCorrente.Text = "..."
		Me.btnContaCorrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnContaCorrente.UseVisualStyleBackColor = True
		'
		'txt_ContaCorrente
		'
		Me.txt_ContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_ContaCorrente.Location = New System.Drawing.Point(316, 489)
		Me.txt_ContaCorrente.MaxLength = 9
		Me.txt_ContaCorrente.Name = "txt_ContaCorrente"
		Me.txt_ContaCorrente.Size = New System.Drawing.Size(60, 21)
		Me.txt_ContaCorrente.TabIndex = 324
		Me.txt_ContaCorrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label72
		'
		Me.Label72.AutoSize = True
		Me.Label72.Location = New System.Drawing.Point(218, 471)
		Me.Label72.Name = "Label72"
		Me.Label72.Size = New System.Drawing.Size(81, 13)
		Me.Label72.TabIndex = 323
		Me.Label72.Tag = "tag_Imprimir_Comprovante_Troca"
		Me.Label72.Text = "Tabela Contábil"
		'
		'lblTabelaContabil
		'
		Me.lblTabelaContabil.AutoSize = True
		Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTabelaContabil.Location = New System.Drawing.Point(404, 469)
		Me.lblTabelaContabil.Name = "lblTabelaContabil"
		Me.lblTabelaContabil.Size = New System.Drawing.Size(107, 13)
		Me.lblTabelaContabil.TabIndex = 322
		Me.lblTabelaContabil.Text = "TABELA CONTABIL"
		'
		'btnTabelaContabil
		'
		Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnTabelaContabil.Location = New System.Drawing.Point(376, 465)
		Me.btnTabelaContabil.Name = "btnTabelaContabil"
		Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
		Me.btnTabelaContabil.TabIndex = 320
		Me.btnTabelaContabil.TabStop = False
		Me.btnTabelaContabil.Text = "..."
		Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnTabelaContabil.UseVisualStyleBackColor = True
		'
		'txtTabelaContabil
		'
		Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTabelaContabil.Location = New System.Drawing.Point(316, 466)
		Me.txtTabelaContabil.MaxLength = 9
		Me.txtTabelaContabil.Name = "txtTabelaContabil"
		Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
		Me.txtTabelaContabil.TabIndex = 319
		Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label66
		'
		Me.Label66.AutoSize = True
		Me.Label66.Location = New System.Drawing.Point(143, 65)
		Me.Label66.Name = "Label66"
		Me.Label66.Size = New System.Drawing.Size(158, 13)
		Me.Label66.TabIndex = 317
		Me.Label66.Tag = "tag_Dados_Transacao_Pos"
		Me.Label66.Text = "Informar Dados Transação POS"
		'
		'cmbTransacaoDadosPos
		'
		Me.cmbTransacaoDadosPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTransacaoDadosPos.FormattingEnabled = True
		Me.cmbTransacaoDadosPos.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmbTransacaoDadosPos.Location = New System.Drawing.Point(316, 61)
		Me.cmbTransacaoDadosPos.Name = "cmbTransacaoDadosPos"
		Me.cmbTransacaoDadosPos.Size = New System.Drawing.Size(60, 21)
		Me.cmbTransacaoDadosPos.TabIndex = 316
		Me.cmbTransacaoDadosPos.Tag = "tag_TEF_POS"
		'
		'cmb_Imprimir_Comprovante_Troca
		'
		Me.cmb_Imprimir_Comprovante_Troca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Imprimir_Comprovante_Troca.FormattingEnabled = True
		Me.cmb_Imprimir_Comprovante_Troca.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Imprimir_Comprovante_Troca.Location = New System.Drawing.Point(316, 443)
		Me.cmb_Imprimir_Comprovante_Troca.Name = "cmb_Imprimir_Comprovante_Troca"
		Me.cmb_Imprimir_Comprovante_Troca.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Imprimir_Comprovante_Troca.TabIndex = 19
		Me.cmb_Imprimir_Comprovante_Troca.Tag = "tag_tag_Imprimir_Comprovante_Troca"
		'
		'Label61
		'
		Me.Label61.AutoSize = True
		Me.Label61.Location = New System.Drawing.Point(158, 447)
		Me.Label61.Name = "Label61"
		Me.Label61.Size = New System.Drawing.Size(143, 13)
		Me.Label61.TabIndex = 315
		Me.Label61.Tag = "tag_Imprimir_Comprovante_Troca"
		Me.Label61.Text = "Imprimir Comprovante Troca"
		'
		'cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV
		'
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.FormattingEnabled = True
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.Location = New System.Drawing.Point(316, 419)
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.Name = "cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV"
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.TabIndex = 18
		Me.cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.Tag = "tag_Abrir_Detalhamento_Parcelas_Fechamento_Venda"
		'
		'Label59
		'
		Me.Label59.AutoSize = True
		Me.Label59.Location = New System.Drawing.Point(18, 423)
		Me.Label59.Name = "Label59"
		Me.Label59.Size = New System.Drawing.Size(283, 13)
		Me.Label59.TabIndex = 313
		Me.Label59.Tag = "tag_Abrir_Detalhamento_Parcelas_Fechamento_Venda"
		Me.Label59.Text = "Abrir Detalhamento de Parcelas no Fechamento de Venda"
		'
		'cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda
		'
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.FormattingEnabled = True
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.Location = New System.Drawing.Point(316, 395)
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.Name = "cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda"
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.TabIndex = 17
		Me.cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.Tag = "tag_Obrigatorio_Senha_Supervisor_Fechamento_Venda"
		'
		'Label55
		'
		Me.Label55.AutoSize = True
		Me.Label55.Location = New System.Drawing.Point(14, 399)
		Me.Label55.Name = "Label55"
		Me.Label55.Size = New System.Drawing.Size(291, 13)
		Me.Label55.TabIndex = 311
		Me.Label55.Tag = "tag_Obrigatorio_Senha_Supervisor_Fechamento_Venda"
		Me.Label55.Text = "Obrigatório Senha do Supervisor no Fechamento da Venda "
		'
		'txt_NrDia_Padrao_Virada
		'
		Me.txt_NrDia_Padrao_Virada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_NrDia_Padrao_Virada.Location = New System.Drawing.Point(316, 253)
		Me.txt_NrDia_Padrao_Virada.MaxLength = 2
		Me.txt_NrDia_Padrao_Virada.Name = "txt_NrDia_Padrao_Virada"
		Me.txt_NrDia_Padrao_Virada.Size = New System.Drawing.Size(60, 21)
		Me.txt_NrDia_Padrao_Virada.TabIndex = 10
		Me.txt_NrDia_Padrao_Virada.Tag = "tag_Dia_Padrao_Da_Virada"
		Me.txt_NrDia_Padrao_Virada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label53
		'
		Me.Label53.AutoSize = True
		Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label53.Location = New System.Drawing.Point(194, 257)
		Me.Label53.Name = "Label53"
		Me.Label53.Size = New System.Drawing.Size(107, 13)
		Me.Label53.TabIndex = 309
		Me.Label53.Tag = "tag_Dia_Padrao_Da_Virada"
		Me.Label53.Text = "Dia Padrão da Virada"
		'
		'cmb_Contas_Receber
		'
		Me.cmb_Contas_Receber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Contas_Receber.FormattingEnabled = True
		Me.cmb_Contas_Receber.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Contas_Receber.Location = New System.Drawing.Point(316, 372)
		Me.cmb_Contas_Receber.Name = "cmb_Contas_Receber"
		Me.cmb_Contas_Receber.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Contas_Receber.TabIndex = 15
		Me.cmb_Contas_Receber.Tag = "tag_Contas_Receber"
		'
		'Label48
		'
		Me.Label48.AutoSize = True
		Me.Label48.Location = New System.Drawing.Point(187, 376)
		Me.Label48.Name = "Label48"
		Me.Label48.Size = New System.Drawing.Size(114, 13)
		Me.Label48.TabIndex = 305
		Me.Label48.Tag = "tag_Contas_Receber"
		Me.Label48.Text = "Gerar Contas Receber"
		'
		'cmb_Caixa_Diario
		'
		Me.cmb_Caixa_Diario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Caixa_Diario.FormattingEnabled = True
		Me.cmb_Caixa_Diario.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Caixa_Diario.Location = New System.Drawing.Point(316, 348)
		Me.cmb_Caixa_Diario.Name = "cmb_Caixa_Diario"
		Me.cmb_Caixa_Diario.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Caixa_Diario.TabIndex = 14
		Me.cmb_Caixa_Diario.Tag = "tag_Caixa_Diario"
		'
		'Label47
		'
		Me.Label47.AutoSize = True
		Me.Label47.Location = New System.Drawing.Point(237, 352)
		Me.Label47.Name = "Label47"
		Me.Label47.Size = New System.Drawing.Size(64, 13)
		Me.Label47.TabIndex = 304
		Me.Label47.Tag = "tag_Caixa_Diario"
		Me.Label47.Text = "Gerar Caixa"
		'
		'txt_Tabela_Contabil
		'
		Me.txt_Tabela_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Tabela_Contabil.Location = New System.Drawing.Point(316, 324)
		Me.txt_Tabela_Contabil.Name = "txt_Tabela_Contabil"
		Me.txt_Tabela_Contabil.Size = New System.Drawing.Size(60, 21)
		Me.txt_Tabela_Contabil.TabIndex = 13
		Me.txt_Tabela_Contabil.Tag = "tag_Tabela_Contabil"
		Me.txt_Tabela_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'cmb_X_PDV
		'
		Me.cmb_X_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_X_PDV.FormattingEnabled = True
		Me.cmb_X_PDV.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_X_PDV.Location = New System.Drawing.Point(316, 13)
		Me.cmb_X_PDV.Name = "cmb_X_PDV"
		Me.cmb_X_PDV.Size = New System.Drawing.Size(60, 21)
		Me.cmb_X_PDV.TabIndex = 0
		Me.cmb_X_PDV.Tag = "tag_PDV"
		'
		'Label29
		'
		Me.Label29.AutoSize = True
		Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label29.Location = New System.Drawing.Point(129, 328)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(172, 13)
		Me.Label29.TabIndex = 222
		Me.Label29.Tag = "tag_Tabela_Contabil"
		Me.Label29.Text = "Tabela Contábil Mivorio Tributário"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(230, 17)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(70, 13)
		Me.Label7.TabIndex = 91
		Me.Label7.Tag = "tag_PDV"
		Me.Label7.Text = "Exibe no PDV"
		'
		'txt_NomeCupom_Fiscal
		'
		Me.txt_NomeCupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_NomeCupom_Fiscal.Location = New System.Drawing.Point(316, 300)
		Me.txt_NomeCupom_Fiscal.MaxLength = 100
		Me.txt_NomeCupom_Fiscal.Name = "txt_NomeCupom_Fiscal"
		Me.txt_NomeCupom_Fiscal.Size = New System.Drawing.Size(340, 21)
		Me.txt_NomeCupom_Fiscal.TabIndex = 12
		Me.txt_NomeCupom_Fiscal.Tag = "tag_NomeCupom_Fiscal"
		'
		'Label24
		'
		Me.Label24.AutoSize = True
		Me.Label24.Location = New System.Drawing.Point(183, 41)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(118, 13)
		Me.Label24.TabIndex = 153
		Me.Label24.Tag = "tag_TEF_POS"
		Me.Label24.Text = "Transação TEF Via POS"
		'
		'Label17
		'
		Me.Label17.AutoSize = True
		Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Location = New System.Drawing.Point(187, 304)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(114, 13)
		Me.Label17.TabIndex = 137
		Me.Label17.Tag = "tag_NomeCupom_Fiscal"
		Me.Label17.Text = "Nome no Cupom Fiscal"
		'
		'cmb_TEF_POS
		'
		Me.cmb_TEF_POS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_TEF_POS.FormattingEnabled = True
		Me.cmb_TEF_POS.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_TEF_POS.Location = New System.Drawing.Point(316, 37)
		Me.cmb_TEF_POS.Name = "cmb_TEF_POS"
		Me.cmb_TEF_POS.Size = New System.Drawing.Size(60, 21)
		Me.cmb_TEF_POS.TabIndex = 2
		Me.cmb_TEF_POS.Tag = "tag_TEF_POS"
		'
		'txt_PrAdministradora_TEF
		'
		Me.txt_PrAdministradora_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrAdministradora_TEF.Location = New System.Drawing.Point(316, 276)
		Me.txt_PrAdministradora_TEF.MaxLength = 10
		Me.txt_PrAdministradora_TEF.Name = "txt_PrAdministradora_TEF"
		Me.txt_PrAdministradora_TEF.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrAdministradora_TEF.TabIndex = 11
		Me.txt_PrAdministradora_TEF.Tag = "tag_PrAdministradora_TEF"
		Me.txt_PrAdministradora_TEF.Text = "0,00"
		Me.txt_PrAdministradora_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label23
		'
		Me.Label23.AutoSize = True
		Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.Location = New System.Drawing.Point(134, 280)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(167, 13)
		Me.Label23.TabIndex = 151
		Me.Label23.Tag = "tag_PrAdministradora_TEF"
		Me.Label23.Text = "% Administradora Cartão Crédito"
		'
		'txt_NrDia_Padrao_Vencimento
		'
		Me.txt_NrDia_Padrao_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_NrDia_Padrao_Vencimento.Location = New System.Drawing.Point(316, 229)
		Me.txt_NrDia_Padrao_Vencimento.MaxLength = 2
		Me.txt_NrDia_Padrao_Vencimento.Name = "txt_NrDia_Padrao_Vencimento"
		Me.txt_NrDia_Padrao_Vencimento.Size = New System.Drawing.Size(60, 21)
		Me.txt_NrDia_Padrao_Vencimento.TabIndex = 9
		Me.txt_NrDia_Padrao_Vencimento.Tag = "tag_NrMelhor_Dia"
		Me.txt_NrDia_Padrao_Vencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.Location = New System.Drawing.Point(236, 113)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(65, 13)
		Me.Label16.TabIndex = 135
		Me.Label16.Tag = "tag_Carne"
		Me.Label16.Text = "Emitir Carnê"
		'
		'cmb_Carne
		'
		Me.cmb_Carne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Carne.FormattingEnabled = True
		Me.cmb_Carne.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Carne.Location = New System.Drawing.Point(316, 109)
		Me.cmb_Carne.Name = "cmb_Carne"
		Me.cmb_Carne.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Carne.TabIndex = 4
		Me.cmb_Carne.Tag = "tag_Carne"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(190, 137)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(111, 13)
		Me.Label5.TabIndex = 143
		Me.Label5.Tag = "tag_Copia_Cupom"
		Me.Label5.Text = "Imprimir Cópia Cupom"
		'
		'Label54
		'
		Me.Label54.AutoSize = True
		Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label54.Location = New System.Drawing.Point(169, 233)
		Me.Label54.Name = "Label54"
		Me.Label54.Size = New System.Drawing.Size(129, 13)
		Me.Label54.TabIndex = 160
		Me.Label54.Tag = "tag_NrMelhor_Dia"
		Me.Label54.Text = "Melhor dia de Vencimento"
		'
		'cmb_Copia_Cupom
		'
		Me.cmb_Copia_Cupom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Copia_Cupom.FormattingEnabled = True
		Me.cmb_Copia_Cupom.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Copia_Cupom.Location = New System.Drawing.Point(316, 133)
		Me.cmb_Copia_Cupom.Name = "cmb_Copia_Cupom"
		Me.cmb_Copia_Cupom.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Copia_Cupom.TabIndex = 5
		Me.cmb_Copia_Cupom.Tag = "tag_Copia_Cupom"
		'
		'txt_Entidade
		'
		Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Entidade.Location = New System.Drawing.Point(316, 205)
		Me.txt_Entidade.MaxLength = 10
		Me.txt_Entidade.Name = "txt_Entidade"
		Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
		Me.txt_Entidade.TabIndex = 8
		Me.txt_Entidade.Tag = "tag_Entidade"
		Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(191, 161)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(110, 13)
		Me.Label8.TabIndex = 145
		Me.Label8.Tag = "tag_Abre_Gaveta_Dinheiro"
		Me.Label8.Text = "Abre Gaveta Dinheiro"
		'
		'Label22
		'
		Me.Label22.AutoSize = True
		Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.Location = New System.Drawing.Point(252, 209)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(49, 13)
		Me.Label22.TabIndex = 148
		Me.Label22.Tag = "tag_Entidade"
		Me.Label22.Text = "Entidade"
		'
		'cmb_Abre_Gaveta_Dinheiro
		'
		Me.cmb_Abre_Gaveta_Dinheiro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Abre_Gaveta_Dinheiro.FormattingEnabled = True
		Me.cmb_Abre_Gaveta_Dinheiro.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Abre_Gaveta_Dinheiro.Location = New System.Drawing.Point(316, 157)
		Me.cmb_Abre_Gaveta_Dinheiro.Name = "cmb_Abre_Gaveta_Dinheiro"
		Me.cmb_Abre_Gaveta_Dinheiro.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Abre_Gaveta_Dinheiro.TabIndex = 6
		Me.cmb_Abre_Gaveta_Dinheiro.Tag = "tag_Abre_Gaveta_Dinheiro"
		'
		'cmb_Padrao_Gerar_Financeiro_TEF
		'
		Me.cmb_Padrao_Gerar_Financeiro_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Padrao_Gerar_Financeiro_TEF.FormattingEnabled = True
		Me.cmb_Padrao_Gerar_Financeiro_TEF.Items.AddRange(New Object() {"0 - Arquivo Retorno TEF [senão houver valor no retorno do TEF, será atribuído padrão 30 dias]", "1 - Intervalos Definidos na Forma de Pagamento."})
		Me.cmb_Padrao_Gerar_Financeiro_TEF.Location = New System.Drawing.Point(316, 181)
		Me.cmb_Padrao_Gerar_Financeiro_TEF.Name = "cmb_Padrao_Gerar_Financeiro_TEF"
		Me.cmb_Padrao_Gerar_Financeiro_TEF.Size = New System.Drawing.Size(539, 21)
		Me.cmb_Padrao_Gerar_Financeiro_TEF.TabIndex = 7
		Me.cmb_Padrao_Gerar_Financeiro_TEF.Tag = "tag_Padrao_Gerar_Financeiro_TEF"
		'
		'lbl_Entidade
		'
		Me.lbl_Entidade.AutoSize = True
		Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Entidade.Location = New System.Drawing.Point(404, 209)
		Me.lbl_Entidade.Name = "lbl_Entidade"
		Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
		Me.lbl_Entidade.TabIndex = 12
		Me.lbl_Entidade.Text = "ENTIDADE"
		'
		'btn_Entidade
		'
		Me.btn_Entidade.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Entidade.Location = New System.Drawing.Point(376, 204)
		Me.btn_Entidade.Name = "btn_Entidade"
		Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
		Me.btn_Entidade.TabIndex = 9
		Me.btn_Entidade.Tag = "tag_Entidade"
		Me.btn_Entidade.Text = "..."
		Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Entidade.UseVisualStyleBackColor = True
		'
		'Label41
		'
		Me.Label41.AutoSize = True
		Me.Label41.Location = New System.Drawing.Point(155, 185)
		Me.Label41.Name = "Label41"
		Me.Label41.Size = New System.Drawing.Size(146, 13)
		Me.Label41.TabIndex = 224
		Me.Label41.Tag = "tag_Padrao_Gerar_Financeiro_TEF"
		Me.Label41.Text = "Método Gerar Financeiro TEF"
		'
		'cmb_TEF
		'
		Me.cmb_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_TEF.FormattingEnabled = True
		Me.cmb_TEF.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_TEF.Location = New System.Drawing.Point(325, 3)
		Me.cmb_TEF.Name = "cmb_TEF"
		Me.cmb_TEF.Size = New System.Drawing.Size(60, 21)
		Me.cmb_TEF.TabIndex = 19
		Me.cmb_TEF.Tag = "tag_TEF"
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.Location = New System.Drawing.Point(210, 7)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(100, 13)
		Me.Label15.TabIndex = 133
		Me.Label15.Tag = "tag_TEF"
		Me.Label15.Text = "TEF/Cartão Crédito"
		'
		'txt_Carteira
		'
		Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Carteira.Location = New System.Drawing.Point(325, 3)
		Me.txt_Carteira.Name = "txt_Carteira"
		Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
		Me.txt_Carteira.TabIndex = 20
		Me.txt_Carteira.Tag = "tag_Carteira"
		Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label20
		'
		Me.Label20.AutoSize = True
		Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label20.Location = New System.Drawing.Point(263, 7)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(46, 13)
		Me.Label20.TabIndex = 140
		Me.Label20.Tag = "tag_Carteira"
		Me.Label20.Text = "Carteira"
		'
		'btn_Carteira
		'
		Me.btn_Carteira.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Carteira.Location = New System.Drawing.Point(385, 2)
		Me.btn_Carteira.Name = "btn_Carteira"
		Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
		Me.btn_Carteira.TabIndex = 21
		Me.btn_Carteira.TabStop = False
		Me.btn_Carteira.Tag = "tag_Carteira"
		Me.btn_Carteira.Text = "..."
		Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Carteira.UseVisualStyleBackColor = True
		'
		'lbl_Carteira
		'
		Me.lbl_Carteira.AutoSize = True
		Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Carteira.Location = New System.Drawing.Point(413, 7)
		Me.lbl_Carteira.Name = "lbl_Carteira"
		Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
		Me.lbl_Carteira.TabIndex = 21
		Me.lbl_Carteira.Text = "CARTEIRA"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(205, 7)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(105, 13)
		Me.Label14.TabIndex = 131
		Me.Label14.Tag = "tag_PrMaximoDesconto"
		Me.Label14.Text = "% Máximo Desconto"
		'
		'txt_PrMaximoDesconto
		'
		Me.txt_PrMaximoDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrMaximoDesconto.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrMaximoDesconto.Name = "txt_PrMaximoDesconto"
		Me.txt_PrMaximoDesconto.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrMaximoDesconto.TabIndex = 29
		Me.txt_PrMaximoDesconto.Tag = "tag_PrMaximoDesconto"
		Me.txt_PrMaximoDesconto.Text = "0,00"
		Me.txt_PrMaximoDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label40
		'
		Me.Label40.AutoSize = True
		Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label40.Location = New System.Drawing.Point(192, 7)
		Me.Label40.Name = "Label40"
		Me.Label40.Size = New System.Drawing.Size(118, 13)
		Me.Label40.TabIndex = 129
		Me.Label40.Tag = "tag_VlMaximoDesconto"
		Me.Label40.Text = "Valor Máximo Desconto"
		'
		'txt_VlMaximoDesconto
		'
		Me.txt_VlMaximoDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlMaximoDesconto.Location = New System.Drawing.Point(325, 3)
		Me.txt_VlMaximoDesconto.Name = "txt_VlMaximoDesconto"
		Me.txt_VlMaximoDesconto.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlMaximoDesconto.TabIndex = 28
		Me.txt_VlMaximoDesconto.Tag = "tag_VlMaximoDesconto"
		Me.txt_VlMaximoDesconto.Text = "0,00"
		Me.txt_VlMaximoDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label18
		'
		Me.Label18.AutoSize = True
		Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.Location = New System.Drawing.Point(190, 7)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(119, 13)
		Me.Label18.TabIndex = 131
		Me.Label18.Tag = "tag_VlAdicional"
		Me.Label18.Text = "Valor Adicional Parcelas"
		'
		'txt_VlAdicional
		'
		Me.txt_VlAdicional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlAdicional.Location = New System.Drawing.Point(325, 3)
		Me.txt_VlAdicional.Name = "txt_VlAdicional"
		Me.txt_VlAdicional.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlAdicional.TabIndex = 26
		Me.txt_VlAdicional.Tag = "tag_VlAdicional"
		Me.txt_VlAdicional.Text = "0,00"
		Me.txt_VlAdicional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label19
		'
		Me.Label19.AutoSize = True
		Me.Label19.Location = New System.Drawing.Point(257, 7)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(53, 13)
		Me.Label19.TabIndex = 133
		Me.Label19.Text = "É Cheque"
		'
		'cmb_Cheque
		'
		Me.cmb_Cheque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Cheque.FormattingEnabled = True
		Me.cmb_Cheque.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Cheque.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Cheque.Name = "cmb_Cheque"
		Me.cmb_Cheque.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Cheque.TabIndex = 6
		Me.cmb_Cheque.Tag = "tag_Cheque"
		'
		'stb_Usuarios
		'
		Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
		Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
		Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
		Me.stb_Usuarios.Name = "stb_Usuarios"
		Me.stb_Usuarios.Size = New System.Drawing.Size(1312, 22)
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
		Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
		Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(194, 6)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(116, 13)
		Me.Label4.TabIndex = 220
		Me.Label4.Tag = "tag_Entrada_Percentual"
		Me.Label4.Text = "Entrada em Percentual"
		'
		'cmb_Entrada_Percentual
		'
		Me.cmb_Entrada_Percentual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Entrada_Percentual.FormattingEnabled = True
		Me.cmb_Entrada_Percentual.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Entrada_Percentual.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Entrada_Percentual.Name = "cmb_Entrada_Percentual"
		Me.cmb_Entrada_Percentual.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Entrada_Percentual.TabIndex = 7
		Me.cmb_Entrada_Percentual.Tag = "tag_Entrada_Percentual"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(212, 6)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(98, 13)
		Me.Label9.TabIndex = 226
		Me.Label9.Tag = "tag_Exibir_Somente_Compra"
		Me.Label9.Text = "Exibir nas Compras"
		'
		'cmb_Exibir_Somente_Compra
		'
		Me.cmb_Exibir_Somente_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Exibir_Somente_Compra.FormattingEnabled = True
		Me.cmb_Exibir_Somente_Compra.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Exibir_Somente_Compra.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Exibir_Somente_Compra.Name = "cmb_Exibir_Somente_Compra"
		Me.cmb_Exibir_Somente_Compra.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Exibir_Somente_Compra.TabIndex = 10
		Me.cmb_Exibir_Somente_Compra.Tag = "tag_Exibir_Somente_Compra"
		'
		'Label21
		'
		Me.Label21.AutoSize = True
		Me.Label21.Location = New System.Drawing.Point(219, 6)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(91, 13)
		Me.Label21.TabIndex = 225
		Me.Label21.Tag = "tag_Exibir_Somente_Venda"
		Me.Label21.Text = "Exibir nas Vendas"
		'
		'cmb_Exibir_Somente_Venda
		'
		Me.cmb_Exibir_Somente_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Exibir_Somente_Venda.FormattingEnabled = True
		Me.cmb_Exibir_Somente_Venda.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Exibir_Somente_Venda.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Exibir_Somente_Venda.Name = "cmb_Exibir_Somente_Venda"
		Me.cmb_Exibir_Somente_Venda.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Exibir_Somente_Venda.TabIndex = 9
		Me.cmb_Exibir_Somente_Venda.Tag = "tag_Exibir_Somente_Venda"
		'
		'cmb_Ativo
		'
		Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Ativo.FormattingEnabled = True
		Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Ativo.Location = New System.Drawing.Point(325, 125)
		Me.cmb_Ativo.Name = "cmb_Ativo"
		Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Ativo.TabIndex = 4
		'
		'Label38
		'
		Me.Label38.AutoSize = True
		Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label38.Location = New System.Drawing.Point(273, 129)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(37, 13)
		Me.Label38.TabIndex = 277
		Me.Label38.Text = "Ativo"
		'
		'txt_PrComissao
		'
		Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrComissao.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrComissao.Name = "txt_PrComissao"
		Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrComissao.TabIndex = 32
		Me.txt_PrComissao.Tag = "tag_PrComissao"
		Me.txt_PrComissao.Text = "0,00"
		Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label37
		'
		Me.Label37.AutoSize = True
		Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label37.Location = New System.Drawing.Point(244, 7)
		Me.Label37.Name = "Label37"
		Me.Label37.Size = New System.Drawing.Size(66, 13)
		Me.Label37.TabIndex = 224
		Me.Label37.Tag = "tag_PrComissao"
		Me.Label37.Text = "% Comissão"
		'
		'Label36
		'
		Me.Label36.AutoSize = True
		Me.Label36.Location = New System.Drawing.Point(178, 6)
		Me.Label36.Name = "Label36"
		Me.Label36.Size = New System.Drawing.Size(132, 13)
		Me.Label36.TabIndex = 275
		Me.Label36.Tag = "tag_Entrada_Valor"
		Me.Label36.Text = "Informar Valor da Entrada"
		'
		'cmb_Entrada_Valor
		'
		Me.cmb_Entrada_Valor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Entrada_Valor.FormattingEnabled = True
		Me.cmb_Entrada_Valor.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Entrada_Valor.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Entrada_Valor.Name = "cmb_Entrada_Valor"
		Me.cmb_Entrada_Valor.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Entrada_Valor.TabIndex = 8
		Me.cmb_Entrada_Valor.Tag = "tag_Entrada_Valor"
		'
		'cmb_Calcular_Adicional_Primeira_Parcela
		'
		Me.cmb_Calcular_Adicional_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Calcular_Adicional_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Calcular_Adicional_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Calcular_Adicional_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Calcular_Adicional_Primeira_Parcela.Name = "cmb_Calcular_Adicional_Primeira_Parcela"
		Me.cmb_Calcular_Adicional_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Calcular_Adicional_Primeira_Parcela.TabIndex = 18
		Me.cmb_Calcular_Adicional_Primeira_Parcela.Tag = "tag_Calcular_Adicional_Primeira_Parcela"
		'
		'Label35
		'
		Me.Label35.AutoSize = True
		Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label35.Location = New System.Drawing.Point(99, 7)
		Me.Label35.Name = "Label35"
		Me.Label35.Size = New System.Drawing.Size(211, 13)
		Me.Label35.TabIndex = 273
		Me.Label35.Tag = "tag_Calcular_Adicional_Primeira_Parcela"
		Me.Label35.Text = "Calcular Valor Adicional na Primeira Parcela"
		'
		'cmb_Total_Frete_Primeira_Parcela
		'
		Me.cmb_Total_Frete_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Total_Frete_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Total_Frete_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Total_Frete_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Total_Frete_Primeira_Parcela.Name = "cmb_Total_Frete_Primeira_Parcela"
		Me.cmb_Total_Frete_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Total_Frete_Primeira_Parcela.TabIndex = 17
		Me.cmb_Total_Frete_Primeira_Parcela.Tag = "tag_Total_Frete_Primeira_Parcela"
		'
		'Label34
		'
		Me.Label34.AutoSize = True
		Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label34.Location = New System.Drawing.Point(123, 7)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(190, 13)
		Me.Label34.TabIndex = 271
		Me.Label34.Tag = "cmb_Total_Frete_Primeira_Parcela"
		Me.Label34.Text = "Somar Total Frete na Primeira Parcela "
		'
		'cmb_Desconta_Retencao_Pis_Cofins
		'
		Me.cmb_Desconta_Retencao_Pis_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Desconta_Retencao_Pis_Cofins.FormattingEnabled = True
		Me.cmb_Desconta_Retencao_Pis_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Desconta_Retencao_Pis_Cofins.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Desconta_Retencao_Pis_Cofins.Name = "cmb_Desconta_Retencao_Pis_Cofins"
		Me.cmb_Desconta_Retencao_Pis_Cofins.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Desconta_Retencao_Pis_Cofins.TabIndex = 16
		Me.cmb_Desconta_Retencao_Pis_Cofins.Tag = "tag_Desconta_Retencao_Pis_Cofins"
		'
		'Label33
		'
		Me.Label33.AutoSize = True
		Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label33.Location = New System.Drawing.Point(141, 7)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(169, 13)
		Me.Label33.TabIndex = 269
		Me.Label33.Tag = "tag_Desconta_Retencao_Pis_Cofins"
		Me.Label33.Text = "Descontar Pis/Cofins das Parcelas"
		'
		'cmb_Geral_Condicao_Especial
		'
		Me.cmb_Geral_Condicao_Especial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Geral_Condicao_Especial.FormattingEnabled = True
		Me.cmb_Geral_Condicao_Especial.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Geral_Condicao_Especial.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Geral_Condicao_Especial.Name = "cmb_Geral_Condicao_Especial"
		Me.cmb_Geral_Condicao_Especial.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Geral_Condicao_Especial.TabIndex = 15
		Me.cmb_Geral_Condicao_Especial.Tag = "tag_Geral_Condicao_Especial"
		'
		'Label32
		'
		Me.Label32.AutoSize = True
		Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label32.Location = New System.Drawing.Point(155, 6)
		Me.Label32.Name = "Label32"
		Me.Label32.Size = New System.Drawing.Size(155, 13)
		Me.Label32.TabIndex = 267
		Me.Label32.Tag = "tag_Geral_Condicao_Especial"
		Me.Label32.Text = "Geral para Condições Especiais"
		'
		'txt_PrMarkup_Tabela_Preco
		'
		Me.txt_PrMarkup_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrMarkup_Tabela_Preco.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrMarkup_Tabela_Preco.Name = "txt_PrMarkup_Tabela_Preco"
		Me.txt_PrMarkup_Tabela_Preco.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrMarkup_Tabela_Preco.TabIndex = 31
		Me.txt_PrMarkup_Tabela_Preco.Tag = "tag_PrMarkup_Tabela_Preco"
		Me.txt_PrMarkup_Tabela_Preco.Text = "0,00"
		Me.txt_PrMarkup_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label31
		'
		Me.Label31.AutoSize = True
		Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label31.Location = New System.Drawing.Point(79, 7)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(231, 13)
		Me.Label31.TabIndex = 265
		Me.Label31.Tag = "tag_PrMarkup_Tabela_Preco"
		Me.Label31.Text = "% Adicional Reajuste Tabela Preço por Markup"
		'
		'txt_Status_Situacao_Fluxo_Orcamentos
		'
		Me.txt_Status_Situacao_Fluxo_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Status_Situacao_Fluxo_Orcamentos.Location = New System.Drawing.Point(325, 3)
		Me.txt_Status_Situacao_Fluxo_Orcamentos.MaxLength = 9
		Me.txt_Status_Situacao_Fluxo_Orcamentos.Name = "txt_Status_Situacao_Fluxo_Orcamentos"
		Me.txt_Status_Situacao_Fluxo_Orcamentos.Size = New System.Drawing.Size(60, 21)
		Me.txt_Status_Situacao_Fluxo_Orcamentos.TabIndex = 24
		Me.txt_Status_Situacao_Fluxo_Orcamentos.Tag = "tag_Status_Situacao_Fluxo_Orcamentos"
		Me.txt_Status_Situacao_Fluxo_Orcamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lab_Status_Situacao_Fluxo_Orcamentos
		'
		Me.lab_Status_Situacao_Fluxo_Orcamentos.AutoSize = True
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Location = New System.Drawing.Point(141, 7)
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Name = "lab_Status_Situacao_Fluxo_Orcamentos"
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Size = New System.Drawing.Size(168, 13)
		Me.lab_Status_Situacao_Fluxo_Orcamentos.TabIndex = 263
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Tag = "tag_Status_Situacao_Fluxo_Orcamentos"
		Me.lab_Status_Situacao_Fluxo_Orcamentos.Text = "Situação Fluxograma Orçamentos"
		'
		'lbl_Status_Situacao_Fluxo_Orcamentos
		'
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.AutoSize = True
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.Location = New System.Drawing.Point(413, 7)
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.Name = "lbl_Status_Situacao_Fluxo_Orcamentos"
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.Size = New System.Drawing.Size(224, 13)
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.TabIndex = 262
		Me.lbl_Status_Situacao_Fluxo_Orcamentos.Text = "SITUACAO FLUXOGRAMA ORCAMENTOS"
		'
		'btn_Status_Situacao_Fluxo_Orcamentos
		'
		Me.btn_Status_Situacao_Fluxo_Orcamentos.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Location = New System.Drawing.Point(385, 2)
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Name = "btn_Status_Situacao_Fluxo_Orcamentos"
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Size = New System.Drawing.Size(25, 23)
		Me.btn_Status_Situacao_Fluxo_Orcamentos.TabIndex = 25
		Me.btn_Status_Situacao_Fluxo_Orcamentos.TabStop = False
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Tag = "tag_Status_Situacao_Fluxo_Orcamentos"
		Me.btn_Status_Situacao_Fluxo_Orcamentos.Text = "..."
		Me.btn_Status_Situacao_Fluxo_Orcamentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Status_Situacao_Fluxo_Orcamentos.UseVisualStyleBackColor = True
		'
		'lbl_Moeda
		'
		Me.lbl_Moeda.AutoSize = True
		Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Moeda.Location = New System.Drawing.Point(413, 7)
		Me.lbl_Moeda.Name = "lbl_Moeda"
		Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
		Me.lbl_Moeda.TabIndex = 259
		Me.lbl_Moeda.Text = "MOEDA"
		'
		'btn_Moeda
		'
		Me.btn_Moeda.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Moeda.Location = New System.Drawing.Point(385, 2)
		Me.btn_Moeda.Name = "btn_Moeda"
		Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
		Me.btn_Moeda.TabIndex = 23
		Me.btn_Moeda.Tag = "tag_moeda"
		Me.btn_Moeda.Text = "..."
		Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Moeda.UseVisualStyleBackColor = True
		'
		'Label39
		'
		Me.Label39.AutoSize = True
		Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label39.Location = New System.Drawing.Point(270, 7)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(39, 13)
		Me.Label39.TabIndex = 258
		Me.Label39.Tag = "tag_moeda"
		Me.Label39.Text = "Moeda"
		'
		'txt_Moeda
		'
		Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Moeda.Location = New System.Drawing.Point(325, 3)
		Me.txt_Moeda.Name = "txt_Moeda"
		Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
		Me.txt_Moeda.TabIndex = 22
		Me.txt_Moeda.Tag = "tag_moeda"
		Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label30
		'
		Me.Label30.AutoSize = True
		Me.Label30.Location = New System.Drawing.Point(185, 6)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(125, 13)
		Me.Label30.TabIndex = 239
		Me.Label30.Tag = "tag_Integracao_web"
		Me.Label30.Text = "Integração Pedidos Web"
		'
		'cmb_Integracao_web
		'
		Me.cmb_Integracao_web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Integracao_web.FormattingEnabled = True
		Me.cmb_Integracao_web.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Integracao_web.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Integracao_web.Name = "cmb_Integracao_web"
		Me.cmb_Integracao_web.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Integracao_web.TabIndex = 14
		Me.cmb_Integracao_web.Tag = "tag_Integracao_web"
		'
		'Label28
		'
		Me.Label28.AutoSize = True
		Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label28.Location = New System.Drawing.Point(203, 7)
		Me.Label28.Name = "Label28"
		Me.Label28.Size = New System.Drawing.Size(106, 13)
		Me.Label28.TabIndex = 237
		Me.Label28.Tag = "tag_PrAdicional"
		Me.Label28.Text = "% Adicional Parcelas"
		'
		'txt_PrAdicional
		'
		Me.txt_PrAdicional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrAdicional.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrAdicional.Name = "txt_PrAdicional"
		Me.txt_PrAdicional.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrAdicional.TabIndex = 27
		Me.txt_PrAdicional.Tag = "tag_PrAdicional"
		Me.txt_PrAdicional.Text = "0,00"
		Me.txt_PrAdicional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label27
		'
		Me.Label27.AutoSize = True
		Me.Label27.Location = New System.Drawing.Point(110, 6)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(204, 13)
		Me.Label27.TabIndex = 235
		Me.Label27.Tag = "tag_Total_ICMSST_Primeira_Parcela"
		Me.Label27.Text = "Somar Total ICMS ST na Primeira Parcela "
		'
		'cmb_Total_ICMSST_Primeira_Parcela
		'
		Me.cmb_Total_ICMSST_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Total_ICMSST_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Total_ICMSST_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Total_ICMSST_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Total_ICMSST_Primeira_Parcela.Name = "cmb_Total_ICMSST_Primeira_Parcela"
		Me.cmb_Total_ICMSST_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Total_ICMSST_Primeira_Parcela.TabIndex = 12
		Me.cmb_Total_ICMSST_Primeira_Parcela.Tag = "tag_Total_ICMSST_Primeira_Parcela"
		'
		'cmb_Desconta_Retencao
		'
		Me.cmb_Desconta_Retencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Desconta_Retencao.FormattingEnabled = True
		Me.cmb_Desconta_Retencao.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Desconta_Retencao.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Desconta_Retencao.Name = "cmb_Desconta_Retencao"
		Me.cmb_Desconta_Retencao.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Desconta_Retencao.TabIndex = 13
		Me.cmb_Desconta_Retencao.Tag = "tag_Desconta_Retencao"
		'
		'Label78
		'
		Me.Label78.AutoSize = True
		Me.Label78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label78.Location = New System.Drawing.Point(137, 7)
		Me.Label78.Name = "Label78"
		Me.Label78.Size = New System.Drawing.Size(173, 13)
		Me.Label78.TabIndex = 233
		Me.Label78.Tag = "tag_Desconta_Retencao"
		Me.Label78.Text = "Descontar Retenções das Parcelas"
		'
		'Label26
		'
		Me.Label26.AutoSize = True
		Me.Label26.Location = New System.Drawing.Point(136, 6)
		Me.Label26.Name = "Label26"
		Me.Label26.Size = New System.Drawing.Size(178, 13)
		Me.Label26.TabIndex = 231
		Me.Label26.Tag = "tag_Total_IPI_Primeira_Parcela"
		Me.Label26.Text = "Somar Total IPI na Primeira Parcela "
		'
		'cmb_Total_IPI_Primeira_Parcela
		'
		Me.cmb_Total_IPI_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Total_IPI_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Total_IPI_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Total_IPI_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Total_IPI_Primeira_Parcela.Name = "cmb_Total_IPI_Primeira_Parcela"
		Me.cmb_Total_IPI_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Total_IPI_Primeira_Parcela.TabIndex = 11
		Me.cmb_Total_IPI_Primeira_Parcela.Tag = "tag_Total_IPI_Primeira_Parcela"
		'
		'txt_PrMaximoDesconto_Produto_Promocao
		'
		Me.txt_PrMaximoDesconto_Produto_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrMaximoDesconto_Produto_Promocao.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrMaximoDesconto_Produto_Promocao.Name = "txt_PrMaximoDesconto_Produto_Promocao"
		Me.txt_PrMaximoDesconto_Produto_Promocao.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrMaximoDesconto_Produto_Promocao.TabIndex = 30
		Me.txt_PrMaximoDesconto_Produto_Promocao.Tag = "tag_PrMaximoDesconto_Produto_Promocao"
		Me.txt_PrMaximoDesconto_Produto_Promocao.Text = "0,00"
		Me.txt_PrMaximoDesconto_Produto_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label25
		'
		Me.Label25.AutoSize = True
		Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label25.Location = New System.Drawing.Point(114, 7)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(196, 13)
		Me.Label25.TabIndex = 229
		Me.Label25.Tag = "tag_PrMaximoDesconto_Produto_Promocao"
		Me.Label25.Text = "% Máximo Desconto Produto Promoção"
		'
		'txt_Codigo
		'
		Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Codigo.Location = New System.Drawing.Point(325, 5)
		Me.txt_Codigo.Name = "txt_Codigo"
		Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
		Me.txt_Codigo.TabIndex = 0
		'
		'pnl_Cabecalho
		'
		Me.pnl_Cabecalho.Controls.Add(Me.chkVincularPagamentoDfe)
		Me.pnl_Cabecalho.Controls.Add(Me.Label62)
		Me.pnl_Cabecalho.Controls.Add(Me.cmbParcelamento)
		Me.pnl_Cabecalho.Controls.Add(Me.ckxPadraoEcommerce)
		Me.pnl_Cabecalho.Controls.Add(Me.chkPadraoTipoPagamento)
		Me.pnl_Cabecalho.Controls.Add(Me.cmb_Tipo_Pagamento_NFCe)
		Me.pnl_Cabecalho.Controls.Add(Me.Label50)
		Me.pnl_Cabecalho.Controls.Add(Me.cmb_Tipo_Pagto)
		Me.pnl_Cabecalho.Controls.Add(Me.Label12)
		Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
		Me.pnl_Cabecalho.Controls.Add(Me.Label2)
		Me.pnl_Cabecalho.Controls.Add(Me.txt_FrPagto)
		Me.pnl_Cabecalho.Controls.Add(Me.Label1)
		Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
		Me.pnl_Cabecalho.Controls.Add(Me.cbxFormaPagamentoEcommerce)
		Me.pnl_Cabecalho.Controls.Add(Me.Label63)
		Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
		Me.pnl_Cabecalho.Controls.Add(Me.Label38)
		Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 47)
		Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
		Me.pnl_Cabecalho.Size = New System.Drawing.Size(1312, 181)
		Me.pnl_Cabecalho.TabIndex = 2
		'
		'chkVincularPagamentoDfe
		'
		Me.chkVincularPagamentoDfe.AutoSize = True
		Me.chkVincularPagamentoDfe.Location = New System.Drawing.Point(732, 79)
		Me.chkVincularPagamentoDfe.Name = "chkVincularPagamentoDfe"
		Me.chkVincularPagamentoDfe.Size = New System.Drawing.Size(241, 17)
		Me.chkVincularPagamentoDfe.TabIndex = 316
		Me.chkVincularPagamentoDfe.Text = "Vincular pagamento no DF-e. (Split Payment)"
		Me.chkVincularPagamentoDfe.UseVisualStyleBackColor = True
		'
		'Label62
		'
		Me.Label62.AutoSize = True
		Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label62.Location = New System.Drawing.Point(164, 152)
		Me.Label62.Name = "Label62"
		Me.Label62.Size = New System.Drawing.Size(145, 13)
		Me.Label62.TabIndex = 313
		Me.Label62.Text = "Opcão Parcelamento Tef"
		'
		'cmbParcelamento
		'
		Me.cmbParcelamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbParcelamento.FormattingEnabled = True
		Me.cmbParcelamento.Items.AddRange(New Object() {"00 - Estabelecimeto", "01 - Operadora"})
		Me.cmbParcelamento.Location = New System.Drawing.Point(325, 149)
		Me.cmbParcelamento.Name = "cmbParcelamento"
		Me.cmbParcelamento.Size = New System.Drawing.Size(152, 21)
		Me.cmbParcelamento.TabIndex = 311
		Me.cmbParcelamento.Tag = "tag_Tipo_Pagamento_NFCe"
		'
		'ckxPadraoEcommerce
		'
		Me.ckxPadraoEcommerce.AutoSize = True
		Me.ckxPadraoEcommerce.Location = New System.Drawing.Point(483, 103)
		Me.ckxPadraoEcommerce.Name = "ckxPadraoEcommerce"
		Me.ckxPadraoEcommerce.Size = New System.Drawing.Size(152, 17)
		Me.ckxPadraoEcommerce.TabIndex = 310
		Me.ckxPadraoEcommerce.Text = "Padrão Forma eCommerce"
		Me.ckxPadraoEcommerce.UseVisualStyleBackColor = True
		'
		'chkPadraoTipoPagamento
		'
		Me.chkPadraoTipoPagamento.AutoSize = True
		Me.chkPadraoTipoPagamento.Location = New System.Drawing.Point(483, 79)
		Me.chkPadraoTipoPagamento.Name = "chkPadraoTipoPagamento"
		Me.chkPadraoTipoPagamento.Size = New System.Drawing.Size(243, 17)
		Me.chkPadraoTipoPagamento.TabIndex = 310
		Me.chkPadraoTipoPagamento.Text = "Padrão do Tipo de Pagamento na Importação"
		Me.chkPadraoTipoPagamento.UseVisualStyleBackColor = True
		'
		'cmb_Tipo_Pagamento_NFCe
		'
		Me.cmb_Tipo_Pagamento_NFCe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Tipo_Pagamento_NFCe.FormattingEnabled = True
		Me.cmb_Tipo_Pagamento_NFCe.Items.AddRange(New Object() {"01-Dinheiro", "02-Cheque", "03-Cartão de Crédito", "04-Cartão de Débito", "05-Cartão da Loja (Private Label)", "10-Vale Alimentação", "11-Vale Refeição", "12-Vale Presente", "13-Vale Combustível", "14-Duplicata Mercantil", "15-Boleto Bancário", "16-Depósito Bancário", "17-Pagamento Instantâneo (PIX) - Dinâmico", "18-TED (Transferência Eletrônica Disponível)", "19-Programa de fidelidade, Cashback, Crédito Virtual", "20-Pagamento Instantâneo (PIX) – Estático", "21-Crédito em Loja", "22-Pagamento Eletrônico não Informado - falha de hardware do sistema emissor", "23-Pagamento Instantâneo (PIX) - Automático", "24-TEF - ""Book Transfer""", "90-Sem pagamento", "91-Pagamento Posterior", "99-Outros"})
		Me.cmb_Tipo_Pagamento_NFCe.Location = New System.Drawing.Point(325, 77)
		Me.cmb_Tipo_Pagamento_NFCe.Name = "cmb_Tipo_Pagamento_NFCe"
		Me.cmb_Tipo_Pagamento_NFCe.Size = New System.Drawing.Size(152, 21)
		Me.cmb_Tipo_Pagamento_NFCe.TabIndex = 308
		Me.cmb_Tipo_Pagamento_NFCe.Tag = "tag_Tipo_Pagamento_NFCe"
		'
		'Label50
		'
		Me.Label50.AutoSize = True
		Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label50.Location = New System.Drawing.Point(145, 81)
		Me.Label50.Name = "Label50"
		Me.Label50.Size = New System.Drawing.Size(165, 13)
		Me.Label50.TabIndex = 309
		Me.Label50.Tag = "tag_Tipo_Pagamento_NFCe"
		Me.Label50.Text = "Tipo Pagamento NF-e/NFC-e"
		'
		'cbxFormaPagamentoEcommerce
		'
		Me.cbxFormaPagamentoEcommerce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxFormaPagamentoEcommerce.FormattingEnabled = True
		Me.cbxFormaPagamentoEcommerce.Items.AddRange(New Object() {"Mercado Pago", "Pagamento na Entrega", "PagSeguro", "PagHiper", "Pagar.Me", "PayPal Plus", "PayPal Express", "Boleto", "Pay U", "Wirecard", "Deposito Báncario", "GetNet", "Pagali", "Appmax"})
		Me.cbxFormaPagamentoEcommerce.Location = New System.Drawing.Point(325, 101)
		Me.cbxFormaPagamentoEcommerce.Name = "cbxFormaPagamentoEcommerce"
		Me.cbxFormaPagamentoEcommerce.Size = New System.Drawing.Size(152, 21)
		Me.cbxFormaPagamentoEcommerce.TabIndex = 4
		'
		'Label63
		'
		Me.Label63.AutoSize = True
		Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label63.Location = New System.Drawing.Point(189, 105)
		Me.Label63.Name = "Label63"
		Me.Label63.Size = New System.Drawing.Size(120, 13)
		Me.Label63.TabIndex = 277
		Me.Label63.Text = "Formas eCommerce"
		'
		'pnl_Principal
		'
		Me.pnl_Principal.AutoScroll = True
		Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
		Me.pnl_Principal.Controls.Add(Me.Panel30)
		Me.pnl_Principal.Controls.Add(Me.Panel29)
		Me.pnl_Principal.Controls.Add(Me.Panel40)
		Me.pnl_Principal.Controls.Add(Me.Panel37)
		Me.pnl_Principal.Controls.Add(Me.Panel36)
		Me.pnl_Principal.Controls.Add(Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana)
		Me.pnl_Principal.Controls.Add(Me.Panel33)
		Me.pnl_Principal.Controls.Add(Me.Panel38)
		Me.pnl_Principal.Controls.Add(Me.pnlBandeira)
		Me.pnl_Principal.Controls.Add(Me.Panel32)
		Me.pnl_Principal.Controls.Add(Me.Panel28)
		Me.pnl_Principal.Controls.Add(Me.Panel27)
		Me.pnl_Principal.Controls.Add(Me.Panel26)
		Me.pnl_Principal.Controls.Add(Me.Panel25)
		Me.pnl_Principal.Controls.Add(Me.Panel24)
		Me.pnl_Principal.Controls.Add(Me.Panel23)
		Me.pnl_Principal.Controls.Add(Me.Panel22)
		Me.pnl_Principal.Controls.Add(Me.Panel21)
		Me.pnl_Principal.Controls.Add(Me.Panel20)
		Me.pnl_Principal.Controls.Add(Me.Panel19)
		Me.pnl_Principal.Controls.Add(Me.pnl_Extensao_Contabil)
		Me.pnl_Principal.Controls.Add(Me.Panel18)
		Me.pnl_Principal.Controls.Add(Me.Panel17)
		Me.pnl_Principal.Controls.Add(Me.Panel16)
		Me.pnl_Principal.Controls.Add(Me.Panel31)
		Me.pnl_Principal.Controls.Add(Me.Panel35)
		Me.pnl_Principal.Controls.Add(Me.Panel15)
		Me.pnl_Principal.Controls.Add(Me.Panel14)
		Me.pnl_Principal.Controls.Add(Me.Panel13)
		Me.pnl_Principal.Controls.Add(Me.Panel12)
		Me.pnl_Principal.Controls.Add(Me.Panel11)
		Me.pnl_Principal.Controls.Add(Me.Panel10)
		Me.pnl_Principal.Controls.Add(Me.Panel34)
		Me.pnl_Principal.Controls.Add(Me.Panel9)
		Me.pnl_Principal.Controls.Add(Me.Panel39)
		Me.pnl_Principal.Controls.Add(Me.Panel8)
		Me.pnl_Principal.Controls.Add(Me.Panel7)
		Me.pnl_Principal.Controls.Add(Me.Panel6)
		Me.pnl_Principal.Controls.Add(Me.Panel5)
		Me.pnl_Principal.Controls.Add(Me.pnlGerarDiferencaPrimeiraParcela)
		Me.pnl_Principal.Controls.Add(Me.Panel4)
		Me.pnl_Principal.Controls.Add(Me.Panel3)
		Me.pnl_Principal.Controls.Add(Me.Panel2)
		Me.pnl_Principal.Controls.Add(Me.Panel1)
		Me.pnl_Principal.Controls.Add(Me.lay_Produto)
		Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_Principal.Location = New System.Drawing.Point(0, 228)
		Me.pnl_Principal.Name = "pnl_Principal"
		Me.pnl_Principal.Size = New System.Drawing.Size(1312, 521)
		Me.pnl_Principal.TabIndex = 3
		'
		'Panel30
		'
		Me.Panel30.Controls.Add(Me.GroupBox1)
		Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel30.Location = New System.Drawing.Point(0, 1620)
		Me.Panel30.Name = "Panel30"
		Me.Panel30.Size = New System.Drawing.Size(1295, 266)
		Me.Panel30.TabIndex = 62
		Me.Panel30.Tag = "tag_Definicao_Intervaloes"
		'
		'Panel29
		'
		Me.Panel29.Controls.Add(Me.gb_PDV)
		Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel29.Location = New System.Drawing.Point(0, 1053)
		Me.Panel29.Name = "Panel29"
		Me.Panel29.Size = New System.Drawing.Size(1295, 567)
		Me.Panel29.TabIndex = 60
		Me.Panel29.Tag = "tag_Configuracao_PDV"
		'
		'Panel40
		'
		Me.Panel40.Controls.Add(Me.Label75)
		Me.Panel40.Controls.Add(Me.cmbIgnorarContabilizacaoFinanceira)
		Me.Panel40.Controls.Add(Me.Label76)
		Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel40.Location = New System.Drawing.Point(0, 1029)
		Me.Panel40.Name = "Panel40"
		Me.Panel40.Size = New System.Drawing.Size(1295, 24)
		Me.Panel40.TabIndex = 67
		Me.Panel40.Tag = "tag_exibir_qrcode"
		'
		'Label75
		'
		Me.Label75.AutoSize = True
		Me.Label75.Location = New System.Drawing.Point(143, 6)
		Me.Label75.Name = "Label75"
		Me.Label75.Size = New System.Drawing.Size(167, 13)
		Me.Label75.TabIndex = 147
		Me.Label75.Tag = ""
		Me.Label75.Text = "Ignorar Contabilização Financeiro"
		'
		'cmbIgnorarContabilizacaoFinanceira
		'
		Me.cmbIgnorarContabilizacaoFinanceira.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbIgnorarContabilizacaoFinanceira.FormattingEnabled = True
		Me.cmbIgnorarContabilizacaoFinanceira.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmbIgnorarContabilizacaoFinanceira.Location = New System.Drawing.Point(325, 2)
		Me.cmbIgnorarContabilizacaoFinanceira.Name = "cmbIgnorarContabilizacaoFinanceira"
		Me.cmbIgnorarContabilizacaoFinanceira.Size = New System.Drawing.Size(60, 21)
		Me.cmbIgnorarContabilizacaoFinanceira.TabIndex = 0
		Me.cmbIgnorarContabilizacaoFinanceira.Tag = "tag_PDV"
		'
		'Label76
		'
		Me.Label76.AutoSize = True
		Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label76.Location = New System.Drawing.Point(392, 7)
		Me.Label76.Name = "Label76"
		Me.Label76.Size = New System.Drawing.Size(869, 13)
		Me.Label76.TabIndex = 354
		Me.Label76.Tag = ""
		Me.Label76.Text = "[O sistema vai ignorar a geração dos lançamentos contábeis nos lançamentos diário" &
    "s, caso já existam contabilizações vinculadas ao registro de origem.]"
		'
		'Panel37
		'
		Me.Panel37.Controls.Add(Me.cmbExibirQrCode)
		Me.Panel37.Controls.Add(Me.Label67)
		Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel37.Location = New System.Drawing.Point(0, 1005)
		Me.Panel37.Name = "Panel37"
		Me.Panel37.Size = New System.Drawing.Size(1295, 24)
		Me.Panel37.TabIndex = 66
		Me.Panel37.Tag = "tag_exibir_qrcode"
		'
		'cmbExibirQrCode
		'
		Me.cmbExibirQrCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbExibirQrCode.FormattingEnabled = True
		Me.cmbExibirQrCode.Items.AddRange(New Object() {"Tela", "PinPad"})
		Me.cmbExibirQrCode.Location = New System.Drawing.Point(325, 3)
		Me.cmbExibirQrCode.Name = "cmbExibirQrCode"
		Me.cmbExibirQrCode.Size = New System.Drawing.Size(145, 21)
		Me.cmbExibirQrCode.TabIndex = 148
		Me.cmbExibirQrCode.Tag = "tag_exibir_qrcode"
		'
		'Label67
		'
		Me.Label67.AutoSize = True
		Me.Label67.Location = New System.Drawing.Point(231, 6)
		Me.Label67.Name = "Label67"
		Me.Label67.Size = New System.Drawing.Size(79, 13)
		Me.Label67.TabIndex = 147
		Me.Label67.Tag = "tag_exibir_qrcode"
		Me.Label67.Text = "Exibir QR Code"
		'
		'Panel36
		'
		Me.Panel36.Controls.Add(Me.lblCarteiraDigital)
		Me.Panel36.Controls.Add(Me.btnCarteiraDigital)
		Me.Panel36.Controls.Add(Me.txtCarteiraDigital)
		Me.Panel36.Controls.Add(Me.Label65)
		Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel36.Location = New System.Drawing.Point(0, 981)
		Me.Panel36.Name = "Panel36"
		Me.Panel36.Size = New System.Drawing.Size(1295, 24)
		Me.Panel36.TabIndex = 65
		Me.Panel36.Tag = "tag_carteira_dgital"
		'
		'lblCarteiraDigital
		'
		Me.lblCarteiraDigital.AutoSize = True
		Me.lblCarteiraDigital.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCarteiraDigital.Location = New System.Drawing.Point(471, 6)
		Me.lblCarteiraDigital.Name = "lblCarteiraDigital"
		Me.lblCarteiraDigital.Size = New System.Drawing.Size(114, 13)
		Me.lblCarteiraDigital.TabIndex = 354
		Me.lblCarteiraDigital.Tag = "tag_carteira_dgital"
		Me.lblCarteiraDigital.Text = "CARTEIRA DIGITAL"
		Me.lblCarteiraDigital.Visible = False
		'
		'btnCarteiraDigital
		'
		Me.btnCarteiraDigital.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCarteiraDigital.Location = New System.Drawing.Point(443, 1)
		Me.btnCarteiraDigital.Name = "btnCarteiraDigital"
		Me.btnCarteiraDigital.Size = New System.Drawing.Size(25, 23)
		Me.btnCarteiraDigital.TabIndex = 353
		Me.btnCarteiraDigital.TabStop = False
		Me.btnCarteiraDigital.Tag = "tag_carteira_dgital"
		Me.btnCarteiraDigital.Text = "..."
		Me.btnCarteiraDigital.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnCarteiraDigital.UseVisualStyleBackColor = True
		Me.btnCarteiraDigital.Visible = False
		'
		'txtCarteiraDigital
		'
		Me.txtCarteiraDigital.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCarteiraDigital.Location = New System.Drawing.Point(325, 2)
		Me.txtCarteiraDigital.MaxLength = 500
		Me.txtCarteiraDigital.Name = "txtCarteiraDigital"
		Me.txtCarteiraDigital.Size = New System.Drawing.Size(117, 21)
		Me.txtCarteiraDigital.TabIndex = 148
		Me.txtCarteiraDigital.Tag = "tag_carteira_dgital"
		Me.txtCarteiraDigital.Visible = False
		'
		'Label65
		'
		Me.Label65.AutoSize = True
		Me.Label65.Location = New System.Drawing.Point(231, 6)
		Me.Label65.Name = "Label65"
		Me.Label65.Size = New System.Drawing.Size(78, 13)
		Me.Label65.TabIndex = 147
		Me.Label65.Tag = "tag_carteira_dgital"
		Me.Label65.Text = "Carteira Digital"
		'
		'pnl_Metodo_Titulos_Vencimento_Fim_Semana
		'
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.txtFilial)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.lab_Filial)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.btn_Filial)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.lblFilial)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.Label58)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Controls.Add(Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Location = New System.Drawing.Point(0, 933)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Name = "pnl_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Size = New System.Drawing.Size(1295, 48)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.TabIndex = 58
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		'
		'txtFilial
		'
		Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFilial.Location = New System.Drawing.Point(325, 26)
		Me.txtFilial.MaxLength = 500
		Me.txtFilial.Name = "txtFilial"
		Me.txtFilial.Size = New System.Drawing.Size(185, 21)
		Me.txtFilial.TabIndex = 38
		Me.txtFilial.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.txtFilial.Visible = False
		'
		'lab_Filial
		'
		Me.lab_Filial.AutoSize = True
		Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lab_Filial.Location = New System.Drawing.Point(225, 30)
		Me.lab_Filial.Name = "lab_Filial"
		Me.lab_Filial.Size = New System.Drawing.Size(84, 13)
		Me.lab_Filial.TabIndex = 353
		Me.lab_Filial.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.lab_Filial.Text = "Filiais Permitidas"
		Me.lab_Filial.Visible = False
		'
		'btn_Filial
		'
		Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Filial.Location = New System.Drawing.Point(511, 25)
		Me.btn_Filial.Name = "btn_Filial"
		Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
		Me.btn_Filial.TabIndex = 352
		Me.btn_Filial.TabStop = False
		Me.btn_Filial.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.btn_Filial.Text = "..."
		Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btn_Filial.UseVisualStyleBackColor = True
		Me.btn_Filial.Visible = False
		'
		'lblFilial
		'
		Me.lblFilial.AutoSize = True
		Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilial.Location = New System.Drawing.Point(540, 30)
		Me.lblFilial.Name = "lblFilial"
		Me.lblFilial.Size = New System.Drawing.Size(676, 13)
		Me.lblFilial.TabIndex = 354
		Me.lblFilial.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.lblFilial.Text = "Exemplo: Informar o Código da Filial Permitida. Para Permitir mais Filiais Utili" &
    "zar (Código separado por ;). Exemplo: 1;2;3"
		Me.lblFilial.Visible = False
		'
		'Label58
		'
		Me.Label58.AutoSize = True
		Me.Label58.Location = New System.Drawing.Point(47, 7)
		Me.Label58.Name = "Label58"
		Me.Label58.Size = New System.Drawing.Size(262, 13)
		Me.Label58.TabIndex = 147
		Me.Label58.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.Label58.Text = "Método de Cálculo Títulos Vencimento Fim de Semana"
		'
		'cmb_Metodo_Titulos_Vencimento_Fim_Semana
		'
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.FormattingEnabled = True
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.Items.AddRange(New Object() {"Padrão", "Antecipar (último dia útil)", "Postergar (próximo dia útil)"})
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.Name = "cmb_Metodo_Titulos_Vencimento_Fim_Semana"
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.Size = New System.Drawing.Size(246, 21)
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.TabIndex = 37
		Me.cmb_Metodo_Titulos_Vencimento_Fim_Semana.Tag = "tag_Metodo_Titulos_Vencimento_Fim_Semana"
		'
		'Panel33
		'
		Me.Panel33.Controls.Add(Me.Label52)
		Me.Panel33.Controls.Add(Me.cmb_Metodo_Calculo_Indice_Venda)
		Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel33.Location = New System.Drawing.Point(0, 909)
		Me.Panel33.Name = "Panel33"
		Me.Panel33.Size = New System.Drawing.Size(1295, 24)
		Me.Panel33.TabIndex = 56
		Me.Panel33.Tag = "tag_Detalhar_Parcelas_XML_NFe"
		'
		'Label52
		'
		Me.Label52.AutoSize = True
		Me.Label52.Location = New System.Drawing.Point(135, 7)
		Me.Label52.Name = "Label52"
		Me.Label52.Size = New System.Drawing.Size(175, 13)
		Me.Label52.TabIndex = 147
		Me.Label52.Tag = "tag_Metodo_Calculo_Indice_Venda"
		Me.Label52.Text = "Método de Cálculo Índice de Venda"
		'
		'cmb_Metodo_Calculo_Indice_Venda
		'
		Me.cmb_Metodo_Calculo_Indice_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Metodo_Calculo_Indice_Venda.FormattingEnabled = True
		Me.cmb_Metodo_Calculo_Indice_Venda.Items.AddRange(New Object() {"Calcular Índice Valor Unitário", "Calcular Índice como Desconto"})
		Me.cmb_Metodo_Calculo_Indice_Venda.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Metodo_Calculo_Indice_Venda.Name = "cmb_Metodo_Calculo_Indice_Venda"
		Me.cmb_Metodo_Calculo_Indice_Venda.Size = New System.Drawing.Size(185, 21)
		Me.cmb_Metodo_Calculo_Indice_Venda.TabIndex = 0
		Me.cmb_Metodo_Calculo_Indice_Venda.Tag = "tag_Metodo_Calculo_Indice_Venda"
		'
		'Panel38
		'
		Me.Panel38.Controls.Add(Me.txt_PrJuro_Composto)
		Me.Panel38.Controls.Add(Me.Label68)
		Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel38.Location = New System.Drawing.Point(0, 885)
		Me.Panel38.Name = "Panel38"
		Me.Panel38.Size = New System.Drawing.Size(1295, 24)
		Me.Panel38.TabIndex = 318
		Me.Panel38.Tag = "tag_VlMinimo_Parcela"
		'
		'txt_PrJuro_Composto
		'
		Me.txt_PrJuro_Composto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrJuro_Composto.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrJuro_Composto.Name = "txt_PrJuro_Composto"
		Me.txt_PrJuro_Composto.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrJuro_Composto.TabIndex = 36
		Me.txt_PrJuro_Composto.Tag = "tag_PrIndice_Venda"
		Me.txt_PrJuro_Composto.Text = "0,00"
		Me.txt_PrJuro_Composto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label68
		'
		Me.Label68.AutoSize = True
		Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label68.Location = New System.Drawing.Point(203, 6)
		Me.Label68.Name = "Label68"
		Me.Label68.Size = New System.Drawing.Size(103, 13)
		Me.Label68.TabIndex = 284
		Me.Label68.Tag = "tag_PrIndice_Venda"
		Me.Label68.Text = "% Juros Compostos"
		'
		'pnlBandeira
		'
		Me.pnlBandeira.Controls.Add(Me.txtBandeira)
		Me.pnlBandeira.Controls.Add(Me.lblBandeira)
		Me.pnlBandeira.Controls.Add(Me.Label64)
		Me.pnlBandeira.Controls.Add(Me.btnBandeira)
		Me.pnlBandeira.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlBandeira.Location = New System.Drawing.Point(0, 861)
		Me.pnlBandeira.Name = "pnlBandeira"
		Me.pnlBandeira.Size = New System.Drawing.Size(1295, 24)
		Me.pnlBandeira.TabIndex = 57
		Me.pnlBandeira.Tag = "tag_Bandeira"
		'
		'txtBandeira
		'
		Me.txtBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBandeira.Location = New System.Drawing.Point(325, 2)
		Me.txtBandeira.Name = "txtBandeira"
		Me.txtBandeira.Size = New System.Drawing.Size(60, 21)
		Me.txtBandeira.TabIndex = 39
		Me.txtBandeira.Tag = "tag_moeda"
		Me.txtBandeira.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblBandeira
		'
		Me.lblBandeira.AutoSize = True
		Me.lblBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBandeira.Location = New System.Drawing.Point(413, 6)
		Me.lblBandeira.Name = "lblBandeira"
		Me.lblBandeira.Size = New System.Drawing.Size(57, 13)
		Me.lblBandeira.TabIndex = 358
		Me.lblBandeira.Text = "Bandeira"
		'
		'Label64
		'
		Me.Label64.AutoSize = True
		Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label64.Location = New System.Drawing.Point(261, 6)
		Me.Label64.Name = "Label64"
		Me.Label64.Size = New System.Drawing.Size(49, 13)
		Me.Label64.TabIndex = 357
		Me.Label64.Tag = "tag_moeda"
		Me.Label64.Text = "Bandeira"
		'
		'btnBandeira
		'
		Me.btnBandeira.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnBandeira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnBandeira.Location = New System.Drawing.Point(385, 1)
		Me.btnBandeira.Name = "btnBandeira"
		Me.btnBandeira.Size = New System.Drawing.Size(25, 23)
		Me.btnBandeira.TabIndex = 356
		Me.btnBandeira.Tag = "tag_moeda"
		Me.btnBandeira.Text = "..."
		Me.btnBandeira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnBandeira.UseVisualStyleBackColor = True
		'
		'Panel32
		'
		Me.Panel32.Controls.Add(Me.txt_PrIndice_Venda)
		Me.Panel32.Controls.Add(Me.Label51)
		Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel32.Location = New System.Drawing.Point(0, 837)
		Me.Panel32.Name = "Panel32"
		Me.Panel32.Size = New System.Drawing.Size(1295, 24)
		Me.Panel32.TabIndex = 54
		Me.Panel32.Tag = "tag_VlMinimo_Parcela"
		'
		'txt_PrIndice_Venda
		'
		Me.txt_PrIndice_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrIndice_Venda.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrIndice_Venda.Name = "txt_PrIndice_Venda"
		Me.txt_PrIndice_Venda.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrIndice_Venda.TabIndex = 36
		Me.txt_PrIndice_Venda.Tag = "tag_PrIndice_Venda"
		Me.txt_PrIndice_Venda.Text = "0,00"
		Me.txt_PrIndice_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label51
		'
		Me.Label51.AutoSize = True
		Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label51.Location = New System.Drawing.Point(212, 6)
		Me.Label51.Name = "Label51"
		Me.Label51.Size = New System.Drawing.Size(98, 13)
		Me.Label51.TabIndex = 284
		Me.Label51.Tag = "tag_PrIndice_Venda"
		Me.Label51.Text = "% Índice de Venda"
		'
		'Panel28
		'
		Me.Panel28.Controls.Add(Me.txt_VlMinimo_Parcela)
		Me.Panel28.Controls.Add(Me.Label45)
		Me.Panel28.Controls.Add(Me.Label46)
		Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel28.Location = New System.Drawing.Point(0, 813)
		Me.Panel28.Name = "Panel28"
		Me.Panel28.Size = New System.Drawing.Size(1295, 24)
		Me.Panel28.TabIndex = 52
		Me.Panel28.Tag = "tag_VlMinimo_Parcela"
		'
		'txt_VlMinimo_Parcela
		'
		Me.txt_VlMinimo_Parcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlMinimo_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.txt_VlMinimo_Parcela.Name = "txt_VlMinimo_Parcela"
		Me.txt_VlMinimo_Parcela.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlMinimo_Parcela.TabIndex = 35
		Me.txt_VlMinimo_Parcela.Tag = "tag_VlMinimo_Parcela"
		Me.txt_VlMinimo_Parcela.Text = "0,00"
		Me.txt_VlMinimo_Parcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label45
		'
		Me.Label45.AutoSize = True
		Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label45.Location = New System.Drawing.Point(206, 6)
		Me.Label45.Name = "Label45"
		Me.Label45.Size = New System.Drawing.Size(104, 13)
		Me.Label45.TabIndex = 284
		Me.Label45.Tag = "tag_VlMinimo_Parcela"
		Me.Label45.Text = "Valor Mínimo Parcela"
		'
		'Label46
		'
		Me.Label46.AutoSize = True
		Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label46.Location = New System.Drawing.Point(415, 7)
		Me.Label46.Name = "Label46"
		Me.Label46.Size = New System.Drawing.Size(409, 13)
		Me.Label46.TabIndex = 285
		Me.Label46.Text = "[VALIDA VALOR MÍNIMO AO GERAR PARCELAS - ORÇAMENTOS/PEDIDOS]"
		'
		'Panel27
		'
		Me.Panel27.Controls.Add(Me.txt_PrDesconto_Sugerido)
		Me.Panel27.Controls.Add(Me.Label44)
		Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel27.Location = New System.Drawing.Point(0, 789)
		Me.Panel27.Name = "Panel27"
		Me.Panel27.Size = New System.Drawing.Size(1295, 24)
		Me.Panel27.TabIndex = 50
		Me.Panel27.Tag = "tag_PrDesconto_Sugerido"
		'
		'txt_PrDesconto_Sugerido
		'
		Me.txt_PrDesconto_Sugerido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_PrDesconto_Sugerido.Location = New System.Drawing.Point(325, 3)
		Me.txt_PrDesconto_Sugerido.Name = "txt_PrDesconto_Sugerido"
		Me.txt_PrDesconto_Sugerido.Size = New System.Drawing.Size(86, 21)
		Me.txt_PrDesconto_Sugerido.TabIndex = 34
		Me.txt_PrDesconto_Sugerido.Tag = "tag_PrDesconto_Sugerido"
		Me.txt_PrDesconto_Sugerido.Text = "0,00"
		Me.txt_PrDesconto_Sugerido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label44
		'
		Me.Label44.AutoSize = True
		Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label44.Location = New System.Drawing.Point(199, 6)
		Me.Label44.Name = "Label44"
		Me.Label44.Size = New System.Drawing.Size(111, 13)
		Me.Label44.TabIndex = 282
		Me.Label44.Tag = "tag_PrDesconto_Sugerido"
		Me.Label44.Text = "% Desconto Sugerido"
		'
		'Panel26
		'
		Me.Panel26.Controls.Add(Me.txt_VlMinimo_Venda_Descontos)
		Me.Panel26.Controls.Add(Me.Label42)
		Me.Panel26.Controls.Add(Me.Label43)
		Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel26.Location = New System.Drawing.Point(0, 765)
		Me.Panel26.Name = "Panel26"
		Me.Panel26.Size = New System.Drawing.Size(1295, 24)
		Me.Panel26.TabIndex = 48
		Me.Panel26.Tag = "tag_VlMinimo_Venda_Descontos"
		'
		'txt_VlMinimo_Venda_Descontos
		'
		Me.txt_VlMinimo_Venda_Descontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_VlMinimo_Venda_Descontos.Location = New System.Drawing.Point(325, 3)
		Me.txt_VlMinimo_Venda_Descontos.Name = "txt_VlMinimo_Venda_Descontos"
		Me.txt_VlMinimo_Venda_Descontos.Size = New System.Drawing.Size(86, 21)
		Me.txt_VlMinimo_Venda_Descontos.TabIndex = 33
		Me.txt_VlMinimo_Venda_Descontos.Tag = "tag_VlMinimo_Venda_Descontos"
		Me.txt_VlMinimo_Venda_Descontos.Text = "0,00"
		Me.txt_VlMinimo_Venda_Descontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label42
		'
		Me.Label42.AutoSize = True
		Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label42.Location = New System.Drawing.Point(79, 7)
		Me.Label42.Name = "Label42"
		Me.Label42.Size = New System.Drawing.Size(231, 13)
		Me.Label42.TabIndex = 279
		Me.Label42.Tag = "tag_VlMinimo_Venda_Descontos"
		Me.Label42.Text = "Valor Mínimo da Venda para Permitir Descontos"
		'
		'Label43
		'
		Me.Label43.AutoSize = True
		Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.Location = New System.Drawing.Point(415, 6)
		Me.Label43.Name = "Label43"
		Me.Label43.Size = New System.Drawing.Size(599, 13)
		Me.Label43.TabIndex = 280
		Me.Label43.Text = "VALIDA VALOR MINIMO DA VENDA PARA PERMITIR DESCONTOS (NOTAS DE VENDA/ORÇAMENTOS/P" &
    "EDIDOS)"
		'
		'Panel25
		'
		Me.Panel25.Controls.Add(Me.txt_PrComissao)
		Me.Panel25.Controls.Add(Me.Label37)
		Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel25.Location = New System.Drawing.Point(0, 741)
		Me.Panel25.Name = "Panel25"
		Me.Panel25.Size = New System.Drawing.Size(1295, 24)
		Me.Panel25.TabIndex = 46
		Me.Panel25.Tag = "tag_PrComissao"
		'
		'Panel24
		'
		Me.Panel24.Controls.Add(Me.txt_PrMarkup_Tabela_Preco)
		Me.Panel24.Controls.Add(Me.Label31)
		Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel24.Location = New System.Drawing.Point(0, 717)
		Me.Panel24.Name = "Panel24"
		Me.Panel24.Size = New System.Drawing.Size(1295, 24)
		Me.Panel24.TabIndex = 44
		Me.Panel24.Tag = "tag_PrMarkup_Tabela_Preco"
		'
		'Panel23
		'
		Me.Panel23.Controls.Add(Me.txt_PrMaximoDesconto_Produto_Promocao)
		Me.Panel23.Controls.Add(Me.Label25)
		Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel23.Location = New System.Drawing.Point(0, 693)
		Me.Panel23.Name = "Panel23"
		Me.Panel23.Size = New System.Drawing.Size(1295, 24)
		Me.Panel23.TabIndex = 42
		Me.Panel23.Tag = "tag_PrMaximoDesconto_Produto_Promocao"
		'
		'Panel22
		'
		Me.Panel22.Controls.Add(Me.txt_PrMaximoDesconto)
		Me.Panel22.Controls.Add(Me.Label14)
		Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel22.Location = New System.Drawing.Point(0, 669)
		Me.Panel22.Name = "Panel22"
		Me.Panel22.Size = New System.Drawing.Size(1295, 24)
		Me.Panel22.TabIndex = 40
		Me.Panel22.Tag = "tag_PrMaximoDesconto"
		'
		'Panel21
		'
		Me.Panel21.Controls.Add(Me.txt_VlMaximoDesconto)
		Me.Panel21.Controls.Add(Me.Label40)
		Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel21.Location = New System.Drawing.Point(0, 645)
		Me.Panel21.Name = "Panel21"
		Me.Panel21.Size = New System.Drawing.Size(1295, 24)
		Me.Panel21.TabIndex = 38
		Me.Panel21.Tag = "tag_VlMaximoDesconto"
		'
		'Panel20
		'
		Me.Panel20.Controls.Add(Me.txt_PrAdicional)
		Me.Panel20.Controls.Add(Me.Label28)
		Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel20.Location = New System.Drawing.Point(0, 621)
		Me.Panel20.Name = "Panel20"
		Me.Panel20.Size = New System.Drawing.Size(1295, 24)
		Me.Panel20.TabIndex = 36
		Me.Panel20.Tag = "tag_PrAdicional"
		'
		'Panel19
		'
		Me.Panel19.Controls.Add(Me.txt_VlAdicional)
		Me.Panel19.Controls.Add(Me.Label18)
		Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel19.Location = New System.Drawing.Point(0, 597)
		Me.Panel19.Name = "Panel19"
		Me.Panel19.Size = New System.Drawing.Size(1295, 24)
		Me.Panel19.TabIndex = 34
		Me.Panel19.Tag = "tag_VlAdicional"
		'
		'pnl_Extensao_Contabil
		'
		Me.pnl_Extensao_Contabil.Controls.Add(Me.txt_Extensao_Contabil)
		Me.pnl_Extensao_Contabil.Controls.Add(Me.Label60)
		Me.pnl_Extensao_Contabil.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnl_Extensao_Contabil.Location = New System.Drawing.Point(0, 573)
		Me.pnl_Extensao_Contabil.Name = "pnl_Extensao_Contabil"
		Me.pnl_Extensao_Contabil.Size = New System.Drawing.Size(1295, 24)
		Me.pnl_Extensao_Contabil.TabIndex = 63
		Me.pnl_Extensao_Contabil.Tag = "tag_Extensao_Contabil"
		'
		'txt_Extensao_Contabil
		'
		Me.txt_Extensao_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Extensao_Contabil.Location = New System.Drawing.Point(325, 2)
		Me.txt_Extensao_Contabil.MaxLength = 5
		Me.txt_Extensao_Contabil.Name = "txt_Extensao_Contabil"
		Me.txt_Extensao_Contabil.Size = New System.Drawing.Size(60, 21)
		Me.txt_Extensao_Contabil.TabIndex = 146
		Me.txt_Extensao_Contabil.Tag = "tag_Extensao_Contabil"
		'
		'Label60
		'
		Me.Label60.AutoSize = True
		Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label60.Location = New System.Drawing.Point(215, 6)
		Me.Label60.Name = "Label60"
		Me.Label60.Size = New System.Drawing.Size(94, 13)
		Me.Label60.TabIndex = 147
		Me.Label60.Tag = "tag_Extensao_Contabil"
		Me.Label60.Text = "Extensão Contábil"
		'
		'Panel18
		'
		Me.Panel18.Controls.Add(Me.txt_Status_Situacao_Fluxo_Orcamentos)
		Me.Panel18.Controls.Add(Me.lab_Status_Situacao_Fluxo_Orcamentos)
		Me.Panel18.Controls.Add(Me.lbl_Status_Situacao_Fluxo_Orcamentos)
		Me.Panel18.Controls.Add(Me.btn_Status_Situacao_Fluxo_Orcamentos)
		Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel18.Location = New System.Drawing.Point(0, 549)
		Me.Panel18.Name = "Panel18"
		Me.Panel18.Size = New System.Drawing.Size(1295, 24)
		Me.Panel18.TabIndex = 32
		Me.Panel18.Tag = "tag_Status_Situacao_Fluxo_Orcamentos"
		'
		'Panel17
		'
		Me.Panel17.Controls.Add(Me.txt_Moeda)
		Me.Panel17.Controls.Add(Me.lbl_Moeda)
		Me.Panel17.Controls.Add(Me.btn_Moeda)
		Me.Panel17.Controls.Add(Me.Label39)
		Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel17.Location = New System.Drawing.Point(0, 525)
		Me.Panel17.Name = "Panel17"
		Me.Panel17.Size = New System.Drawing.Size(1295, 24)
		Me.Panel17.TabIndex = 30
		Me.Panel17.Tag = "tag_moeda"
		'
		'Panel16
		'
		Me.Panel16.Controls.Add(Me.txt_Carteira)
		Me.Panel16.Controls.Add(Me.lbl_Carteira)
		Me.Panel16.Controls.Add(Me.btn_Carteira)
		Me.Panel16.Controls.Add(Me.Label20)
		Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel16.Location = New System.Drawing.Point(0, 501)
		Me.Panel16.Name = "Panel16"
		Me.Panel16.Size = New System.Drawing.Size(1295, 24)
		Me.Panel16.TabIndex = 28
		Me.Panel16.Tag = "tag_moeda"
		'
		'Panel31
		'
		Me.Panel31.Controls.Add(Me.Label49)
		Me.Panel31.Controls.Add(Me.cmb_Detalhar_Parcelas_XML_NFe)
		Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel31.Location = New System.Drawing.Point(0, 477)
		Me.Panel31.Name = "Panel31"
		Me.Panel31.Size = New System.Drawing.Size(1295, 24)
		Me.Panel31.TabIndex = 26
		Me.Panel31.Tag = "tag_Detalhar_Parcelas_XML_NFe"
		'
		'Label49
		'
		Me.Label49.AutoSize = True
		Me.Label49.Location = New System.Drawing.Point(134, 7)
		Me.Label49.Name = "Label49"
		Me.Label49.Size = New System.Drawing.Size(176, 13)
		Me.Label49.TabIndex = 147
		Me.Label49.Tag = "tag_Detalhar_Parcelas_XML_NFe"
		Me.Label49.Text = "Detalhar Parcelas DANFE/XML NF-e"
		'
		'cmb_Detalhar_Parcelas_XML_NFe
		'
		Me.cmb_Detalhar_Parcelas_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Detalhar_Parcelas_XML_NFe.FormattingEnabled = True
		Me.cmb_Detalhar_Parcelas_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Detalhar_Parcelas_XML_NFe.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Detalhar_Parcelas_XML_NFe.Name = "cmb_Detalhar_Parcelas_XML_NFe"
		Me.cmb_Detalhar_Parcelas_XML_NFe.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Detalhar_Parcelas_XML_NFe.TabIndex = 146
		Me.cmb_Detalhar_Parcelas_XML_NFe.Tag = "tag_Detalhar_Parcelas_XML_NFe"
		'
		'Panel35
		'
		Me.Panel35.Controls.Add(Me.Label57)
		Me.Panel35.Controls.Add(Me.cmb_Gerar_Financeiro_NF_Entidade_TEF)
		Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel35.Location = New System.Drawing.Point(0, 453)
		Me.Panel35.Name = "Panel35"
		Me.Panel35.Size = New System.Drawing.Size(1295, 24)
		Me.Panel35.TabIndex = 24
		Me.Panel35.Tag = "tag_Gerar_Financeiro_NF_Entidade_TEF"
		'
		'Label57
		'
		Me.Label57.AutoSize = True
		Me.Label57.Location = New System.Drawing.Point(112, 7)
		Me.Label57.Name = "Label57"
		Me.Label57.Size = New System.Drawing.Size(198, 13)
		Me.Label57.TabIndex = 147
		Me.Label57.Tag = "tag_Gerar_Financeiro_NF_Entidade_TEF"
		Me.Label57.Text = "Gerar Financeiro NF para Entidades TEF"
		'
		'cmb_Gerar_Financeiro_NF_Entidade_TEF
		'
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.FormattingEnabled = True
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.Name = "cmb_Gerar_Financeiro_NF_Entidade_TEF"
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.TabIndex = 146
		Me.cmb_Gerar_Financeiro_NF_Entidade_TEF.Tag = "tag_Gerar_Financeiro_NF_Entidade_TEF"
		'
		'Panel15
		'
		Me.Panel15.Controls.Add(Me.cmb_TEF)
		Me.Panel15.Controls.Add(Me.Label15)
		Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel15.Location = New System.Drawing.Point(0, 429)
		Me.Panel15.Name = "Panel15"
		Me.Panel15.Size = New System.Drawing.Size(1295, 24)
		Me.Panel15.TabIndex = 22
		Me.Panel15.Tag = "tag_TEF"
		'
		'Panel14
		'
		Me.Panel14.Controls.Add(Me.cmb_Calcular_Adicional_Primeira_Parcela)
		Me.Panel14.Controls.Add(Me.Label35)
		Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel14.Location = New System.Drawing.Point(0, 405)
		Me.Panel14.Name = "Panel14"
		Me.Panel14.Size = New System.Drawing.Size(1295, 24)
		Me.Panel14.TabIndex = 20
		Me.Panel14.Tag = "tag_Calcular_Adicional_Primeira_Parcela"
		'
		'Panel13
		'
		Me.Panel13.Controls.Add(Me.cmb_Total_Frete_Primeira_Parcela)
		Me.Panel13.Controls.Add(Me.Label34)
		Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel13.Location = New System.Drawing.Point(0, 381)
		Me.Panel13.Name = "Panel13"
		Me.Panel13.Size = New System.Drawing.Size(1295, 24)
		Me.Panel13.TabIndex = 18
		Me.Panel13.Tag = "tag_Total_Frete_Primeira_Parcela"
		'
		'Panel12
		'
		Me.Panel12.Controls.Add(Me.cmb_Desconta_Retencao_Pis_Cofins)
		Me.Panel12.Controls.Add(Me.Label33)
		Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel12.Location = New System.Drawing.Point(0, 357)
		Me.Panel12.Name = "Panel12"
		Me.Panel12.Size = New System.Drawing.Size(1295, 24)
		Me.Panel12.TabIndex = 16
		Me.Panel12.Tag = "tag_Desconta_Retencao_Pis_Cofins"
		'
		'Panel11
		'
		Me.Panel11.Controls.Add(Me.cmb_Geral_Condicao_Especial)
		Me.Panel11.Controls.Add(Me.Label32)
		Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel11.Location = New System.Drawing.Point(0, 333)
		Me.Panel11.Name = "Panel11"
		Me.Panel11.Size = New System.Drawing.Size(1295, 24)
		Me.Panel11.TabIndex = 14
		Me.Panel11.Tag = "tag_Geral_Condicao_Especial"
		'
		'Panel10
		'
		Me.Panel10.Controls.Add(Me.cmb_Integracao_web)
		Me.Panel10.Controls.Add(Me.Label30)
		Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel10.Location = New System.Drawing.Point(0, 309)
		Me.Panel10.Name = "Panel10"
		Me.Panel10.Size = New System.Drawing.Size(1295, 24)
		Me.Panel10.TabIndex = 12
		Me.Panel10.Tag = "tag_Integracao_web"
		'
		'Panel34
		'
		Me.Panel34.Controls.Add(Me.Label71)
		Me.Panel34.Controls.Add(Me.cmb_Desconta_Retencao_Primeira_Parcela)
		Me.Panel34.Controls.Add(Me.Label56)
		Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel34.Location = New System.Drawing.Point(0, 285)
		Me.Panel34.Name = "Panel34"
		Me.Panel34.Size = New System.Drawing.Size(1295, 24)
		Me.Panel34.TabIndex = 10
		Me.Panel34.Tag = "tag_Desconta_Retencao_Primeira_Parcela"
		'
		'Label71
		'
		Me.Label71.AutoSize = True
		Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label71.Location = New System.Drawing.Point(390, 6)
		Me.Label71.Name = "Label71"
		Me.Label71.Size = New System.Drawing.Size(427, 13)
		Me.Label71.TabIndex = 286
		Me.Label71.Text = "[SE Descontar Retenções das Parcelas = Sim, ENTÃO CAMPO ATUAL = NÃO]"
		'
		'cmb_Desconta_Retencao_Primeira_Parcela
		'
		Me.cmb_Desconta_Retencao_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Desconta_Retencao_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Desconta_Retencao_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Desconta_Retencao_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Desconta_Retencao_Primeira_Parcela.Name = "cmb_Desconta_Retencao_Primeira_Parcela"
		Me.cmb_Desconta_Retencao_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Desconta_Retencao_Primeira_Parcela.TabIndex = 13
		Me.cmb_Desconta_Retencao_Primeira_Parcela.Tag = "tag_Desconta_Retencao_Primeira_Parcela"
		'
		'Label56
		'
		Me.Label56.AutoSize = True
		Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label56.Location = New System.Drawing.Point(67, 7)
		Me.Label56.Name = "Label56"
		Me.Label56.Size = New System.Drawing.Size(243, 13)
		Me.Label56.TabIndex = 233
		Me.Label56.Tag = "tag_Desconta_Retencao_Primeira_Parcela"
		Me.Label56.Text = "Descontar Retenções Apenas na Primeira Parcela"
		'
		'Panel9
		'
		Me.Panel9.Controls.Add(Me.Label70)
		Me.Panel9.Controls.Add(Me.cmb_Desconta_Retencao)
		Me.Panel9.Controls.Add(Me.Label78)
		Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel9.Location = New System.Drawing.Point(0, 261)
		Me.Panel9.Name = "Panel9"
		Me.Panel9.Size = New System.Drawing.Size(1295, 24)
		Me.Panel9.TabIndex = 9
		Me.Panel9.Tag = "tag_Desconta_Retencao"
		'
		'Label70
		'
		Me.Label70.AutoSize = True
		Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label70.Location = New System.Drawing.Point(390, 6)
		Me.Label70.Name = "Label70"
		Me.Label70.Size = New System.Drawing.Size(511, 13)
		Me.Label70.TabIndex = 286
		Me.Label70.Text = "[SE Descontar Retenções Apenas na Primeira Parcela = Sim, ENTÃO CAMPO ATUAL = NÃO]"
		'
		'Panel39
		'
		Me.Panel39.Controls.Add(Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela)
		Me.Panel39.Controls.Add(Me.Label69)
		Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel39.Location = New System.Drawing.Point(0, 237)
		Me.Panel39.Name = "Panel39"
		Me.Panel39.Size = New System.Drawing.Size(1295, 24)
		Me.Panel39.TabIndex = 8
		Me.Panel39.Tag = "tag_Total_ICMSST_Primeira_Parcela"
		'
		'cmb_Somar_Total_FCP_ST_Primeira_Parcela
		'
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.FormattingEnabled = True
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.Name = "cmb_Somar_Total_FCP_ST_Primeira_Parcela"
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.TabIndex = 12
		Me.cmb_Somar_Total_FCP_ST_Primeira_Parcela.Tag = "SomarTotalFCPSTPrimeiraParcela"
		'
		'Label69
		'
		Me.Label69.AutoSize = True
		Me.Label69.Location = New System.Drawing.Point(116, 8)
		Me.Label69.Name = "Label69"
		Me.Label69.Size = New System.Drawing.Size(195, 13)
		Me.Label69.TabIndex = 235
		Me.Label69.Tag = "SomarTotalFCPSTPrimeiraParcela"
		Me.Label69.Text = "Somar Total FCP ST na Primeira Parcela"
		'
		'Panel8
		'
		Me.Panel8.Controls.Add(Me.cmb_Total_ICMSST_Primeira_Parcela)
		Me.Panel8.Controls.Add(Me.Label27)
		Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel8.Location = New System.Drawing.Point(0, 213)
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(1295, 24)
		Me.Panel8.TabIndex = 8
		Me.Panel8.Tag = "tag_Total_ICMSST_Primeira_Parcela"
		'
		'Panel7
		'
		Me.Panel7.Controls.Add(Me.cmb_Total_IPI_Primeira_Parcela)
		Me.Panel7.Controls.Add(Me.Label26)
		Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel7.Location = New System.Drawing.Point(0, 189)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(1295, 24)
		Me.Panel7.TabIndex = 7
		Me.Panel7.Tag = "tag_Total_IPI_Primeira_Parcela"
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.cmb_Exibir_Somente_Compra)
		Me.Panel6.Controls.Add(Me.Label9)
		Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel6.Location = New System.Drawing.Point(0, 165)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(1295, 24)
		Me.Panel6.TabIndex = 6
		Me.Panel6.Tag = "tag_Exibir_Somente_Compra"
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.cmb_Exibir_Somente_Venda)
		Me.Panel5.Controls.Add(Me.Label21)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel5.Location = New System.Drawing.Point(0, 141)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(1295, 24)
		Me.Panel5.TabIndex = 5
		Me.Panel5.Tag = "tag_Exibir_Somente_Venda"
		'
		'pnlGerarDiferencaPrimeiraParcela
		'
		Me.pnlGerarDiferencaPrimeiraParcela.Controls.Add(Me.cmb_GerarDiferencaPrimeiraParcela)
		Me.pnlGerarDiferencaPrimeiraParcela.Controls.Add(Me.labelGerarDiferencaPrimeiraParcela)
		Me.pnlGerarDiferencaPrimeiraParcela.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlGerarDiferencaPrimeiraParcela.Location = New System.Drawing.Point(0, 117)
		Me.pnlGerarDiferencaPrimeiraParcela.Name = "pnlGerarDiferencaPrimeiraParcela"
		Me.pnlGerarDiferencaPrimeiraParcela.Size = New System.Drawing.Size(1295, 24)
		Me.pnlGerarDiferencaPrimeiraParcela.TabIndex = 64
		Me.pnlGerarDiferencaPrimeiraParcela.Tag = "tag_GerarDiferencaPrimeiraParcela"
		'
		'cmb_GerarDiferencaPrimeiraParcela
		'
		Me.cmb_GerarDiferencaPrimeiraParcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_GerarDiferencaPrimeiraParcela.FormattingEnabled = True
		Me.cmb_GerarDiferencaPrimeiraParcela.Items.AddRange(New Object() {"Não", "Sim"})
		Me.cmb_GerarDiferencaPrimeiraParcela.Location = New System.Drawing.Point(325, 3)
		Me.cmb_GerarDiferencaPrimeiraParcela.Name = "cmb_GerarDiferencaPrimeiraParcela"
		Me.cmb_GerarDiferencaPrimeiraParcela.Size = New System.Drawing.Size(60, 21)
		Me.cmb_GerarDiferencaPrimeiraParcela.TabIndex = 9
		Me.cmb_GerarDiferencaPrimeiraParcela.Tag = "tag_GerarDiferencaPrimeiraParcela"
		'
		'labelGerarDiferencaPrimeiraParcela
		'
		Me.labelGerarDiferencaPrimeiraParcela.AutoSize = True
		Me.labelGerarDiferencaPrimeiraParcela.Location = New System.Drawing.Point(133, 7)
		Me.labelGerarDiferencaPrimeiraParcela.Name = "labelGerarDiferencaPrimeiraParcela"
		Me.labelGerarDiferencaPrimeiraParcela.Size = New System.Drawing.Size(177, 13)
		Me.labelGerarDiferencaPrimeiraParcela.TabIndex = 225
		Me.labelGerarDiferencaPrimeiraParcela.Tag = "tag_GerarDiferencaPrimeiraParcela"
		Me.labelGerarDiferencaPrimeiraParcela.Text = "Gerar Diferença na Primeira Parcela"
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.cmb_Entrada_Valor)
		Me.Panel4.Controls.Add(Me.Label36)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel4.Location = New System.Drawing.Point(0, 93)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(1295, 24)
		Me.Panel4.TabIndex = 4
		Me.Panel4.Tag = "tag_Entrada_Valor"
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.cmb_Entrada_Percentual)
		Me.Panel3.Controls.Add(Me.Label4)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel3.Location = New System.Drawing.Point(0, 69)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(1295, 24)
		Me.Panel3.TabIndex = 3
		Me.Panel3.Tag = "tag_Entrada_Percentual"
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.cmb_Cheque)
		Me.Panel2.Controls.Add(Me.Label19)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel2.Location = New System.Drawing.Point(0, 45)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(1295, 24)
		Me.Panel2.TabIndex = 2
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.cmb_VerificaParcelas)
		Me.Panel1.Controls.Add(Me.Label13)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 21)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(1295, 24)
		Me.Panel1.TabIndex = 1
		Me.Panel1.Tag = "tag_VerificaParcelas"
		'
		'lay_Produto
		'
		Me.lay_Produto.Controls.Add(Me.cmb_VerificarCredito)
		Me.lay_Produto.Controls.Add(Me.Label10)
		Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
		Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
		Me.lay_Produto.Name = "lay_Produto"
		Me.lay_Produto.Size = New System.Drawing.Size(1295, 21)
		Me.lay_Produto.TabIndex = 0
		Me.lay_Produto.Tag = "tag_VerificarCredito"
		'
		'frm_Forma_Pagamento
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
		Me.ClientSize = New System.Drawing.Size(1312, 749)
		Me.Controls.Add(Me.pnl_Principal)
		Me.Controls.Add(Me.pnl_Cabecalho)
		Me.Controls.Add(Me.stb_Usuarios)
		Me.Controls.Add(Me.bar_Menu)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "frm_Forma_Pagamento"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Tag = "2"
		Me.Text = "Cadastro de Formas de Pagamento"
		Me.bar_Menu.ResumeLayout(False)
		Me.bar_Menu.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.dgv_Intervalos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gb_PDV.ResumeLayout(False)
		Me.gb_PDV.PerformLayout()
		Me.stb_Usuarios.ResumeLayout(False)
		Me.stb_Usuarios.PerformLayout()
		Me.pnl_Cabecalho.ResumeLayout(False)
		Me.pnl_Cabecalho.PerformLayout()
		Me.pnl_Principal.ResumeLayout(False)
		Me.Panel30.ResumeLayout(False)
		Me.Panel29.ResumeLayout(False)
		Me.Panel29.PerformLayout()
		Me.Panel40.ResumeLayout(False)
		Me.Panel40.PerformLayout()
		Me.Panel37.ResumeLayout(False)
		Me.Panel37.PerformLayout()
		Me.Panel36.ResumeLayout(False)
		Me.Panel36.PerformLayout()
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.ResumeLayout(False)
		Me.pnl_Metodo_Titulos_Vencimento_Fim_Semana.PerformLayout()
		Me.Panel33.ResumeLayout(False)
		Me.Panel33.PerformLayout()
		Me.Panel38.ResumeLayout(False)
		Me.Panel38.PerformLayout()
		Me.pnlBandeira.ResumeLayout(False)
		Me.pnlBandeira.PerformLayout()
		Me.Panel32.ResumeLayout(False)
		Me.Panel32.PerformLayout()
		Me.Panel28.ResumeLayout(False)
		Me.Panel28.PerformLayout()
		Me.Panel27.ResumeLayout(False)
		Me.Panel27.PerformLayout()
		Me.Panel26.ResumeLayout(False)
		Me.Panel26.PerformLayout()
		Me.Panel25.ResumeLayout(False)
		Me.Panel25.PerformLayout()
		Me.Panel24.ResumeLayout(False)
		Me.Panel24.PerformLayout()
		Me.Panel23.ResumeLayout(False)
		Me.Panel23.PerformLayout()
		Me.Panel22.ResumeLayout(False)
		Me.Panel22.PerformLayout()
		Me.Panel21.ResumeLayout(False)
		Me.Panel21.PerformLayout()
		Me.Panel20.ResumeLayout(False)
		Me.Panel20.PerformLayout()
		Me.Panel19.ResumeLayout(False)
		Me.Panel19.PerformLayout()
		Me.pnl_Extensao_Contabil.ResumeLayout(False)
		Me.pnl_Extensao_Contabil.PerformLayout()
		Me.Panel18.ResumeLayout(False)
		Me.Panel18.PerformLayout()
		Me.Panel17.ResumeLayout(False)
		Me.Panel17.PerformLayout()
		Me.Panel16.ResumeLayout(False)
		Me.Panel16.PerformLayout()
		Me.Panel31.ResumeLayout(False)
		Me.Panel31.PerformLayout()
		Me.Panel35.ResumeLayout(False)
		Me.Panel35.PerformLayout()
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
		Me.Panel34.ResumeLayout(False)
		Me.Panel34.PerformLayout()
		Me.Panel9.ResumeLayout(False)
		Me.Panel9.PerformLayout()
		Me.Panel39.ResumeLayout(False)
		Me.Panel39.PerformLayout()
		Me.Panel8.ResumeLayout(False)
		Me.Panel8.PerformLayout()
		Me.Panel7.ResumeLayout(False)
		Me.Panel7.PerformLayout()
		Me.Panel6.ResumeLayout(False)
		Me.Panel6.PerformLayout()
		Me.Panel5.ResumeLayout(False)
		Me.Panel5.PerformLayout()
		Me.pnlGerarDiferencaPrimeiraParcela.ResumeLayout(False)
		Me.pnlGerarDiferencaPrimeiraParcela.PerformLayout()
		Me.Panel4.ResumeLayout(False)
		Me.Panel4.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.lay_Produto.ResumeLayout(False)
		Me.lay_Produto.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

    End Sub

End Class
