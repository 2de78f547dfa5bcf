Partial Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim TbPermissoes As New ADODB.Recordset

    Private Ds_Solicitacao As New DataSet
    Private Ds_NotasEntrada As New DataSet
    Private Ds_Cotacao As New DataSet
    Private Ds_NotasFaturamento As New DataSet
    Private Ds_NotasEmitidas As New DataSet
    Private Ds_Orcamentos As New DataSet
    Private Ds_Requisicao As New DataSet
    Private Ds_Pedidos As New DataSet
    Private Ds_PreVenda As New DataSet
    Private Ds_PDV As New DataSet
    Private Ds_OrdemCompra As New DataSet
    Private Ds_Produtos_Ult_Vendas As New DataSet
    Private Ds_Ordem_Producao_Produzido As New DataSet
    Private Ds_Ordem_Producao_Consumo As New DataSet
    Private Ds_Ordem_Servico As New DataSet
    Private Ds_Historico_Vl_Venda As New DataSet
    Private Ds_Estoque_Lotes As New DataSet

    Private Bs_Solicitacao As New BindingSource
    Private Bs_NotasEntrada As New BindingSource
    Private Bs_Cotacao As New BindingSource
    Private Bs_NotasFaturamento As New BindingSource
    Private Bs_NotasEmitidas As New BindingSource
    Private Bs_Orcamentos As New BindingSource
    Private Bs_Requisicao As New BindingSource
    Private Bs_Pedidos As New BindingSource
    Private Bs_PreVenda As New BindingSource
    Private Bs_PDV As New BindingSource
    Private Bs_OrdemCompra As New BindingSource
    Private Bs_Produtos_Ult_Vendas As New BindingSource
    Private Bs_Ordem_Producao_Produzido As New BindingSource
    Private Bs_Ordem_Producao_Consumo As New BindingSource
    Private Bs_Ordem_Servico As New BindingSource
    Private Bs_Historico_Vl_Venda As New BindingSource
    Private Bs_Estoque_Lotes As New BindingSource
    Protected txt_Status As String = CStr(0)

End Class
