' Partial form class that declares the screen's working state: option flags and settings with
' fixed starting values, an unopened ADODB recordset, two one-element string arrays, and matching
' sets of DataSet and BindingSource fields. The constructor builds the designer controls, and
' Dispose releases the designer's component container before the base form cleans up.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas.Excecoes
Imports Mivorio.Empresarial.Uteis
Imports Mivorio.Empresarial.Entities.Entities
Imports Mivorio.Empresarial.BD.BD
Imports Mivorio.Empresarial.Negocios.Negocios
Imports Mivorio.Empresarial.Utilitarios.Utilitarios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Views
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    Private _deduzirEstoqueAtualSugestaoCompra As Boolean = False

    Private _regraQuantidadeSugerida As String = ""

    Private _tipoCusto As TipoCustoSugestaoCompra = TipoCustoSugestaoCompra.VL_CUSTO_MEDIO

    Private Ds_Pesquisa As New Data.DataSet
    Private Nr_Tempo_Meses_Calculo_Sugestao_Compra As Integer = 0
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element, index 0, holding
    ''' Nothing until it is assigned or resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Each DataSet here has a BindingSource with the same suffix in the next block, and both are
    ''' created empty along with the form, so none is Nothing.
    ''' </summary>
    Dim Ds_Solicitacao As New DataSet
    Dim Ds_NotasEntrada As New DataSet
    Dim Ds_Cotacao As New DataSet
    Dim Ds_NotasFaturamento As New DataSet
    Dim Ds_NotasEmitidas As New DataSet
    Dim Ds_Orcamentos As New DataSet
    Dim Ds_Requisicao As New DataSet
    Dim Ds_Pedidos As New DataSet
    Dim Ds_PreVenda As New DataSet
    Dim Ds_PDV As New DataSet
    Dim Ds_OrdemCompra As New DataSet
    Dim Ds_Produtos_Ult_Vendas As New DataSet
    Dim Ds_Ordem_Producao_Produzido As New DataSet
    Dim Ds_Ordem_Producao_Consumo As New DataSet
    Dim Ds_Ordem_Servico As New DataSet
    Dim Ds_Historico_Vl_Venda As New DataSet
    Dim Ds_Estoque_Lotes As New DataSet

    Dim Bs_Solicitacao As New BindingSource
    Dim Bs_NotasEntrada As New BindingSource
    Dim Bs_Cotacao As New BindingSource
    Dim Bs_NotasFaturamento As New BindingSource
    Dim Bs_NotasEmitidas As New BindingSource
    Dim Bs_Orcamentos As New BindingSource
    Dim Bs_Requisicao As New BindingSource
    Dim Bs_Pedidos As New BindingSource
    Dim Bs_PreVenda As New BindingSource
    Dim Bs_PDV As New BindingSource
    Dim Bs_OrdemCompra As New BindingSource
    Dim Bs_Produtos_Ult_Vendas As New BindingSource
    Dim Bs_Ordem_Producao_Produzido As New BindingSource
    Dim Bs_Ordem_Producao_Consumo As New BindingSource
    Dim Bs_Ordem_Servico As New BindingSource
    Dim Bs_Historico_Vl_Venda As New BindingSource
    Dim Bs_Estoque_Lotes As New BindingSource

    ''' <summary>
    ''' InitializeComponent must run before any designer control is touched, or those control
    ''' references are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if components.Dispose throws.
        Try
            ' components is only disposed on an explicit Dispose call, not from the finalizer, and
            ' only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
