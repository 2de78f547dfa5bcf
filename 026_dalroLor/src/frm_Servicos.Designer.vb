Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Servicos))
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
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Unificar_Cadastro = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ImportarDoc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_NaturezasDeEstoquePorEmpresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Aliquota_ISS_Filial = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCodigoIdentificacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.CódigoDoServiçoNoFornecedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_VlVenda_Minimo = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_VlVenda = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_ISS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_Reter_IRRF = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_Reter_INSS = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Reter_Cofins = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Reter_Pis = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmb_Reter_CSSL = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_IsentoPis = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_IsentoCofins = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Lista_Servico = New System.Windows.Forms.Label()
        Me.btn_Lista_Servico = New System.Windows.Forms.Button()
        Me.txt_Lista_Servico = New System.Windows.Forms.TextBox()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.txt_Genero = New System.Windows.Forms.TextBox()
        Me.btn_Genero = New System.Windows.Forms.Button()
        Me.lbl_Genero = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Reter_ISS = New System.Windows.Forms.ComboBox()
        Me.txt_Vl_Minimo_Ret_INSS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Vl_Minimo_Ret_INSS_PF = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo_Csll_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Csll_Retido = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Csll_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Inss_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Inss_Retido = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Inss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Irrf_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Irrf_Retido = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Irrf_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Iss_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Iss_Retido = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Iss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Cofins_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Cofins_Retido = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Pis_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Pis_Retido = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.gb_Dacon = New System.Windows.Forms.GroupBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.txt_Dacon_AlCofinsEntrada = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.txt_Dacon_AlPISEntrada = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmb_Dacon_Tipo_Apuracao = New System.Windows.Forms.ComboBox()
        Me.txt_Dacon_Codigo_Produto = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txt_Dacon_AlCofins = New System.Windows.Forms.TextBox()
        Me.txt_Dacon_AlPis = New System.Windows.Forms.TextBox()
        Me.lbl_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Saida = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Saida = New System.Windows.Forms.Button()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.lbl_Dacon_SitTributaria_PIS_COFINS_Entrada = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_PIS_COFINS_Entrada = New System.Windows.Forms.Button()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_PIS_COFINS_Entrada = New System.Windows.Forms.TextBox()
        Me.cmb_Dacon = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_Filiais = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_IRRF = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_IRRF = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_Calculo_IRRF = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_Calculo_IRRF = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_INSS = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_INSS = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btn_Regra_Valor_ISS = New System.Windows.Forms.Button()
        Me.txt_Regra_Valor_ISS = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Venda = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Venda = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Venda = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Saida = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Saida = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Saida = New System.Windows.Forms.TextBox()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.btn_Unidade = New System.Windows.Forms.Button()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_Calculo_INSS = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_Calculo_INSS = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btn_Regra_Base_Calculo_ISS = New System.Windows.Forms.Button()
        Me.txt_Regra_Base_Calculo_ISS = New System.Windows.Forms.TextBox()
        Me.txt_Vl_Minimo_Ret_IRRF_PF = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Vl_Minimo_Ret_IRRF = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_INSS_Servico = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.txt_IRRF = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.btn_PesqRegra_Custo_Final = New System.Windows.Forms.Button()
        Me.txt_Regra_Observacao_Servico = New System.Windows.Forms.TextBox()
        Me.txt_Vl_Minimo_Ret_ISS_PF = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Vl_Minimo_Ret_ISS = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Codigo_Tributacao_NFSe = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_PrRed_ISS = New System.Windows.Forms.TextBox()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.lkb_Genero = New System.Windows.Forms.LinkLabel()
        Me.lkb_TipoServico = New System.Windows.Forms.LinkLabel()
        Me.lkb_Tipo = New System.Windows.Forms.LinkLabel()
        Me.lkb_SubGrupo = New System.Windows.Forms.LinkLabel()
        Me.lkb_Unidade = New System.Windows.Forms.LinkLabel()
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
        Me.Panel67 = New System.Windows.Forms.Panel()
        Me.cmb_Calcular_Metros_Lineares = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel66 = New System.Windows.Forms.Panel()
        Me.cmb_Calcular_Metros_Quadrados = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel65 = New System.Windows.Forms.Panel()
        Me.cmb_Calcular_Metros_Cubicos = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.lkb_AtividadeEconomica = New System.Windows.Forms.LinkLabel()
        Me.txt_Atividade = New System.Windows.Forms.TextBox()
        Me.lbl_Atividade = New System.Windows.Forms.Label()
        Me.btn_Atividade = New System.Windows.Forms.Button()
        Me.Panel100 = New System.Windows.Forms.Panel()
        Me.gb_Reforma_Tributaria = New System.Windows.Forms.GroupBox()
        Me.txt_PrReducao_Compra_Governamental = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txt_PrAliquota_Imposto_Seletivo = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.gb_Tributos_NF = New System.Windows.Forms.GroupBox()
        Me.txt_NrAliquota_Tributo_NF = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.txt_NrAliquota_Tributo_NF_Importacao = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Panel71 = New System.Windows.Forms.Panel()
        Me.Panel70 = New System.Windows.Forms.Panel()
        Me.Panel69 = New System.Windows.Forms.Panel()
        Me.cmbTipoMovimentacaoBens = New System.Windows.Forms.ComboBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_CSLL_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_CSLL_Retido = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_IRRF_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_IRRF_Retido = New System.Windows.Forms.Button()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_INSS_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_INSS_Retido = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_ISS_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_ISS_Retido = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_Cofins_Retido = New System.Windows.Forms.Button()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_Pis_Retido = New System.Windows.Forms.Button()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Valor_CSLL = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Valor_CSLL = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.txt_Regra_Base_Calculo_CSLL = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Base_Calculo_CSLL = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel68 = New System.Windows.Forms.Panel()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmb_Afretamento = New System.Windows.Forms.ComboBox()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.cmb_GeraComissao_Relatorios = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cmd_Atualiza_Custos_Materia_Prima_OS = New System.Windows.Forms.ComboBox()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.cmb_SitTributariaECF = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.pnlValorIssRetido = New System.Windows.Forms.Panel()
        Me.cmbValorIssRetido = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel64 = New System.Windows.Forms.Panel()
        Me.txt_Vl_Minimo_PIS_COFINS_CSLL = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.txt_NrReferencia = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlContaContabilDebito = New System.Windows.Forms.Panel()
        Me.txt_ContaContabilDebito = New System.Windows.Forms.TextBox()
        Me.labelContaContabilDebito = New System.Windows.Forms.Label()
        Me.btn_ContaContabilDebito = New System.Windows.Forms.Button()
        Me.lbl_ContaContabilDebito = New System.Windows.Forms.Label()
        Me.pnlContaContabilCredito = New System.Windows.Forms.Panel()
        Me.txt_ContaContabilCredito = New System.Windows.Forms.TextBox()
        Me.labelContaContabilCredito = New System.Windows.Forms.Label()
        Me.btn_ContaContabilCredito = New System.Windows.Forms.Button()
        Me.lbl_ContaContabilCredito = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txt_NBS = New System.Windows.Forms.TextBox()
        Me.btn_NBS = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.lbl_NBS = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lkb_Natureza_DUF = New System.Windows.Forms.LinkLabel()
        Me.Panel84 = New System.Windows.Forms.Panel()
        Me.lkb_Natureza_FUF = New System.Windows.Forms.LinkLabel()
        Me.cmbCategoriaServico = New System.Windows.Forms.ComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.cmbTipoObjeto = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Dacon.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel67.SuspendLayout()
        Me.Panel66.SuspendLayout()
        Me.Panel65.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel100.SuspendLayout()
        Me.gb_Reforma_Tributaria.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.gb_Tributos_NF.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel71.SuspendLayout()
        Me.Panel70.SuspendLayout()
        Me.Panel69.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel68.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.pnlValorIssRetido.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel29.SuspendLayout()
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
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel64.SuspendLayout()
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
        Me.Panel41.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlContaContabilDebito.SuspendLayout()
        Me.pnlContaContabilCredito.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel84.SuspendLayout()
        Me.SuspendLayout()
        'bar_Menu
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Copiar, Me.btn_Unificar_Cadastro, Me.btn_Historico_Alteracoes, Me.ToolStripSeparator2, Me.btn_ImportarDoc, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1259, 25)
        Me.bar_Menu.TabIndex = 0
        'btn_Novo
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        'btn_Editar
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        'btn_Excluir
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        'separador1
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        'btn_Pesquisar
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        'btn_Imprimir
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        'separador2
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        'btn_Salvar
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        'btn_Cancelar
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        'separador3
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        'btn_Ajuda
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        'btn_Informacao
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        'separador4
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        'btn_Sair
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        'btn_Copiar
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        'btn_Unificar_Cadastro
        Me.btn_Unificar_Cadastro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Unificar_Cadastro.Image = CType(resources.GetObject("btn_Unificar_Cadastro.Image"), System.Drawing.Image)
        Me.btn_Unificar_Cadastro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Unificar_Cadastro.Name = "btn_Unificar_Cadastro"
        Me.btn_Unificar_Cadastro.Size = New System.Drawing.Size(23, 22)
        Me.btn_Unificar_Cadastro.ToolTipText = "Unificar Cadastro"
        Me.btn_Unificar_Cadastro.Visible = False
        'btn_Historico_Alteracoes
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        'btn_ImportarDoc
        Me.btn_ImportarDoc.AccessibleName = "btn_ImportarDoc"
        Me.btn_ImportarDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ImportarDoc.Image = CType(resources.GetObject("btn_ImportarDoc.Image"), System.Drawing.Image)
        Me.btn_ImportarDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ImportarDoc.Name = "btn_ImportarDoc"
        Me.btn_ImportarDoc.Size = New System.Drawing.Size(23, 22)
        Me.btn_ImportarDoc.Text = "Importar\Scanear Documentos"
        'btn_Detalhamento
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_NaturezasDeEstoquePorEmpresa, Me.btn_Aliquota_ISS_Filial, Me.btnCodigoIdentificacao, Me.CódigoDoServiçoNoFornecedorToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        'btn_NaturezasDeEstoquePorEmpresa
        Me.btn_NaturezasDeEstoquePorEmpresa.Name = "btn_NaturezasDeEstoquePorEmpresa"
        Me.btn_NaturezasDeEstoquePorEmpresa.Size = New System.Drawing.Size(256, 22)
        Me.btn_NaturezasDeEstoquePorEmpresa.Text = "Naturezas de Estoque por Empresa"
        'btn_Aliquota_ISS_Filial
        Me.btn_Aliquota_ISS_Filial.Name = "btn_Aliquota_ISS_Filial"
        Me.btn_Aliquota_ISS_Filial.Size = New System.Drawing.Size(256, 22)
        Me.btn_Aliquota_ISS_Filial.Text = "Alíquota de ISS por Filial"
        'btnCodigoIdentificacao
        Me.btnCodigoIdentificacao.Name = "btnCodigoIdentificacao"
        Me.btnCodigoIdentificacao.Size = New System.Drawing.Size(256, 22)
        Me.btnCodigoIdentificacao.Text = "Código de identificação"
        'CódigoDoServiçoNoFornecedorToolStripMenuItem
        Me.CódigoDoServiçoNoFornecedorToolStripMenuItem.Name = "CódigoDoServiçoNoFornecedorToolStripMenuItem"
        Me.CódigoDoServiçoNoFornecedorToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.CódigoDoServiçoNoFornecedorToolStripMenuItem.Text = "Código do Serviço no Fornecedor"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(202, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        'txt_Servico
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(266, 49)
        Me.txt_Servico.MaxLength = 200
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(657, 21)
        Me.txt_Servico.TabIndex = 2
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(198, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Serviço"
        'lbl_SubGrupo
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(354, 102)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 5
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        'btn_SubGrupo
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(327, 97)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 6
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        'txt_SubGrupo
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(266, 98)
        Me.txt_SubGrupo.MaxLength = 7
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 5
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(182, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(66, 13)
        Me.Label27.TabIndex = 111
        Me.Label27.Tag = "tag_PrComissao"
        Me.Label27.Text = "% Comissão"
        'txt_PrComissao
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(267, 2)
        Me.txt_PrComissao.MaxLength = 9
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 27
        Me.txt_PrComissao.Tag = "tag_PrComissao"
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(149, 6)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 13)
        Me.Label28.TabIndex = 110
        Me.Label28.Tag = "tag_VlVenda_Minimo"
        Me.Label28.Text = "Valor Mínimo Venda"
        'txt_VlVenda_Minimo
        Me.txt_VlVenda_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda_Minimo.Location = New System.Drawing.Point(267, 2)
        Me.txt_VlVenda_Minimo.MaxLength = 9
        Me.txt_VlVenda_Minimo.Name = "txt_VlVenda_Minimo"
        Me.txt_VlVenda_Minimo.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda_Minimo.TabIndex = 26
        Me.txt_VlVenda_Minimo.Tag = "tag_VlVenda_Minimo"
        Me.txt_VlVenda_Minimo.Text = "0,00"
        Me.txt_VlVenda_Minimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(173, 198)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(74, 13)
        Me.Label29.TabIndex = 107
        Me.Label29.Text = "Valor Venda"
        'txt_VlVenda
        Me.txt_VlVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda.Location = New System.Drawing.Point(266, 194)
        Me.txt_VlVenda.MaxLength = 9
        Me.txt_VlVenda.Name = "txt_VlVenda"
        Me.txt_VlVenda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda.TabIndex = 13
        Me.txt_VlVenda.Text = "0,00"
        Me.txt_VlVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(211, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 13)
        Me.Label34.TabIndex = 99
        Me.Label34.Tag = "tag_ISS"
        Me.Label34.Text = "% ISS"
        'txt_ISS
        Me.txt_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ISS.Location = New System.Drawing.Point(267, 1)
        Me.txt_ISS.MaxLength = 9
        Me.txt_ISS.Name = "txt_ISS"
        Me.txt_ISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_ISS.TabIndex = 24
        Me.txt_ISS.Tag = "tag_ISS"
        Me.txt_ISS.Text = "0,00"
        Me.txt_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label39
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(187, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(61, 13)
        Me.Label39.TabIndex = 124
        Me.Label39.Text = "Reter IRRF"
        'cmb_Reter_IRRF
        Me.cmb_Reter_IRRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_IRRF.FormattingEnabled = True
        Me.cmb_Reter_IRRF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_IRRF.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Reter_IRRF.Name = "cmb_Reter_IRRF"
        Me.cmb_Reter_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_IRRF.TabIndex = 39
        'Label40
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(188, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(60, 13)
        Me.Label40.TabIndex = 126
        Me.Label40.Text = "Reter INSS"
        'cmb_Reter_INSS
        Me.cmb_Reter_INSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_INSS.FormattingEnabled = True
        Me.cmb_Reter_INSS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_INSS.Location = New System.Drawing.Point(267, 2)
        Me.cmb_Reter_INSS.Name = "cmb_Reter_INSS"
        Me.cmb_Reter_INSS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_INSS.TabIndex = 44
        'Label42
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(181, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(67, 13)
        Me.Label42.TabIndex = 131
        Me.Label42.Text = "Reter Cofins"
        'cmb_Reter_Cofins
        Me.cmb_Reter_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_Cofins.FormattingEnabled = True
        Me.cmb_Reter_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_Cofins.Location = New System.Drawing.Point(267, 3)
        Me.cmb_Reter_Cofins.Name = "cmb_Reter_Cofins"
        Me.cmb_Reter_Cofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_Cofins.TabIndex = 49
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(196, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 13)
        Me.Label44.TabIndex = 137
        Me.Label44.Text = "Reter PIS"
        'cmb_Reter_Pis
        Me.cmb_Reter_Pis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_Pis.FormattingEnabled = True
        Me.cmb_Reter_Pis.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_Pis.Location = New System.Drawing.Point(268, 2)
        Me.cmb_Reter_Pis.Name = "cmb_Reter_Pis"
        Me.cmb_Reter_Pis.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_Pis.TabIndex = 54
        'Label48
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(189, 7)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(60, 13)
        Me.Label48.TabIndex = 139
        Me.Label48.Text = "Reter CSLL"
        'cmb_Reter_CSSL
        Me.cmb_Reter_CSSL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Reter_CSSL.FormattingEnabled = True
        Me.cmb_Reter_CSSL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Reter_CSSL.Location = New System.Drawing.Point(268, 3)
        Me.cmb_Reter_CSSL.Name = "cmb_Reter_CSSL"
        Me.cmb_Reter_CSSL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Reter_CSSL.TabIndex = 59
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(194, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Isento Pis"
        'cmb_IsentoPis
        Me.cmb_IsentoPis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoPis.FormattingEnabled = True
        Me.cmb_IsentoPis.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoPis.Location = New System.Drawing.Point(267, 3)
        Me.cmb_IsentoPis.Name = "cmb_IsentoPis"
        Me.cmb_IsentoPis.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoPis.TabIndex = 70
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(177, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 13)
        Me.Label10.TabIndex = 142
        Me.Label10.Text = "Isento Cofins"
        'cmb_IsentoCofins
        Me.cmb_IsentoCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoCofins.FormattingEnabled = True
        Me.cmb_IsentoCofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoCofins.Location = New System.Drawing.Point(267, 3)
        Me.cmb_IsentoCofins.Name = "cmb_IsentoCofins"
        Me.cmb_IsentoCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoCofins.TabIndex = 69
        'txt_Codigo
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(266, 25)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        'lbl_Lista_Servico
        Me.lbl_Lista_Servico.AutoSize = True
        Me.lbl_Lista_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lista_Servico.Location = New System.Drawing.Point(354, 150)
        Me.lbl_Lista_Servico.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_Lista_Servico.Name = "lbl_Lista_Servico"
        Me.lbl_Lista_Servico.Size = New System.Drawing.Size(550, 13)
        Me.lbl_Lista_Servico.TabIndex = 11
        Me.lbl_Lista_Servico.Text = "LISTA"
        'btn_Lista_Servico
        Me.btn_Lista_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lista_Servico.Location = New System.Drawing.Point(327, 145)
        Me.btn_Lista_Servico.Name = "btn_Lista_Servico"
        Me.btn_Lista_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lista_Servico.TabIndex = 10
        Me.btn_Lista_Servico.Text = "..."
        Me.btn_Lista_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lista_Servico.UseVisualStyleBackColor = True
        'txt_Lista_Servico
        Me.txt_Lista_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lista_Servico.Location = New System.Drawing.Point(266, 146)
        Me.txt_Lista_Servico.MaxLength = 7
        Me.txt_Lista_Servico.Name = "txt_Lista_Servico"
        Me.txt_Lista_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lista_Servico.TabIndex = 9
        Me.txt_Lista_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txt_CME_DUF
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(267, 3)
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 15
        Me.txt_CME_DUF.Tag = "tag_CME_DUF"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_CME_FUF
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(328, 1)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 14
        Me.btn_CME_FUF.Tag = "tag_CME_FUF"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        'lbl_CME_DUF
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(355, 7)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(94, 13)
        Me.lbl_CME_DUF.TabIndex = 20
        Me.lbl_CME_DUF.Tag = "tag_CME_DUF"
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        'txt_CME_FUF
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(267, 2)
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 13
        Me.txt_CME_FUF.Tag = "tag_CME_FUF"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_CME_DUF
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(328, 2)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 16
        Me.btn_CME_DUF.Tag = "tag_CME_DUF"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        'lbl_CME_FUF
        Me.lbl_CME_FUF.AutoSize = True
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(355, 6)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(80, 13)
        Me.lbl_CME_FUF.TabIndex = 17
        Me.lbl_CME_FUF.Tag = "tag_CME_FUF"
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(216, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 164
        Me.Label3.Text = "Ativo"
        'cmb_Ativo
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(267, 2)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 38
        'Label50
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(178, 8)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(70, 13)
        Me.Label50.TabIndex = 166
        Me.Label50.Tag = "tag_OBS"
        Me.Label50.Text = "Observações"
        'txt_OBS
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(266, 7)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(770, 50)
        Me.txt_OBS.TabIndex = 103
        Me.txt_OBS.Tag = "tag_OBS"
        'txt_CodIdentificacao
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(267, 2)
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 23
        Me.txt_CodIdentificacao.Tag = "tag_CodIdentificacao"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(153, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.TabIndex = 168
        Me.Label20.Tag = "tag_CodIdentificacao"
        Me.Label20.Text = "Cód. Identificação"
        'txt_Tipo
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(266, 122)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 7
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Tipo
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(327, 121)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
