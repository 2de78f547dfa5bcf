' Declares one part of a Windows Forms form class. It exposes a set of grid text columns and three
' labels as WithEvents fields, and adds private state: two decimal-place counts, a string array, a
' Boolean flag and a MaterialRepositorio instance.
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utils
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Entities.Compras.Respostas
Imports Mivorio.Empresarial.Entities.Vendas.Orcamentos.Respostas
Imports Mivorio.Empresarial.Entities.Vendas.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Entities._Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets methods of this class bind to its events with Handles clauses,
    ''' and rebinding happens automatically when the field is reassigned. Friend makes them
    ''' reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents VL_VENDA_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_REQUISICAO_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTOS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_TOTAL_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_SAFRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_SAFRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As DataGridViewTextBoxColumn
    Friend WithEvents DS_PENEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CERTIFICADO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
    Friend WithEvents CD_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As DataGridViewTextBoxColumn
    Friend WithEvents DS_FRETE_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MOEDA_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents PR_REDUCAO_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ICMS_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ICMS_SUBST_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETE_COTACAO As DataGridViewTextBoxColumn
    Friend WithEvents lbl_Fornecedor As Label
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents lbl_FrPagto As Label

    ''' <summary>
    ''' Both counts are Int32 fields with no initializer, so they stay zero until some code assigns
    ''' them.
    ''' </summary>
    Private _numeroCasasDecimaisQuantidade As Int32
    Private _numeroCasasDecimaisValorUnitario As Int32

    ''' <summary>
    ''' The array has no initializer and starts as Nothing, so reading its Length or indexing it
    ''' before assignment throws a NullReferenceException.
    ''' </summary>
    Private _codigosFiliais As String()

    ''' <summary>
    ''' With no initializer this Boolean starts as False.
    ''' </summary>
    Private campoFornecedorDestinoPrincipal As Boolean

    ''' <summary>
    ''' The repository field starts as Nothing, and any call through it before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _materialRepositorio As MaterialRepositorio
End Class
