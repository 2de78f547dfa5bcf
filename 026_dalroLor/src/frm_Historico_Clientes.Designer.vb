Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Contas_AReceber As New DataSet
    Dim Ds_Contas_APagar As New DataSet
    Dim Ds_Transferencias As New DataSet
    Dim Ds_NotasFaturamento As New DataSet
    Dim Ds_NotasFaturamento_Itens As New DataSet
    Dim Ds_NotasFaturamento_Principal_Itens As New DataSet
    Dim Ds_NotasFaturamento_Principal_Servico As New DataSet
    Dim Ds_NotasFaturamento_Principal_Parcela As New DataSet
    Dim Ds_NotasEmitidas As New DataSet
    Dim Ds_NotasEmitidas_Itens As New DataSet
    Dim Ds_Orcamentos As New DataSet
    Dim Ds_Produtos_Ult_Vendas As New DataSet
    Dim Ds_Pedidos As New DataSet
    Dim Ds_Pedidos_Principal_Itens As New DataSet
    Dim Ds_Pedidos_Principal_Servico As New DataSet
    Dim Ds_Pedidos_Principal_Parcela As New DataSet
    Dim Ds_Requisicao As New DataSet
    Dim Ds_Ordem_Servico As New DataSet
    Dim Ds_PDV As New DataSet
    Dim Ds_PDV_Produtos As New DataSet
    Dim Ds_PDV_Me_Produtos As New DataSet
    Dim Ds_PDV_Parcelas As New DataSet
    Dim Ds_Ordem_Producao As New DataSet
    Dim Ds_Contratos As New DataSet
    Dim Ds_Adiantamentos As New DataSet
    Dim Ds_Contatos As New DataSet
    Dim Ds_Serasa_Pefin As New DataSet
    Dim Bs_Contas_AReceber As New BindingSource
    Dim Bs_Contas_APagar As New BindingSource
    Dim Bs_Transferencias As New BindingSource
    Dim Bs_NotasFaturamento As New BindingSource
    Dim Bs_NotasFaturamento_Itens As New BindingSource
    Dim Bs_NotasFaturamento_Principal_Itens As New BindingSource
    Dim Bs_NotasFaturamento_Principal_Servico As New BindingSource
    Dim Bs_NotasFaturamento_Principal_Parcela As New BindingSource
    Dim Bs_NotasEmitidas As New BindingSource
    Dim Bs_NotasEmitidas_Itens As New BindingSource
    Dim Bs_Orcamentos As New BindingSource
    Dim Bs_Produtos_Ult_Vendas As New BindingSource
    Dim Bs_Pedidos As New BindingSource
    Dim Bs_Pedidos_Principal_Itens As New BindingSource
    Dim Bs_Pedidos_Principal_Servico As New BindingSource
    Dim Bs_Pedidos_Principal_Parcela As New BindingSource
    Dim Bs_Requisicao As New BindingSource
    Dim Bs_Contatos As New BindingSource
    Dim Bs_Ordem_Servico As New BindingSource
    Dim Bs_PDV As New BindingSource
    Dim Bs_PDV_Produtos As New BindingSource
    Dim Bs_PDV_Parcelas As New BindingSource
    Dim Bs_PDV_Cupom_Produtos As New BindingSource
    Dim Bs_Ordem_Producao As New BindingSource
    Dim Bs_Contratos As New BindingSource
    Dim Bs_Adiantamentos As New BindingSource
    Dim Bs_Serasa_Pefin As New BindingSource
    Dim Ds_NotasFaturamento_Servicos As New DataSet
    Dim Ds_NotasEmitidas_Servicos As New DataSet
    Dim Ds_Orcamentos_Servicos As New DataSet
    Dim Ds_Ordem_Servico_Servicos As New DataSet
    Dim Ds_Requisicao_Servicos As New DataSet
    Dim Ds_Agenda As New DataSet
    Dim Ds_Comentarios As New DataSet
    Dim Bs_NotasFaturamento_Servicos As New BindingSource
    Dim Bs_NotasEmitidas_Servicos As New BindingSource
    Dim Bs_Orcamentos_Servicos As New BindingSource
    Dim Bs_Ordem_Servico_Servicos As New BindingSource
    Dim Bs_Requisicao_Servicos As New BindingSource
    Dim Bs_Agenda As New BindingSource
    Dim Bs_Comentarios As New BindingSource
    Dim Pr_Juro_Padrao As String = 0
    Dim Pr_Multa_Padrao As String = 0
    Dim X_Abrir_Pesquisa As Boolean = False

End Class
