' The table searches that 026's screens open and no file held, each over the shared search screen
' Pesquisa_Tabela: its title, table, code and description columns, and the caller's field it fills
' when the button it was opened from names none.

''' <summary>Companies (TBL_EMPRESAS): btn_Empresa of the screens, frm_Empresa's own search.</summary>
Public Class frm_PesqEmpresa
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Empresas", "TBL_EMPRESAS", "CD_EMPRESA", "DS_EMPRESA", "Empresa")
    End Sub
End Class

''' <summary>Accounting tables (TBL_CONTABIL_TABELA_CONTABIL): txt_TabelaContabil of the screens.</summary>
Public Class frm_PesqTabela_Contabil
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Tabelas Contábeis", "TBL_CONTABIL_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "DS_TABELA_CONTABIL", "TabelaContabil")
    End Sub
End Class

''' <summary>Cities (TBL_ENDERECO_CIDADES): txt_Cidade; valorPesquisar carries the name typed.</summary>
Public Class frm_PesqCidade
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Cidades", "TBL_ENDERECO_CIDADES", "CD_CIDADE", "DS_CIDADE", "Cidade")
    End Sub
End Class

''' <summary>Cost centres (TBL_CUSTOS_CENTRO_CUSTOS): txt_Centro_Custo and its suffixed fields.</summary>
Public Class frm_PesqCentro_Custos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Centros de Custos", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO", "DS_CENTRO_CUSTO", "Centro_Custo")
    End Sub
End Class

''' <summary>Management accounts (TBL_CONTABIL_PLANO_CONTAS_GERENCIAL): txt_Conta_Gerencial and its suffixed fields.</summary>
Public Class frm_PesqContabil_Plano_Contas_Gerencial
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Contas Gerenciais", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL", "DS_CONTA_GERENCIAL", "Conta_Gerencial")
    End Sub
End Class

''' <summary>Material subgroups (TBL_MATERIAIS_SUBGRUPO): txt_SubGrupo.</summary>
Public Class frm_PesqMateriais_SubGrupo
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de SubGrupos", "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", "DS_SUBGRUPO", "SubGrupo")
    End Sub
End Class

''' <summary>Invoice series of the branches (TBL_EMPRESAS_FILIAIS_SERIE_NOTAS): txt_SerieNF, txt_Serie_Padrao_NF...</summary>
Public Class frm_PesqFilial_Serie_NF
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Séries de Notas Fiscais", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE", "DS_SERIE", "SerieNF")
    End Sub
    Public WriteOnly Property frmControleEntrega As frm_ControleEntrega
        Set(value As frm_ControleEntrega)
            Chamou_Informado = value
        End Set
    End Property
    Public WriteOnly Property frmControleEntregaMontagemCarga As frm_ControleEntregaMontagemCarga
        Set(value As frm_ControleEntregaMontagemCarga)
            Chamou_Informado = value
        End Set
    End Property
End Class

''' <summary>Services, the materials marked X_SERVICO (TBL_MATERIAIS): txt_Servico, txt_Produto.</summary>
Public Class frm_PesqServicos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Serviços", "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL", "Servico", "X_SERVICO = 1")
    End Sub
End Class

''' <summary>Price tables (TBL_TABELA_PRECOS): txt_Tabela_Preco.</summary>
Public Class frm_PesqTabela_Preco
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Tabelas de Preços", "TBL_TABELA_PRECOS", "CD_TABELA_PRECO", "DS_TABELA_PRECO", "Tabela_Preco")
    End Sub
    Public WriteOnly Property frmRelFaturamento As frm_Rel_Faturamento
        Set(value As frm_Rel_Faturamento)
            Chamou_Informado = value
        End Set
    End Property
End Class

''' <summary>Material groups (TBL_MATERIAIS_GRUPO): txt_Grupo.</summary>
Public Class frm_PesqMateriais_Grupo
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Grupos", "TBL_MATERIAIS_GRUPO", "CD_GRUPO", "DS_GRUPO", "Grupo")
    End Sub
End Class

''' <summary>Carriers' vehicles (TBL_ENTIDADES_VEICULOS): txt_Veiculo.</summary>
Public Class frm_PesqTransportador_Veiculos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Veículos", "TBL_ENTIDADES_VEICULOS", "CD_VEICULO", "DS_VEICULO", "Veiculo")
    End Sub
    Public WriteOnly Property frmFechamentoEntrega As frm_ControleEntregaFechamentoCarga
        Set(value As frm_ControleEntregaFechamentoCarga)
            Chamou_Informado = value
        End Set
    End Property
End Class

''' <summary>Lots (TBL_LOTES): txt_Lote.</summary>
Public Class frm_PesqLotes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Lotes", "TBL_LOTES", "CD_LOTE", "DS_LOTE", "Lote")
    End Sub
End Class

''' <summary>Delivery terms (TBL_PRAZO_ENTREGA): txt_Prazo_Entrega.</summary>
Public Class frm_PesqPrazo_Entrega
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Prazos de Entrega", "TBL_PRAZO_ENTREGA", "CD_PRAZO_ENTREGA", "DS_PRAZO_ENTREGA", "Prazo_Entrega")
    End Sub
End Class

''' <summary>Item types (TBL_MATERIAIS_TIPO_ITEM): txt_Tipo_Item.</summary>
Public Class frm_PesqMateriais_Tipo_Item
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Tipos de Item", "TBL_MATERIAIS_TIPO_ITEM", "CD_TIPOITEM", "DS_TIPOITEM", "Tipo_Item")
    End Sub
End Class

''' <summary>Bank-slip agreements (TBL_FINANCEIRO_BOLETOS_CONVENIOS): txt_Convenio.</summary>
Public Class frm_PesqFinanceiro_Boletos_Convenios
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Convênios de Boletos", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO", "DS_CONVENIO", "Convenio")
    End Sub
End Class

''' <summary>Statuses (TBL_STATUS_GLOBAL): txt_Status.</summary>
Public Class frm_PesqStatus_Global
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Status", "TBL_STATUS_GLOBAL", "CD_STATUS", "DS_STATUS", "Status")
    End Sub
End Class

''' <summary>Point-of-sale printers (TBL_PDV_IMPRESSORAS): txt_Impressora.</summary>
Public Class frm_PesqPDV_Impressoras
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Impressoras", "TBL_PDV_IMPRESSORAS", "CD_IMPRESSORA", "DS_IMPRESSORA", "Impressora")
    End Sub
End Class

''' <summary>Stock locations (TBL_MATERIAIS_LOCALIZACAO_ESTOQUE): txt_Localizacao.</summary>
Public Class frm_PesqMateriais_Localizacao_Estoque
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Localizações de Estoque", "TBL_MATERIAIS_LOCALIZACAO_ESTOQUE", "CD_LOCALIZACAO", "DS_LOCALIZACAO", "Localizacao")
    End Sub
End Class

''' <summary>Service list items (TBL_SERVICOS_LISTA_SERVICOS): txt_Lista_Servico.</summary>
Public Class frm_PesqServicos_Lista_Servicos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa da Lista de Serviços", "TBL_SERVICOS_LISTA_SERVICOS", "CD_LISTA", "DS_SERVICO_LISTA", "Lista_Servico")
    End Sub
End Class

''' <summary>NF-e cancellation reasons (TBL_NFE_MOTIVOS_CANCELAMENTO): txt_Motivo.</summary>
Public Class frm_PesqNFe_Motivos_Cancelamento
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Motivos de Cancelamento", "TBL_NFE_MOTIVOS_CANCELAMENTO", "CD_MOTIVO", "DS_MOTIVO", "Motivo")
    End Sub
End Class

''' <summary>Agreements (TBL_CONVENIOS): txt_Convenio.</summary>
Public Class frm_PesqConvenios
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Convênios", "TBL_CONVENIOS", "CD_CONVENIO", "DS_CONVENIO", "Convenio")
    End Sub
End Class

''' <summary>Competitors (TBL_CONCORRENTES): txt_Concorrente.</summary>
Public Class frm_PesqConcorrentes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Concorrentes", "TBL_CONCORRENTES", "CD_CONCORRENTE", "DS_CONCORRENTE", "Concorrente")
    End Sub
End Class

''' <summary>CFOP codes (TBL_CFOP): txt_CFOP.</summary>
Public Class frm_PesqCFOP
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de CFOP", "TBL_CFOP", "CD_CFOP", "DS_NATUREZA_OPERACAO", "CFOP")
    End Sub
End Class

''' <summary>Sub-departments (TBL_SUBDEPARTAMENTOS): txt_SubDepartamento.</summary>
Public Class frm_PesqSubDepartamentos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de SubDepartamentos", "TBL_SUBDEPARTAMENTOS", "CD_SUBDEPARTAMENTO", "DS_SUBDEPARTAMENTO", "SubDepartamento")
    End Sub
End Class

''' <summary>Central-bank bank codes (TBL_FINANCEIRO_CONTA_CORRENTE_BACEN): txt_Bacen.</summary>
Public Class frm_PesqFinanceiro_Conta_Corrente_Bacen
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Bancos (Bacen)", "TBL_FINANCEIRO_CONTA_CORRENTE_BACEN", "CD_BACEN", "DS_BANCO", "Bacen")
    End Sub
End Class

''' <summary>Quotes (SEL_ORCAMENTOS): frm_Orcamentos' own search (Codigo_Pesquisado), txtOrcamento.</summary>
Public Class frm_PesqOrcamentos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Orçamentos", "SEL_ORCAMENTOS", "CD_ORCAMENTO", "DS_ENTIDADE", "Orcamento")
    End Sub
End Class

''' <summary>Production orders (SEL_ORDEM_PRODUCAO): txt_Ordem_Producao, frm_Ordem_Producao's own search.</summary>
Public Class frm_PesqOrdem_Producao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Ordens de Produção", "SEL_ORDEM_PRODUCAO", "CD_ENTRADA", "DS_ENTIDADE", "Ordem_Producao")
    End Sub
End Class

''' <summary>Purchase requests (TBL_COMPRAS_SOLICITACAO): txt_Solicitacao, frm_Compras_Solicitacao's own search.</summary>
Public Class frm_PesqCompras_Solicitacao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Solicitações de Compra", "TBL_COMPRAS_SOLICITACAO", "CD_SOLICITACAO", "DS_SOLICITANTE", "Solicitacao")
    End Sub
End Class

''' <summary>Purchase quotations (SEL_COMPRAS_COTACAO): txt_Cotacao, frm_Compras_Cotacao's own search.</summary>
Public Class frm_PesqCompras_Cotacao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Cotações de Compra", "SEL_COMPRAS_COTACAO", "CD_COTACAO", "DS_FORNECEDOR", "Cotacao")
    End Sub
End Class

''' <summary>Management contracts (SEL_CONTRATOS_GESTAO): txt_Contrato, frm_Contratos_Gestao's own search.</summary>
Public Class frm_PesqContratos_Gestao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Contratos", "SEL_CONTRATOS_GESTAO", "CD_CONTRATO", "DS_ENTIDADE", "Contrato")
    End Sub
End Class

''' <summary>Loads (SEL_CARGAS): txt_Carga.</summary>
Public Class frm_PesqCargas
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Cargas", "SEL_CARGAS", "CD_CARGA", "DS_ROTA", "Carga")
    End Sub
End Class

''' <summary>Sintegra documents (TBL_SINTEGRA_DOCUMENTOS): txt_Sintegra.</summary>
Public Class frm_PesqSintegra
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Documentos Sintegra", "TBL_SINTEGRA_DOCUMENTOS", "CD_SINTEGRA", "DS_SINTEGRA", "Sintegra")
    End Sub
End Class

''' <summary>Requisitions (SEL_REQUISICAO): frm_Requisicao's own search (Codigo_Pesquisado).</summary>
Public Class frm_PesqRequisicao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Requisições", "SEL_REQUISICAO", "CD_REQUISICAO", "DS_ENTIDADE", "Requisicao")
    End Sub
End Class

''' <summary>Account types (TBL_FINANCEIRO_CONTA_CORRENTE_TIPOS): txt_Tipo, txt_Tipo_Conta_Corrente.</summary>
Public Class frm_PesqFinanceiro_Conta_Corrente_Tipos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Tipos de Conta Corrente", "TBL_FINANCEIRO_CONTA_CORRENTE_TIPOS", "CD_TIPO", "DS_TIPO", "Tipo")
    End Sub
End Class
