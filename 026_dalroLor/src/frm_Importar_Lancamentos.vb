' Declares the fields of a designer-generated Windows Forms form class. It holds grid columns and
' other controls, plus private references to service, repository, data-context and OLE DB objects,
' and a set of Boolean, Byte, Integer and Decimal settings. Only declarations appear here: nothing
' assigns or reads these fields, so each starts at its type's default (Nothing, False or zero)
' until code in the class sets it.
Imports dalroLor.BuscarDados
Imports System.Data.OleDb
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Validacoes
Imports Mivorio.Empresarial.Utilitarios.DataBaseHelper
Imports System.ComponentModel
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Entities.VerificacaoCadastro
Imports Mivorio.Empresarial.Repositorio
Imports AutoMapper
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities.DDA
Imports HTML
Imports System.Globalization.NumberStyles
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Contabilidade

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers in this class bind to these controls with Handles clauses.
    ''' Other code in the same assembly can also reach them. Assigning a new object to one of these
    ''' fields moves its Handles-bound handlers to that object.
    ''' </summary>
    Friend WithEvents btn_Salvar_Configuracao As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Dt_Prevista As System.Windows.Forms.Label
    Friend WithEvents cmb_Solicitacao_Compra_Qtd_Remanecente As System.Windows.Forms.ComboBox
    Friend WithEvents label_OC_Qtd_Remanecente As System.Windows.Forms.Label
    ''' <summary>
    ''' X_GERAR is the only checkbox column; its cells hold check states, while every other column
    ''' below is a text box column.
    ''' </summary>
    Friend WithEvents X_GERAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURAR As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ATUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents X_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Unlike the grid columns above, this is a standalone CheckBox control.
    ''' </summary>
    Friend WithEvents X_Vendedor_Tela As CheckBox

#Region "PROPRIEDADES"

    ''' <summary>
    ''' These service and repository references start as Nothing, so each must be assigned before
    ''' any member is called on it, or a NullReferenceException is raised.
    ''' </summary>
    Private _importacaoOtrasNotasServico As ImportacaoDadosOutrasNotasServico
    Private _pedidoRepositorio As PedidoRepositorio
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _fcpServico As FcpServico
    ''' <summary>
    ''' Declared as Byte rather than Boolean, so it can hold any value from 0 through 255.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    Private X_Nome_Venda_Produto As Boolean
    ''' <summary>
    ''' Starts as Nothing until a DataSet instance is assigned to it.
    ''' </summary>
    Private Ds_Grade_Tributaria As System.Data.DataSet
    Private X_Importar_Parcelas_Pedidos_NF As Boolean
    Private X_Atualiza_Quantidades_Parciais As Boolean
    Private X_Usa_Restricao As Boolean
    Private X_OBS_Carteira_NF As Boolean
    Private X_OBS_FrPagto_NF As Boolean
    Private X_OBS_Vendedor_NF As Boolean
    Private X_Ordem_Alfabetica As Boolean
    Private X_Agrupar As Boolean
    Private X_Custo_Medido_Outras_NF As Boolean
    ''' <summary>
    ''' Decimal keeps base-10 values exactly, so money-like amounts avoid binary floating-point
    ''' rounding; it starts at 0D.
    ''' </summary>
    Private ValorCustoMedio As Decimal
    ''' <summary>
    ''' Kept at class level rather than inside a method, so one adapter object stays reachable
    ''' across calls until it is replaced.
    ''' </summary>
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Private X_Comissao_NF As Boolean
    Private X_Altera_ICMS As Boolean
    Private X_Altera_CME As Boolean
    Private X_Permite_Alterar_Vendedor As Boolean
    ''' <summary>
    ''' Starts at 0 until set.
    ''' </summary>
    Private codigoFormaPagamentoOrdemCompra As Integer
    Private _repositorioFaturamento As FaturamentoRepositorio
    Private _compraServico As CompraServico
    ''' <summary>
    ''' Like the service fields, this context starts as Nothing and must be assigned before use.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _outrasNotasServico As OutrasNotasServico
    Private _buscarOutrasNotasServico As BuscarOutrasNotasServico
    Private _buscarFaturamentoServico As BuscaFaturamentoServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico

#End Region

End Class
