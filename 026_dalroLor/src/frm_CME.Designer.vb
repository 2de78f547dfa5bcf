Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CME))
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Mensagens = New System.Windows.Forms.ToolStripButton()
        Me.btn_Contabilizacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Atualizar_Compras_Entradas = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Atualizar_Impostos_Compras_Entradas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Estoque_Faturamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Estoque_Faturamento_Atual = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Estoque_OutrasNF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Estoque_OutrasNF_Atual = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Impostos_Retidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Estoque_Custo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_CadastroComplementar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Natureza = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb_Contribuinte = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_ICMS_Contribuinte = New System.Windows.Forms.ComboBox()
        Me.lbl_CFOP_Contribuinte = New System.Windows.Forms.Label()
        Me.btn_CFOP_Contribuinte = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_CFOP_Contribuinte = New System.Windows.Forms.TextBox()
        Me.gb_Nao_Contribuinte = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_ICMS_NContribuinte = New System.Windows.Forms.ComboBox()
        Me.lbl_CFOP_NContribuinte = New System.Windows.Forms.Label()
        Me.btn_CFOP_NContribuinte = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_CFOP_NContribuinte = New System.Windows.Forms.TextBox()
        Me.gb_Impostos = New System.Windows.Forms.GroupBox()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.cmbSomarAFRMMTotalNF = New System.Windows.Forms.ComboBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.cmbSenar = New System.Windows.Forms.ComboBox()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.cmb_Importar_PIS_COFINS_Conforme_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.cmb_AtualizaUltimaCompra = New System.Windows.Forms.ComboBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.cmb_Considerar_Valor_IPI_PDV = New System.Windows.Forms.ComboBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Historico_Material = New System.Windows.Forms.ComboBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.btn_Regra_Custo_Operacao = New System.Windows.Forms.Button()
        Me.txt_Regra_Custo_Operacao = New System.Windows.Forms.TextBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.lab_Gerar_Obs_Produto_Principal_FT = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Obs_Produto_Principal_FT = New System.Windows.Forms.ComboBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Produto_Ficha_Tecnica = New System.Windows.Forms.ComboBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.cmb_Importar_ICMS_Conforme_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Pauta_Acima_Valor = New System.Windows.Forms.ComboBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Veiculos_Novos_NFe = New System.Windows.Forms.ComboBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.cmb_Operacao_Combustivel = New System.Windows.Forms.ComboBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.cmb_CFOP_Padrao_ST_PDV = New System.Windows.Forms.ComboBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.btn_Regra_Receita_PIS_Cofins = New System.Windows.Forms.Button()
        Me.txt_Regra_Receita_PIS_Cofins = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.cmb_Deduzir_Desconto_Rateado_Impostos_Servicos = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cmb_ISS = New System.Windows.Forms.ComboBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.cmb_Soma_II_Total_NF = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.btn_Regra_OBS_Item = New System.Windows.Forms.Button()
        Me.txt_Regra_OBS_Item = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.btn_Regra_OBS_NF = New System.Windows.Forms.Button()
        Me.txt_Regra_OBS_NF = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Valor_Reposicao = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.btn_PesqRegra_Custo_Final = New System.Windows.Forms.Button()
        Me.txt_Regra_Custo_Final = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cmb_Rel_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmb_Total_Produto_Total_NFe = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cmb_Desabilita_Calculo_Impostos = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cmb_Exportacao = New System.Windows.Forms.ComboBox()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_PrCSLLProduto = New System.Windows.Forms.TextBox()
        Me.txt_PrIRRFProduto = New System.Windows.Forms.TextBox()
        Me.txt_PrDiferimento = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cmb_Movimenta_Limite_Credito = New System.Windows.Forms.ComboBox()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.lab_TipoDoc = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Venda_Ordem = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Rel_Fiscal = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmb_CSLL = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmb_INSS_Servico = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_RegraVenda_SubGrupo = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Royaltie = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_CAL_PRECO_VENDA_MARKUP = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmb_II = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Informar_Conta_Entradas = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmb_Contabilidade = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_IRRF = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Funrural = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_ZonaFranca = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_DifAliquota = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_CustoMedio = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_Cofins_Retido = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_Pis_Retido = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.cmb_Somar_Cofins_Total_NF = New System.Windows.Forms.ComboBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.cmb_Somar_PIS_Total_NF = New System.Windows.Forms.ComboBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.cmb_Credita_Icms_ST = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.cmb_Credita_Icms = New System.Windows.Forms.ComboBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.cmb_Somar_Frete_Base_Cofins = New System.Windows.Forms.ComboBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.cmb_Somar_IPI_Base_Cofins = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Somar_Frete_Base_PIS = New System.Windows.Forms.ComboBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.cmb_Somar_IPI_Base_PIS = New System.Windows.Forms.ComboBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_Cofins = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_Cofins = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_Cofins = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_Cofins = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_PIS = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_PIS = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_PIS = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_PIS = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.cmb_Pis_Cofins_Quantidade = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.cmb_RedICMSST = New System.Windows.Forms.ComboBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_IPI = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_IPI = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_ICMSST = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_ICMSST = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_ICMS = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_ICMS = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_ICMSST = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_ICMSST = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_ICMS = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_ICMS = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.cmb_Deduzir_Icms_Normal_Icms_ST = New System.Windows.Forms.ComboBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.cmb_Soma_ICMS_Total_NF = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cmb_Soma_Frete_BIPI = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.cmb_Pauta_Somente_ICMSST = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmb_Outros_Valores_BaseICMS = New System.Windows.Forms.ComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.cmb_Frete_BaseICMS = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_IPI_BaseICMSST = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cmb_Credito_IPI = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmb_Diferimento_ICMS = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_PreEmprego = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_SubTributaria = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_IPI_BaseICMS = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_RedICMS = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Cofins = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_IPI = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_PIS = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmb_Zera_Base_Valor_ICMS = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.gb_Opcoes_Integracao = New System.Windows.Forms.GroupBox()
        Me.lblDescricaoContaContabilEDF = New System.Windows.Forms.Label()
        Me.txt_ContaContabilEDF = New System.Windows.Forms.TextBox()
        Me.btn_ContaContabilEDF = New System.Windows.Forms.Button()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.txtCodigoBeneficioPresumido = New System.Windows.Forms.TextBox()
        Me.btnBeneficioPresumido = New System.Windows.Forms.Button()
        Me.txt_Operacao = New System.Windows.Forms.TextBox()
        Me.lblBeneficioPresumido = New System.Windows.Forms.Label()
        Me.btn_Operacao = New System.Windows.Forms.Button()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.lbl_Operacao = New System.Windows.Forms.Label()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.lbl_DescricaoAnexo = New System.Windows.Forms.Label()
        Me.btn_Anexo = New System.Windows.Forms.Button()
        Me.txt_Anexo = New System.Windows.Forms.TextBox()
        Me.cmb_TipoAnexo = New System.Windows.Forms.ComboBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.cmbGerarDadosCreditoPresumido = New System.Windows.Forms.ComboBox()
        Me.cmb_Gerar_C197_Automatico = New System.Windows.Forms.ComboBox()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.cmb_TipoImpostoIntegracao = New System.Windows.Forms.ComboBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.cmb_Antecipacao_ST = New System.Windows.Forms.ComboBox()
        Me.lbl_Operacao_ST = New System.Windows.Forms.Label()
        Me.txt_Operacao_ST = New System.Windows.Forms.TextBox()
        Me.btn_Operacao_ST = New System.Windows.Forms.Button()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Diferenca_Base_Valor_Contabil = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmb_Base_Icms_Zero = New System.Windows.Forms.ComboBox()
        Me.txtPercentualCreditoPresumido = New System.Windows.Forms.TextBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Operacao = New System.Windows.Forms.ComboBox()
        Me.lbl_CFOP_Servico = New System.Windows.Forms.Label()
        Me.btn_CFOP_Servico = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_CFOP_Servico = New System.Windows.Forms.TextBox()
        Me.lbl_CFOP_ECF = New System.Windows.Forms.Label()
        Me.btn_CFOP_ECF = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_CFOP_ECF = New System.Windows.Forms.TextBox()
        Me.lbl_SitTributaria = New System.Windows.Forms.Label()
        Me.btn_SitTributaria = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_ModBC = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_ModBCST = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Extensao_Contabil = New System.Windows.Forms.TextBox()
        Me.lbl_SitTributaria_ISS = New System.Windows.Forms.Label()
        Me.lbl_CME_Devolucao = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_ISS = New System.Windows.Forms.Button()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.btn_CME_Devolucao = New System.Windows.Forms.Button()
        Me.txt_SitTributaria_ISS = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txt_CME_Devolucao = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cmb_Tributacao_ISSQN = New System.Windows.Forms.ComboBox()
        Me.gb_Opcoes_ST = New System.Windows.Forms.GroupBox()
        Me.lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS = New System.Windows.Forms.Label()
        Me.cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS = New System.Windows.Forms.ComboBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.gb_TRR = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmb_Venda_Fora = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmb_BaseICMSST_SCANC = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmb_Mostrar_LMP = New System.Windows.Forms.ComboBox()
        Me.btn_Operacao_ANP_Nao_Regulados = New System.Windows.Forms.Button()
        Me.txt_Operacao_ANP_Nao_Regulados = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.btn_Operacao_ANP = New System.Windows.Forms.Button()
        Me.txt_Operacao_ANP = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_ISIMP = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Scanc = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmb_ModBCINSS = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_Extensao_Contabil_AVista = New System.Windows.Forms.TextBox()
        Me.gb_STSaidas = New System.Windows.Forms.GroupBox()
        Me.lbl_SitTributaria_COFINS_Saida = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_COFINS_Saida = New System.Windows.Forms.Button()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_COFINS_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_Debito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Tipo_Debito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Tipo_Debito_PisCofins = New System.Windows.Forms.TextBox()
        Me.lbl_SitTributaria_PIS_Saida = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_PIS_Saida = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_PIS_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_SitTributaria_IPI_Saida = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_IPI_Saida = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_IPI_Saida = New System.Windows.Forms.TextBox()
        Me.gb_STEntradas = New System.Windows.Forms.GroupBox()
        Me.lbl_SitTributaria_COFINS_Entrada = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_COFINS_Entrada = New System.Windows.Forms.Button()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_COFINS_Entrada = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.lbl_Tipo_Credito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Tipo_Credito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Tipo_Credito_PisCofins = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada = New System.Windows.Forms.ComboBox()
        Me.lbl_SitTributaria_PIS_Entrada = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_PIS_Entrada = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_PIS_Entrada = New System.Windows.Forms.TextBox()
        Me.lbl_SitTributaria_IPI_Entrada = New System.Windows.Forms.Label()
        Me.btn_SitTributaria_IPI_Entrada = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_SitTributaria_IPI_Entrada = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnlMovimentacao = New System.Windows.Forms.Panel()
        Me.cmbMovimentacao = New System.Windows.Forms.ComboBox()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gb_Lei_Transparencia = New System.Windows.Forms.GroupBox()
        Me.txt_NrAliquota_Tributo_NF = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.txt_NrAliquota_Tributo_NF_Importacao = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.gb_Configuracao_Padrao = New System.Windows.Forms.GroupBox()
        Me.pnl_simplesFaturado = New System.Windows.Forms.Panel()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.cmb_Simples_Faturamento_Entrega_Futura = New System.Windows.Forms.ComboBox()
        Me.pnlEnviarCalculoISSTransmissaoNfse = New System.Windows.Forms.Panel()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.cmbEnviarCalculoISSTransmissaoNfse = New System.Windows.Forms.ComboBox()
        Me.pnl_indicadorIncentivoFiscal = New System.Windows.Forms.Panel()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.cmb_indIncentivo = New System.Windows.Forms.ComboBox()
        Me.pnl_indicadorExigibilidade = New System.Windows.Forms.Panel()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.cmb_Exibilidade_ISS_NFe = New System.Windows.Forms.ComboBox()
        Me.pnl_exigibilidadeSuspensa = New System.Windows.Forms.Panel()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Base_ISS = New System.Windows.Forms.ComboBox()
        Me.pnl_geraPrestacao = New System.Windows.Forms.Panel()
        Me.cmbGeraLocalPrestacaoNFSEInformado = New System.Windows.Forms.ComboBox()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.pnlTipoTributacaoPrestador = New System.Windows.Forms.Panel()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.cmbTipoTributacaoPrestador = New System.Windows.Forms.ComboBox()
        Me.pnlTipoRetencaoISSQN = New System.Windows.Forms.Panel()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.cmbTipoRetencaoISSQN = New System.Windows.Forms.ComboBox()
        Me.pnlDescontarDeducoes = New System.Windows.Forms.Panel()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.cmbDescontarDeducoesBCISSQN = New System.Windows.Forms.ComboBox()
        Me.pnl_tributacaoIssqn = New System.Windows.Forms.Panel()
        Me.lblLetraTributacao = New System.Windows.Forms.Label()
        Me.pnl_modalidadeBcInss = New System.Windows.Forms.Panel()
        Me.pnl_modalidadeBcIcmsSt = New System.Windows.Forms.Panel()
        Me.pnl_modalidadeBcIcms = New System.Windows.Forms.Panel()
        Me.pnl_sitTributaria = New System.Windows.Forms.Panel()
        Me.pnl_naturezaDevolucao = New System.Windows.Forms.Panel()
        Me.pnl_cfopEcf = New System.Windows.Forms.Panel()
        Me.pnl_cfopServico = New System.Windows.Forms.Panel()
        Me.pnl_extensaoVista = New System.Windows.Forms.Panel()
        Me.pnl_extensaoPrazo = New System.Windows.Forms.Panel()
        Me.gb_ICMS = New System.Windows.Forms.GroupBox()
        Me.cmbDiminuirIcmsBasePisCofinsCupons = New System.Windows.Forms.ComboBox()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.cmbDeduzirIcmsDesonerado = New System.Windows.Forms.ComboBox()
        Me.txtDeduzirIcmsDesonerado = New System.Windows.Forms.Label()
        Me.label_126 = New System.Windows.Forms.Label()
        Me.cmb_GerarICMSSTRetidoAnteriormente = New System.Windows.Forms.ComboBox()
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente = New System.Windows.Forms.Button()
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino = New System.Windows.Forms.Button()
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino = New System.Windows.Forms.TextBox()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_ICMS_GNRE = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_ICMS_GNRE = New System.Windows.Forms.Button()
        Me.cmb_motDesICMS = New System.Windows.Forms.ComboBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.cmb_ICMS_Desonerado = New System.Windows.Forms.ComboBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.cmbMotivoDesoneracaoIcmsST = New System.Windows.Forms.ComboBox()
        Me.gb_ICMS_ST = New System.Windows.Forms.GroupBox()
        Me.cmbGeraGrupoRepasseICMSST = New System.Windows.Forms.ComboBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.txt_Regra_Ressarcimento_ICMS_ST = New System.Windows.Forms.TextBox()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.btn_Regra_Ressarcimento_ICMS_ST = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_ICMS_ST_GNRE = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_ICMS_ST_GNRE = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_ICMS_ST_GNRE = New System.Windows.Forms.TextBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_ICMS_ST_GNRE = New System.Windows.Forms.Button()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.cmb_Somar_ICMS_ST_Total_NF = New System.Windows.Forms.ComboBox()
        Me.lab_Somar_ICMS_ST_Total_NF = New System.Windows.Forms.Label()
        Me.txt_Regra_Base_Credito_ICMSST = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Base_Credito_ICMSST = New System.Windows.Forms.Button()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_Credito_ICMSST = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_Credito_ICMSST = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.cmb_Mensagem_Credito_BaseValorST = New System.Windows.Forms.ComboBox()
        Me.gb_PIS = New System.Windows.Forms.GroupBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.cmb_Credita_Pis = New System.Windows.Forms.ComboBox()
        Me.gb_COFINS = New System.Windows.Forms.GroupBox()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.cmbCreditaPisCofinsCTe = New System.Windows.Forms.ComboBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.cmb_Credita_Cofins = New System.Windows.Forms.ComboBox()
        Me.gb_IPI = New System.Windows.Forms.GroupBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.lblEnquadramentoIPI = New System.Windows.Forms.Label()
        Me.txtEnquadramentoIPI = New System.Windows.Forms.TextBox()
        Me.btnEnquadramentoIPI = New System.Windows.Forms.Button()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.cmb_Importar_IPI_Conforme_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.cmb_Ipi_Quantidade = New System.Windows.Forms.ComboBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.txt_Regra_Valor_IPI = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_IPI = New System.Windows.Forms.Button()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.gbReformaTributaria = New System.Windows.Forms.GroupBox()
        Me.cmbCreditoPresumido = New System.Windows.Forms.ComboBox()
        Me.txtCreditoPresumido = New System.Windows.Forms.TextBox()
        Me.lblDescricaoCreditoPresumido = New System.Windows.Forms.Label()
        Me.btnCreditoPresumido = New System.Windows.Forms.Button()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.txtNumeroBeneficioMunicipal = New System.Windows.Forms.TextBox()
        Me.txtCodigoIndicadorOperacao = New System.Windows.Forms.TextBox()
        Me.lblCodigoIndicadorOperacao = New System.Windows.Forms.Label()
        Me.btnCodigoIndicadorOperacao = New System.Windows.Forms.Button()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.btnRegraBaseImpostoSeletivo = New System.Windows.Forms.Button()
        Me.btnRegraBaseIBSCBS = New System.Windows.Forms.Button()
        Me.txtRegraBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.txtRegraBaseIBSCBS = New System.Windows.Forms.TextBox()
        Me.txtClassificacaoTributariaIBSCBS = New System.Windows.Forms.TextBox()
        Me.lblClassificacaoTributariaIBSCBS = New System.Windows.Forms.Label()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.cmbCalcularImpostoSeletivo = New System.Windows.Forms.ComboBox()
        Me.cmbCalcularCBS = New System.Windows.Forms.ComboBox()
        Me.cmbCalcularIBSMunicipal = New System.Windows.Forms.ComboBox()
        Me.btnClassificacaoTributariaIBSCBS = New System.Windows.Forms.Button()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.cmbCalcularIBSUf = New System.Windows.Forms.ComboBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtRegraBaseFunttel = New System.Windows.Forms.TextBox()
        Me.btnRegraBaseFunttel = New System.Windows.Forms.Button()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.txtRegraValorFunttel = New System.Windows.Forms.TextBox()
        Me.btnRegraValorFunttel = New System.Windows.Forms.Button()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.txtPercentualFuntel = New System.Windows.Forms.TextBox()
        Me.txtRegraBaseFUST = New System.Windows.Forms.TextBox()
        Me.btnRegraBaseFUST = New System.Windows.Forms.Button()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.txtRegraValorFUST = New System.Windows.Forms.TextBox()
        Me.btnRegraValorFUST = New System.Windows.Forms.Button()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.txtPercentualFust = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnl_STSaidas = New System.Windows.Forms.Panel()
        Me.pnl_STEntradas = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Contribuinte.SuspendLayout()
        Me.gb_Nao_Contribuinte.SuspendLayout()
        Me.gb_Impostos.SuspendLayout()
        Me.gb_Opcoes_Integracao.SuspendLayout()
        Me.gb_Opcoes_ST.SuspendLayout()
        Me.gb_TRR.SuspendLayout()
        Me.gb_STSaidas.SuspendLayout()
        Me.gb_STEntradas.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnlMovimentacao.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_Lei_Transparencia.SuspendLayout()
        Me.gb_Configuracao_Padrao.SuspendLayout()
        Me.pnl_simplesFaturado.SuspendLayout()
        Me.pnlEnviarCalculoISSTransmissaoNfse.SuspendLayout()
        Me.pnl_indicadorIncentivoFiscal.SuspendLayout()
        Me.pnl_indicadorExigibilidade.SuspendLayout()
        Me.pnl_exigibilidadeSuspensa.SuspendLayout()
        Me.pnl_geraPrestacao.SuspendLayout()
        Me.pnlTipoTributacaoPrestador.SuspendLayout()
        Me.pnlTipoRetencaoISSQN.SuspendLayout()
        Me.pnlDescontarDeducoes.SuspendLayout()
        Me.pnl_tributacaoIssqn.SuspendLayout()
        Me.pnl_modalidadeBcInss.SuspendLayout()
        Me.pnl_modalidadeBcIcmsSt.SuspendLayout()
        Me.pnl_modalidadeBcIcms.SuspendLayout()
        Me.pnl_sitTributaria.SuspendLayout()
        Me.pnl_naturezaDevolucao.SuspendLayout()
        Me.pnl_cfopEcf.SuspendLayout()
        Me.pnl_cfopServico.SuspendLayout()
        Me.pnl_extensaoVista.SuspendLayout()
        Me.pnl_extensaoPrazo.SuspendLayout()
        Me.gb_ICMS.SuspendLayout()
        Me.gb_ICMS_ST.SuspendLayout()
        Me.gb_PIS.SuspendLayout()
        Me.gb_COFINS.SuspendLayout()
        Me.gb_IPI.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.gbReformaTributaria.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnl_STSaidas.SuspendLayout()
        Me.pnl_STEntradas.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Mensagens, Me.btn_Contabilizacao, Me.ToolStripSeparator2, Me.btn_Copiar, Me.ToolStripSeparator3, Me.mnu_Atualizar_Compras_Entradas, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1334, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Mensagens
        '
        Me.btn_Mensagens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Mensagens.Image = CType(resources.GetObject("btn_Mensagens.Image"), System.Drawing.Image)
        Me.btn_Mensagens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Mensagens.Name = "btn_Mensagens"
        Me.btn_Mensagens.Size = New System.Drawing.Size(23, 22)
        Me.btn_Mensagens.ToolTipText = "Mensagens Padrão da Natureza"
        '
        'btn_Contabilizacao
        '
        Me.btn_Contabilizacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Contabilizacao.Image = CType(resources.GetObject("btn_Contabilizacao.Image"), System.Drawing.Image)
        Me.btn_Contabilizacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Contabilizacao.Name = "btn_Contabilizacao"
        Me.btn_Contabilizacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Contabilizacao.Text = "Vincular Tabela Contábil"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'mnu_Atualizar_Compras_Entradas
        '
        Me.mnu_Atualizar_Compras_Entradas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnu_Atualizar_Compras_Entradas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Atualizar_Impostos_Compras_Entradas, Me.btn_Atualizar_Estoque_Faturamento, Me.btn_Atualizar_Estoque_Faturamento_Atual, Me.btn_Atualizar_Estoque_OutrasNF, Me.btn_Atualizar_Estoque_OutrasNF_Atual})
        Me.mnu_Atualizar_Compras_Entradas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnu_Atualizar_Compras_Entradas.Name = "mnu_Atualizar_Compras_Entradas"
        Me.mnu_Atualizar_Compras_Entradas.Size = New System.Drawing.Size(13, 22)
        '
        'btn_Atualizar_Impostos_Compras_Entradas
        '
        Me.btn_Atualizar_Impostos_Compras_Entradas.Name = "btn_Atualizar_Impostos_Compras_Entradas"
        Me.btn_Atualizar_Impostos_Compras_Entradas.Size = New System.Drawing.Size(371, 22)
        Me.btn_Atualizar_Impostos_Compras_Entradas.Text = "Atualizar Compras Entradas"
        '
        'btn_Atualizar_Estoque_Faturamento
        '
        Me.btn_Atualizar_Estoque_Faturamento.Name = "btn_Atualizar_Estoque_Faturamento"
        Me.btn_Atualizar_Estoque_Faturamento.Size = New System.Drawing.Size(371, 22)
        Me.btn_Atualizar_Estoque_Faturamento.Text = "Atualizar Estoque Faturamento"
        '
        'btn_Atualizar_Estoque_Faturamento_Atual
        '
        Me.btn_Atualizar_Estoque_Faturamento_Atual.Name = "btn_Atualizar_Estoque_Faturamento_Atual"
        Me.btn_Atualizar_Estoque_Faturamento_Atual.Size = New System.Drawing.Size(371, 22)
        Me.btn_Atualizar_Estoque_Faturamento_Atual.Text = "Atualizar Estoque Faturamento - Natureza Estoque Atual"
        '
        'btn_Atualizar_Estoque_OutrasNF
        '
        Me.btn_Atualizar_Estoque_OutrasNF.Name = "btn_Atualizar_Estoque_OutrasNF"
        Me.btn_Atualizar_Estoque_OutrasNF.Size = New System.Drawing.Size(371, 22)
        Me.btn_Atualizar_Estoque_OutrasNF.Text = "Atualizar Estoque Outras Notas"
        '
        'btn_Atualizar_Estoque_OutrasNF_Atual
        '
        Me.btn_Atualizar_Estoque_OutrasNF_Atual.Name = "btn_Atualizar_Estoque_OutrasNF_Atual"
        Me.btn_Atualizar_Estoque_OutrasNF_Atual.Size = New System.Drawing.Size(371, 22)
        Me.btn_Atualizar_Estoque_OutrasNF_Atual.Text = "Atualizar Estoque Outras Notas - Natureza Estoque Atual"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Impostos_Retidos, Me.btn_Historico_Estoque_Custo, Me.btn_CadastroComplementar})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Impostos_Retidos
        '
        Me.btn_Impostos_Retidos.Name = "btn_Impostos_Retidos"
        Me.btn_Impostos_Retidos.Size = New System.Drawing.Size(329, 22)
        Me.btn_Impostos_Retidos.Text = "Configuração Impostos Retidos - NF Entrada"
        '
        'btn_Historico_Estoque_Custo
        '
        Me.btn_Historico_Estoque_Custo.Name = "btn_Historico_Estoque_Custo"
        Me.btn_Historico_Estoque_Custo.Size = New System.Drawing.Size(329, 22)
        Me.btn_Historico_Estoque_Custo.Text = "Histórico Alteração Mov. Estoque / Custo Médio"
        '
        'btn_CadastroComplementar
        '
        Me.btn_CadastroComplementar.Name = "btn_CadastroComplementar"
        Me.btn_CadastroComplementar.Size = New System.Drawing.Size(329, 22)
        Me.btn_CadastroComplementar.Text = "Cadastro de Complementares"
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(206, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Natureza
        '
        Me.txt_Natureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Natureza.Location = New System.Drawing.Point(277, 73)
        Me.txt_Natureza.Name = "txt_Natureza"
        Me.txt_Natureza.Size = New System.Drawing.Size(583, 21)
        Me.txt_Natureza.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(128, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Natureza de Estoque"
        '
        'gb_Contribuinte
        '
        Me.gb_Contribuinte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Contribuinte.Controls.Add(Me.Label7)
        Me.gb_Contribuinte.Controls.Add(Me.cmb_ICMS_Contribuinte)
        Me.gb_Contribuinte.Controls.Add(Me.lbl_CFOP_Contribuinte)
        Me.gb_Contribuinte.Controls.Add(Me.btn_CFOP_Contribuinte)
        Me.gb_Contribuinte.Controls.Add(Me.Label30)
        Me.gb_Contribuinte.Controls.Add(Me.txt_CFOP_Contribuinte)
        Me.gb_Contribuinte.Location = New System.Drawing.Point(12, 3)
        Me.gb_Contribuinte.Name = "gb_Contribuinte"
        Me.gb_Contribuinte.Size = New System.Drawing.Size(1148, 72)
        Me.gb_Contribuinte.TabIndex = 0
        Me.gb_Contribuinte.TabStop = False
        Me.gb_Contribuinte.Tag = "tag_Contribuintes"
        Me.gb_Contribuinte.Text = " Contribuintes "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(189, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Gerar ICMS"
        '
        'cmb_ICMS_Contribuinte
        '
        Me.cmb_ICMS_Contribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ICMS_Contribuinte.FormattingEnabled = True
        Me.cmb_ICMS_Contribuinte.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ICMS_Contribuinte.Location = New System.Drawing.Point(270, 41)
        Me.cmb_ICMS_Contribuinte.Name = "cmb_ICMS_Contribuinte"
        Me.cmb_ICMS_Contribuinte.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ICMS_Contribuinte.TabIndex = 2
        '
        'lbl_CFOP_Contribuinte
        '
        Me.lbl_CFOP_Contribuinte.AutoSize = True
        Me.lbl_CFOP_Contribuinte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CFOP_Contribuinte.Location = New System.Drawing.Point(358, 21)
        Me.lbl_CFOP_Contribuinte.Name = "lbl_CFOP_Contribuinte"
        Me.lbl_CFOP_Contribuinte.Size = New System.Drawing.Size(120, 13)
        Me.lbl_CFOP_Contribuinte.TabIndex = 105
        Me.lbl_CFOP_Contribuinte.Text = "CFOP CONTRIBUINTE"
        '
        'btn_CFOP_Contribuinte
        '
        Me.btn_CFOP_Contribuinte.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CFOP_Contribuinte.Location = New System.Drawing.Point(331, 16)
        Me.btn_CFOP_Contribuinte.Name = "btn_CFOP_Contribuinte"
        Me.btn_CFOP_Contribuinte.Size = New System.Drawing.Size(25, 23)
        Me.btn_CFOP_Contribuinte.TabIndex = 1
        Me.btn_CFOP_Contribuinte.TabStop = False
        Me.btn_CFOP_Contribuinte.Text = "..."
        Me.btn_CFOP_Contribuinte.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CFOP_Contribuinte.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(216, 21)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(35, 13)
        Me.Label30.TabIndex = 104
        Me.Label30.Text = "CFOP"
        '
        'txt_CFOP_Contribuinte
        '
        Me.txt_CFOP_Contribuinte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP_Contribuinte.Location = New System.Drawing.Point(270, 17)
        Me.txt_CFOP_Contribuinte.Name = "txt_CFOP_Contribuinte"
        Me.txt_CFOP_Contribuinte.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP_Contribuinte.TabIndex = 0
        Me.txt_CFOP_Contribuinte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Nao_Contribuinte
        '
        Me.gb_Nao_Contribuinte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.Label11)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.cmb_ICMS_NContribuinte)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.lbl_CFOP_NContribuinte)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.btn_CFOP_NContribuinte)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.Label17)
        Me.gb_Nao_Contribuinte.Controls.Add(Me.txt_CFOP_NContribuinte)
        Me.gb_Nao_Contribuinte.Location = New System.Drawing.Point(12, 3)
        Me.gb_Nao_Contribuinte.Name = "gb_Nao_Contribuinte"
        Me.gb_Nao_Contribuinte.Size = New System.Drawing.Size(1148, 72)
        Me.gb_Nao_Contribuinte.TabIndex = 0
        Me.gb_Nao_Contribuinte.TabStop = False
        Me.gb_Nao_Contribuinte.Tag = "tag_Nao_Contribuintes"
        Me.gb_Nao_Contribuinte.Text = " Não Contribuintes "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(189, 45)
        Me.Label11.Name = "Label11"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
