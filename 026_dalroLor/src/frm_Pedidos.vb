' Declares fields of the frm_Pedidos Windows Forms form: WithEvents labels and text boxes for tax
' and discount values, then the form's working state, meaning a database context, repositories,
' services and many Boolean option flags. No field is initialized in its declaration, so each
' holds its type's default (Nothing, False or 0) until other members of the class assign it.
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Exporar
Imports Mivorio.Empresarial.UI.Validators
Imports Mivorio.Empresarial.Bibliotecas.Faturamento.Parametros
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents lblIntermediadorPagador As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents ed_Vl_Desconto_Servico As TextBox
    Friend WithEvents Label31 As Label
    ''' <summary>
    ''' These text boxes hold the IBS, CBS and Imposto Seletivo bases and values. They are TextBox
    ''' fields, so any arithmetic on them first has to parse the text.
    ''' </summary>
    Friend WithEvents ed_ValorBaseIbsCbs As TextBox
    Friend WithEvents ed_ValorBaseImpostoSeletivo As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents ed_ValorIbsEstadual As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents ed_ValorIbsMunicipal As TextBox
    Friend WithEvents InformacoesAgropecuariaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator

#Region "Atributos"

    ''' <summary>
    ''' Stays Nothing until assigned, so any member that uses the context or the repositories and
    ''' services below needs them to be set first.
    ''' </summary>
    Private _contexto As BancoContexto

    Private _entidadeRepositorio As EntidadeRepositorio

    Private _pedidoServico As PedidoServico

    ''' <summary>
    ''' A String, not a number, so any use of it as a value has to convert it first.
    ''' </summary>
    Private Vl_Pre_Emprego As String
    Private _configuracaoPedido As ConfiguracaoPedido
    ''' <summary>
    ''' Public, unlike the other flags, so code outside the form can read or set these before or
    ''' after the form runs. Each name in the list shares the As Boolean type.
    ''' </summary>
    Public X_Exportar_OBS_Ordem_Producao, X_Finaliza_Ordem_Producao, X_Validar_Estoque_Consumo As Boolean
    Public X_Individual, X_Gravar_OBS_Item_Ordem_Producao As Boolean
    Private X_Exibir_Pendecia_Financeira As Boolean
    Private X_Permitir_Faturar_OP_Pendente As Boolean
    Private X_Zerar_Desconto_FrPagto As Boolean

    Private X_Faturamento_Rapido As Boolean

    Private X_Importar_Parcelas_Pedidos_NF As Boolean
    Private X_Deduzir_Desconto_Financeiro As Boolean
    Private X_Gerar_Parcelas_Impressao As Boolean
    Private X_Obrigatorio_Informar_Transportador As Boolean
    Private X_Usa_Controle_Almoxarifado As Boolean
    Private X_Alterou_Valores As Boolean
    Private X_Usa_Restricao As Boolean
    Private X_OBS_Carteira_NF As Boolean
    Private X_OBS_FrPagto_NF As Boolean
    Private X_OBS_Vendedor_NF As Boolean
    Private X_Ordem_Alfabetica As Boolean
    Private X_Atualiza_Vl_Venda_Altera_Forma_Pagamento As Boolean
    Private X_Atualiza_Vl_Venda_Altera_Carteira As Boolean
    Private X_Valida_Estoque As Boolean
    Private X_Valida_Estoque_Quantidade_Anterior As Boolean
    Private X_Regra_OBS_Gerar_NF As Boolean
    Private X_Gerar_Saldo_Integral As Boolean
    Private X_Obrigatorio_Informar_Tipo_Pedido As Boolean
    Private X_Obrigatorio_Informar_Numero_Ordem_Entrega As Boolean
    Private X_Solicita_Bloqueio_Pendencia_Financeira As Boolean
    Private X_Utiliza_Gerenciamento_Lotes As Boolean
    Private X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean
    Private X_Exibir_Adiantamento_Cliente As Boolean

    ''' <summary>
    ''' Both start False, so lot handling counts as off and lots as not informed until set.
    ''' </summary>
    Private EmpresaUtilizaControleLote As Boolean
    Private LotesInformados As Boolean

    ''' <summary>
    ''' An Integer defaults to 0, so 0 is what it reads before any origin is assigned.
    ''' </summary>
    Private cdOrigemPedido As Integer

    Private _reformaTributariaServico As ReformaTributariaServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    Private _notaFiscalVendaServico As NotaFiscalVendaServico
    Private _processamentoPedidosApiEmpresarialServico As IProcessamentoPedidosApiEmpresarialServico
    ''' <summary>
    ''' FormaPagamento here is the import alias for Mivorio.Empresarial.BD.Tabelas.FormaPagamento,
    ''' not any type of that name in the other imported namespaces.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Private _repositorioFaturamento As FaturamentoRepositorio
    ''' <summary>
    ''' This field and _lancamentoServico share one type but are separate fields, so assigning one
    ''' leaves the other Nothing.
    ''' </summary>
    Private _pagamentoLancamentoServico As PagamentoLancamentoServico
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    Private _lancamentoServico As PagamentoLancamentoServico

#End Region
End Class
