Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Faturamento))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.cmb_Data_Filtrar = New System.Windows.Forms.ComboBox()
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label()
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.cmb_Layout = New System.Windows.Forms.ComboBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox()
        Me.cmb_Percentual = New System.Windows.Forms.ComboBox()
        Me.lab_Percentual = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_Pedido = New System.Windows.Forms.Panel()
        Me.txt_Pedido = New System.Windows.Forms.TextBox()
        Me.lbl_Pedido = New System.Windows.Forms.Label()
        Me.lab_Pedido = New System.Windows.Forms.Label()
        Me.btn_Pedido = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.pnl_Transportador = New System.Windows.Forms.Panel()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lab_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.pnl_Regiao = New System.Windows.Forms.Panel()
        Me.txt_Regiao = New System.Windows.Forms.TextBox()
        Me.lab_Regiao = New System.Windows.Forms.Label()
        Me.btn_Regiao = New System.Windows.Forms.Button()
        Me.lbl_Regiao = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.pnl_Servico = New System.Windows.Forms.Panel()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.lab_Servico = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.pnl_Cidade = New System.Windows.Forms.Panel()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.lab_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.pnl_Cidade_Prestacao_Servico = New System.Windows.Forms.Panel()
        Me.txt_Cidade_Prestacao_Servico = New System.Windows.Forms.TextBox()
        Me.lab_Cidade_Prestacao_Servico = New System.Windows.Forms.Label()
        Me.btn_Cidade_Prestacao_Servico = New System.Windows.Forms.Button()
        Me.lbl_Cidade_Prestacao_Servico = New System.Windows.Forms.Label()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.pnl_Marca_Equipamento = New System.Windows.Forms.Panel()
        Me.btn_Marca_Equipamento = New System.Windows.Forms.Button()
        Me.lbl_Marca_Equipamento = New System.Windows.Forms.Label()
        Me.txt_Marca_Equipamento = New System.Windows.Forms.TextBox()
        Me.lab_Marca_Equipamento = New System.Windows.Forms.Label()
        Me.pnl_Grupo_Entidade = New System.Windows.Forms.Panel()
        Me.txt_Grupo_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.btn_Grupo_Entidade = New System.Windows.Forms.Button()
        Me.lab_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.pnl_Veiculo = New System.Windows.Forms.Panel()
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.lab_Veiculo = New System.Windows.Forms.Label()
        Me.btn_Veiculo = New System.Windows.Forms.Button()
        Me.lbl_Veiculo = New System.Windows.Forms.Label()
        Me.pnl_Status = New System.Windows.Forms.Panel()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.pnl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Panel()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.pnl_Impressora = New System.Windows.Forms.Panel()
        Me.txt_Impressora = New System.Windows.Forms.TextBox()
        Me.lab_Impressora = New System.Windows.Forms.Label()
        Me.btn_Impressora = New System.Windows.Forms.Button()
        Me.lbl_Impressora = New System.Windows.Forms.Label()
        Me.pnl_Tecnico = New System.Windows.Forms.Panel()
        Me.txt_Tecnico = New System.Windows.Forms.TextBox()
        Me.lab_Tecnico = New System.Windows.Forms.Label()
        Me.lbl_Tecnico = New System.Windows.Forms.Label()
        Me.btn_Tecnico = New System.Windows.Forms.Button()
        Me.pnl_Fornecedor_Principal = New System.Windows.Forms.Panel()
        Me.txt_Fornecedor_Principal = New System.Windows.Forms.TextBox()
        Me.lab_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.btn_Fornecedor_Principal = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Item = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lab_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Entidade = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Entidade = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Entidade = New System.Windows.Forms.Label()
        Me.btn_Tipo_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Entidade = New System.Windows.Forms.Label()
        Me.pnl_Status_Situacao = New System.Windows.Forms.Panel()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.lab_Status_Situacao = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.pnl_Tipo_Embalagem = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Embalagem = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.lbl_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.btn_Tipo_Embalagem = New System.Windows.Forms.Button()
        Me.pnl_Frete = New System.Windows.Forms.Panel()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.lab_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.pnl_Classificacao = New System.Windows.Forms.Panel()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.lab_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.pnl_Vendedor_Indicador_Venda = New System.Windows.Forms.Panel()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.lab_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.btn_Vendedor_Indicador_Venda = New System.Windows.Forms.Button()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.pnl_NrOrdemCarregamento = New System.Windows.Forms.Panel()
        Me.txt_NrOrdemCarregamento = New System.Windows.Forms.TextBox()
        Me.lab_NrOrdemCarregamento = New System.Windows.Forms.Label()
        Me.pnl_CFOP = New System.Windows.Forms.Panel()
        Me.txt_CFOP = New System.Windows.Forms.TextBox()
        Me.lab_CFOP = New System.Windows.Forms.Label()
        Me.pnl_NrDocumento = New System.Windows.Forms.Panel()
        Me.txt_NrDocumento = New System.Windows.Forms.TextBox()
        Me.lab_NrDocumento = New System.Windows.Forms.Label()
        Me.pnl_NrMelhor_Dia = New System.Windows.Forms.Panel()
        Me.txt_NrMelhor_Dia = New System.Windows.Forms.TextBox()
        Me.lab_NrMelhor_Dia = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Cupom_Fiscal = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Cupom_Fiscal = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cupom_Fiscal = New System.Windows.Forms.Label()
        Me.pnl_Somente_Conferidos = New System.Windows.Forms.Panel()
        Me.cmb_Somente_Conferidos = New System.Windows.Forms.ComboBox()
        Me.lab_Somente_Conferidos = New System.Windows.Forms.Label()
        Me.pnl_Detalhar_Itens_Servicos = New System.Windows.Forms.Panel()
        Me.cmb_Detalhar_Itens_Servicos = New System.Windows.Forms.ComboBox()
        Me.lab_Detalhar_Itens_Servicos = New System.Windows.Forms.Label()
        Me.pnl_OS_Agrupada = New System.Windows.Forms.Panel()
        Me.cmb_OS_Agrupada = New System.Windows.Forms.ComboBox()
        Me.lab_OS_Agrupada = New System.Windows.Forms.Label()
        Me.pnl_UF = New System.Windows.Forms.Panel()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.lab_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.pnl_UF_Prestacao_Servico = New System.Windows.Forms.Panel()
        Me.txt_UF_Prestacao_Servico = New System.Windows.Forms.TextBox()
        Me.lab_UF_Prestacao_Servico = New System.Windows.Forms.Label()
        Me.btn_UF_Prestacao_Servico = New System.Windows.Forms.Button()
        Me.lbl_UF_Prestacao_Servico = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Todos_Produtos = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Todos_Produtos = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Todos_Produtos = New System.Windows.Forms.Label()
        Me.pnl_Entidades_Ativas = New System.Windows.Forms.Panel()
        Me.cmb_Entidades_Ativas = New System.Windows.Forms.ComboBox()
        Me.lab_Entidades_Ativas = New System.Windows.Forms.Label()
        Me.pnl_tomador_Frete = New System.Windows.Forms.Panel()
        Me.txt_tomador_Frete = New System.Windows.Forms.TextBox()
        Me.lbl_tomador_Frete = New System.Windows.Forms.Label()
        Me.btn_tomador_Frete = New System.Windows.Forms.Button()
        Me.lab_tomador_Frete = New System.Windows.Forms.Label()
        Me.pnl_Rota = New System.Windows.Forms.Panel()
        Me.txt_Rota = New System.Windows.Forms.TextBox()
        Me.lbl_Rota = New System.Windows.Forms.Label()
        Me.btn_Rota = New System.Windows.Forms.Button()
        Me.lab_Rota = New System.Windows.Forms.Label()
        Me.pnl_Funcionario = New System.Windows.Forms.Panel()
        Me.txt_Funcionario = New System.Windows.Forms.TextBox()
        Me.lbl_Funcionario = New System.Windows.Forms.Label()
        Me.lab_Funcionario = New System.Windows.Forms.Label()
        Me.btn_Funcionario = New System.Windows.Forms.Button()
        Me.pnl_NCM = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_NCM_Controle_Selo_IPI = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_NCM = New System.Windows.Forms.TextBox()
        Me.btn_NCM = New System.Windows.Forms.Button()
        Me.lab_NCM = New System.Windows.Forms.Label()
        Me.pnl_Obra = New System.Windows.Forms.Panel()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.lab_Obra = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Atendimento = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Atendimento = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_Atendimento = New System.Windows.Forms.Label()
        Me.btn_Tipo_Atendimento = New System.Windows.Forms.Button()
        Me.lab_Tipo_Atendimento = New System.Windows.Forms.Label()
        Me.pnl_SubDepartamento = New System.Windows.Forms.Panel()
        Me.lbl_SubDepartamento = New System.Windows.Forms.Label()
        Me.btn_SubDepartamento = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_SubDepartamento = New System.Windows.Forms.TextBox()
        Me.pnl_Departamento = New System.Windows.Forms.Panel()
        Me.lbl_Departamento = New System.Windows.Forms.Label()
        Me.btn_Departamento = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Departamento = New System.Windows.Forms.TextBox()
        Me.pnl_Convenio_Empresa = New System.Windows.Forms.Panel()
        Me.lbl_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.btn_Convenio_Empresa = New System.Windows.Forms.Button()
        Me.lab_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.txt_Convenio_Empresa = New System.Windows.Forms.TextBox()
        Me.pnl_Contrato_Fixo_Periodo = New System.Windows.Forms.Panel()
        Me.clb_Periodo = New System.Windows.Forms.CheckedListBox()
        Me.lab_Periodo = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Todas_Filiais = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Todas_Filiais = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Todas_Filiais = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Gerar_Dados_Gerenciais_Compra = New System.Windows.Forms.Panel()
        Me.lab_Gerar_Dados_Gerenciais_Compra = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Dados_Gerenciais_Compra = New System.Windows.Forms.ComboBox()
        Me.pnl_Serie_NF = New System.Windows.Forms.Panel()
        Me.lbl_Serie_NF = New System.Windows.Forms.Label()
        Me.btn_Serie_NF = New System.Windows.Forms.Button()
        Me.txt_Serie_NF = New System.Windows.Forms.TextBox()
        Me.lab_Serie_NF = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Outras_Notas = New System.Windows.Forms.Panel()
        Me.lab_Exibir_Outras_Notas = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Outras_Notas = New System.Windows.Forms.ComboBox()
        Me.pnl_Exibir_Detalhamento_Contratos = New System.Windows.Forms.Panel()
        Me.lab_Exibir_Detalhamento_Contrato = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Detalhamento_Contratos = New System.Windows.Forms.ComboBox()
        Me.pnl_Agrupar_Estoque_Filiais = New System.Windows.Forms.Panel()
        Me.cmb_Agrupar_Estoque_Filiais = New System.Windows.Forms.ComboBox()
        Me.lab_Agrupar_Estoque_Filiais = New System.Windows.Forms.Label()
        Me.pnl_Contrato_Ano_Reajuste = New System.Windows.Forms.Panel()
        Me.txt_Ano_Reajuste_Contrato = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl_Contrato_Mes_Reajuste = New System.Windows.Forms.Panel()
        Me.clb_Periodo_Reajuste = New System.Windows.Forms.CheckedListBox()
        Me.lab_Periodo_Reajuste = New System.Windows.Forms.Label()
        Me.pnl_Contrato_Numero = New System.Windows.Forms.Panel()
        Me.txt_Nro_Contrato = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnl_Contrato_Alteracao = New System.Windows.Forms.Panel()
        Me.txt_Contrato_Alteracao = New System.Windows.Forms.TextBox()
        Me.btn_Contrato_Alteracao = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Todos_Contratos = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Todos_Contratos = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Todos_Contratos = New System.Windows.Forms.Label()
        Me.pnl_Classificacao_Produtos = New System.Windows.Forms.Panel()
        Me.txt_Classificacao_Material = New System.Windows.Forms.TextBox()
        Me.lbl_Classificacao_Material = New System.Windows.Forms.Label()
        Me.btn_Classificacao_Material = New System.Windows.Forms.Button()
        Me.lab_Classificacao_Material = New System.Windows.Forms.Label()
        Me.pnl_Validar_Data_Rec_Cheque = New System.Windows.Forms.Panel()
        Me.cmb_Validar_Data_Rec_Cheque = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl_Data_Garantia = New System.Windows.Forms.Panel()
        Me.txt_DataGarantia_Final = New System.Windows.Forms.TextBox()
        Me.txt_DataGarantia_Inicial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lab_DataGarantia_Inicial_Final = New System.Windows.Forms.Label()
        Me.pnlTabelaPromocao = New System.Windows.Forms.Panel()
        Me.lblDescricaoTabelaPreco = New System.Windows.Forms.Label()
        Me.btnTabelaPreco = New System.Windows.Forms.Button()
        Me.txtTabelaPreco = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnl_Promocao = New System.Windows.Forms.Panel()
        Me.btn_Promocao = New System.Windows.Forms.Button()
        Me.txt_Promocao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_Promocao = New System.Windows.Forms.Label()
        Me.pnl_Contato = New System.Windows.Forms.Panel()
        Me.lbl_Contato = New System.Windows.Forms.Label()
        Me.btn_Contato = New System.Windows.Forms.Button()
        Me.txt_Contato = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl_Contrato = New System.Windows.Forms.Panel()
        Me.btn_Contratos = New System.Windows.Forms.Button()
        Me.txt_Contratos = New System.Windows.Forms.TextBox()
        Me.lab_Contratos = New System.Windows.Forms.Label()
        Me.lab_Contratos_Informacao = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Pedido = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Pedido = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Pedido = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Pedido = New System.Windows.Forms.Label()
        Me.lab_Tipo_Pedido = New System.Windows.Forms.Label()
        Me.pnl_Equipamento = New System.Windows.Forms.Panel()
        Me.lbl_Equipamento = New System.Windows.Forms.Label()
        Me.btn_Equipamento = New System.Windows.Forms.Button()
        Me.lab_Equipamento = New System.Windows.Forms.Label()
        Me.txt_Equipamento = New System.Windows.Forms.TextBox()
        Me.pnl_Status_Produto = New System.Windows.Forms.Panel()
        Me.cmb_Status_Produto = New System.Windows.Forms.ComboBox()
        Me.lab_Status_Produto = New System.Windows.Forms.Label()
        Me.pnl_Estado = New System.Windows.Forms.Panel()
        Me.txt_Estado = New System.Windows.Forms.TextBox()
        Me.lbl_Estado = New System.Windows.Forms.Label()
        Me.btn_Estado = New System.Windows.Forms.Button()
        Me.label_Estado = New System.Windows.Forms.Label()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_Pedido.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Transportador.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Regiao.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Servico.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        Me.pnl_Cidade.SuspendLayout()
        Me.pnl_Cidade_Prestacao_Servico.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Marca_Equipamento.SuspendLayout()
        Me.pnl_Grupo_Entidade.SuspendLayout()
        Me.pnl_Veiculo.SuspendLayout()
        Me.pnl_Status.SuspendLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.SuspendLayout()
        Me.pnl_Impressora.SuspendLayout()
        Me.pnl_Tecnico.SuspendLayout()
        Me.pnl_Fornecedor_Principal.SuspendLayout()
        Me.pnl_Tipo_Item.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Tipo_Entidade.SuspendLayout()
        Me.pnl_Status_Situacao.SuspendLayout()
        Me.pnl_Tipo_Embalagem.SuspendLayout()
        Me.pnl_Frete.SuspendLayout()
        Me.pnl_Classificacao.SuspendLayout()
        Me.pnl_Vendedor_Indicador_Venda.SuspendLayout()
        Me.pnl_NrOrdemCarregamento.SuspendLayout()
        Me.pnl_CFOP.SuspendLayout()
        Me.pnl_NrDocumento.SuspendLayout()
        Me.pnl_NrMelhor_Dia.SuspendLayout()
        Me.pnl_Exibir_Cupom_Fiscal.SuspendLayout()
        Me.pnl_Somente_Conferidos.SuspendLayout()
        Me.pnl_Detalhar_Itens_Servicos.SuspendLayout()
        Me.pnl_OS_Agrupada.SuspendLayout()
        Me.pnl_UF.SuspendLayout()
        Me.pnl_UF_Prestacao_Servico.SuspendLayout()
        Me.pnl_Exibir_Todos_Produtos.SuspendLayout()
        Me.pnl_Entidades_Ativas.SuspendLayout()
        Me.pnl_tomador_Frete.SuspendLayout()
        Me.pnl_Rota.SuspendLayout()
        Me.pnl_Funcionario.SuspendLayout()
        Me.pnl_NCM.SuspendLayout()
        Me.pnl_Obra.SuspendLayout()
        Me.pnl_Tipo_Atendimento.SuspendLayout()
        Me.pnl_SubDepartamento.SuspendLayout()
        Me.pnl_Departamento.SuspendLayout()
        Me.pnl_Convenio_Empresa.SuspendLayout()
        Me.pnl_Contrato_Fixo_Periodo.SuspendLayout()
        Me.pnl_Exibir_Todas_Filiais.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Gerar_Dados_Gerenciais_Compra.SuspendLayout()
        Me.pnl_Serie_NF.SuspendLayout()
        Me.pnl_Exibir_Outras_Notas.SuspendLayout()
        Me.pnl_Exibir_Detalhamento_Contratos.SuspendLayout()
        Me.pnl_Agrupar_Estoque_Filiais.SuspendLayout()
        Me.pnl_Contrato_Ano_Reajuste.SuspendLayout()
        Me.pnl_Contrato_Mes_Reajuste.SuspendLayout()
        Me.pnl_Contrato_Numero.SuspendLayout()
        Me.pnl_Contrato_Alteracao.SuspendLayout()
        Me.pnl_Exibir_Todos_Contratos.SuspendLayout()
        Me.pnl_Classificacao_Produtos.SuspendLayout()
        Me.pnl_Validar_Data_Rec_Cheque.SuspendLayout()
        Me.pnl_Data_Garantia.SuspendLayout()
        Me.pnlTabelaPromocao.SuspendLayout()
        Me.pnl_Promocao.SuspendLayout()
        Me.pnl_Contato.SuspendLayout()
        Me.pnl_Contrato.SuspendLayout()
        Me.pnl_Tipo_Pedido.SuspendLayout()
        Me.pnl_Equipamento.SuspendLayout()
        Me.pnl_Status_Produto.SuspendLayout()
        Me.pnl_Estado.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1203, 27)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(24, 24)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(24, 24)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(24, 24)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(24, 24)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Abrir_Programa
        '
        Me.btn_Abrir_Programa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir_Programa.Image = CType(resources.GetObject("btn_Abrir_Programa.Image"), System.Drawing.Image)
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(24, 24)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Data_Filtrar)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Percentual)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_Percentual)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1186, 178)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'cmb_Data_Filtrar
        '
        Me.cmb_Data_Filtrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Data_Filtrar.FormattingEnabled = True
        Me.cmb_Data_Filtrar.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento"})
        Me.cmb_Data_Filtrar.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Data_Filtrar.Name = "cmb_Data_Filtrar"
        Me.cmb_Data_Filtrar.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Data_Filtrar.TabIndex = 7
        Me.cmb_Data_Filtrar.TabStop = False
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(199, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 192
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'cmb_Relatorio
        '
        Me.cmb_Relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Relatorio.FormattingEnabled = True
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Faturamento", "Notas Canceladas", "Comissões", "Gráficos Faturamento", "Mapas Faturamento", "Cupom Fiscal", "Ordem de Serviço", "Pedidos", "Orçamentos", "Histórico de Movimentação"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 123)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(210, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Relatório"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 51)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 147)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 6
        '
        'cmb_Layout
        '
        Me.cmb_Layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Layout.FormattingEnabled = True
        Me.cmb_Layout.Items.AddRange(New Object() {"Produto", "Margem", "Cliente", "Documento", "CFOP", "Vendedor", "Filial", "Estado", "Grupo", "SubGrupo", "Filial Modelo 2"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 99)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(200, 31)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(272, 27)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(159, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Modo de Impressão"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(220, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Layout"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(205, 55)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'cmb_Percentual
        '
        Me.cmb_Percentual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Percentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Percentual.FormattingEnabled = True
        Me.cmb_Percentual.Items.AddRange(New Object() {"Cadastro do Vendedor", "Cadastro do Produto", "Nota Fiscal", "Agrupamento", "Forma de Pagamento", "Cadastro do Cliente"})
        Me.cmb_Percentual.Location = New System.Drawing.Point(616, 99)
        Me.cmb_Percentual.Name = "cmb_Percentual"
        Me.cmb_Percentual.Size = New System.Drawing.Size(152, 21)
        Me.cmb_Percentual.TabIndex = 4
        Me.cmb_Percentual.Visible = False
        '
        'lab_Percentual
        '
        Me.lab_Percentual.AutoSize = True
        Me.lab_Percentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Percentual.Location = New System.Drawing.Point(518, 103)
        Me.lab_Percentual.Name = "lab_Percentual"
        Me.lab_Percentual.Size = New System.Drawing.Size(96, 13)
        Me.lab_Percentual.TabIndex = 5
        Me.lab_Percentual.Text = "Buscar Percentual "
        Me.lab_Percentual.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'pnl_Pedido
        '
        Me.pnl_Pedido.Controls.Add(Me.txt_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.lbl_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.lab_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.btn_Pedido)
        Me.pnl_Pedido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pedido.Enabled = False
        Me.pnl_Pedido.Location = New System.Drawing.Point(0, 246)
        Me.pnl_Pedido.Name = "pnl_Pedido"
        Me.pnl_Pedido.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Pedido.TabIndex = 374
        Me.pnl_Pedido.Visible = False
        '
        'txt_Pedido
        '
        Me.txt_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pedido.Location = New System.Drawing.Point(272, 3)
        Me.txt_Pedido.MaxLength = 6
        Me.txt_Pedido.Name = "txt_Pedido"
        Me.txt_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Pedido.TabIndex = 197
        Me.txt_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Pedido
        '
        Me.lbl_Pedido.AutoSize = True
        Me.lbl_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Pedido.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Pedido.Name = "lbl_Pedido"
        Me.lbl_Pedido.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Pedido.TabIndex = 200
        Me.lbl_Pedido.Text = "PEDIDO"
        '
        'lab_Pedido
        '
        Me.lab_Pedido.AutoSize = True
        Me.lab_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Pedido.Location = New System.Drawing.Point(220, 7)
        Me.lab_Pedido.Name = "lab_Pedido"
        Me.lab_Pedido.Size = New System.Drawing.Size(39, 13)
        Me.lab_Pedido.TabIndex = 199
        Me.lab_Pedido.Text = "Pedido"
        '
        'btn_Pedido
        '
        Me.btn_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Pedido.Location = New System.Drawing.Point(332, 2)
        Me.btn_Pedido.Name = "btn_Pedido"
        Me.btn_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Pedido.TabIndex = 198
        Me.btn_Pedido.Text = "..."
        Me.btn_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Pedido.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(1186, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 198)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Empresa.TabIndex = 2
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(212, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 222)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Filial.TabIndex = 4
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(233, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 99
        Me.lab_Filial.Text = "Filial"
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 294)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Carteira.TabIndex = 8
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 6
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(214, 7)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 109
        Me.lab_Carteira.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 7
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 110
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 318)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_FrPagto.TabIndex = 10
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 8
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(166, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 111
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 9
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 112
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'pnl_Transportador
        '
        Me.pnl_Transportador.Controls.Add(Me.txt_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lab_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.btn_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Transportador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Transportador.Location = New System.Drawing.Point(0, 342)
        Me.pnl_Transportador.Name = "pnl_Transportador"
        Me.pnl_Transportador.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Transportador.TabIndex = 12
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Transportador.MaxLength = 6
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 10
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Transportador
        '
        Me.lab_Transportador.AutoSize = True
        Me.lab_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador.Location = New System.Drawing.Point(184, 7)
        Me.lab_Transportador.Name = "lab_Transportador"
        Me.lab_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lab_Transportador.TabIndex = 113
        Me.lab_Transportador.Text = "Transportador"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(332, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 11
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 114
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lab_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 366)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(1186, 24)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()

    End Sub
End Class
