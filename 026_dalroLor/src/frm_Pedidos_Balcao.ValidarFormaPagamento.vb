''' <summary>
''' The payment-method validation request and the area total of an item, as the order screen
''' (frm_Pedidos) and the quick order (frm_Pedidos_Rapido) build them on the same fields.
''' </summary>
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a Pedido from the screen's totals and codes, then creates _lancamentoValidacoes for
    ''' it. It returns a request that wraps that same Pedido as an inclusion by the logged-in user.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        Dim ped As Mivorio.Empresarial.Entities.Pedido = New Mivorio.Empresarial.Entities.Pedido()
        ' Text that is not numeric or not above zero becomes 0, so a negative discount is not
        ' passed on.
        ped.PercentualDesconto = CDec(If(IsNumeric(txt_PrDesconto.Text) AndAlso CDbl(txt_PrDesconto.Text) > 0, CDbl(txt_PrDesconto.Text), 0))
        ped.ValorDesconto = CDec(If(IsNumeric(txt_VlDesconto.Text) AndAlso CDbl(txt_VlDesconto.Text) > 0, CDbl(txt_VlDesconto.Text), 0))

        ' With no value discount typed, the product and service discount totals stand in. For
        ' example, products 10 and services 5 give 15, and products 10 with services 0 give 10.
        If (ped.ValorDesconto = 0 AndAlso (CDbl(ed_Vl_Desconto_Produtos.Text) > 0 Or CDbl(ed_Vl_Desconto_Servico.Text) > 0)) Then

            If CDec(ed_Vl_Desconto_Servico.Text) > 0 Then

                ped.ValorDesconto = CDbl(ed_Vl_Desconto_Produtos.Text) + CDbl(ed_Vl_Desconto_Servico.Text)

            Else

                ped.ValorDesconto = CDbl(ed_Vl_Desconto_Produtos.Text)

            End If

        End If

        ped.CodigoEntidade = CInt(If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0))
        ped.ValorMateriais = CDec(ed_VlProdutos.Text)
        ped.ValorServicos = CDec(ed_VlServicos.Text)
        ped.CodigoEmpresa = CInt(Codigo_Empresa)
        ped.CodigoFilial = CInt(Codigo_Filial)
        ped.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        ped.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido,
                                                                                                                      ped)

        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento() With {
            .Lancamento = ped,
            .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PedidoFaturamento,
            .CodigoUsuarioLogado = CInt(Codigo_Usuario),
            .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao}
    End Function

    Private Function CalculaValorTotalItemValorMetragem() As Object
        ' An empty product or quantity becomes 0 before the metered total is computed with
        ' MetroQuadradoCalculado, and the result is written to ed_VlTotal.
        ed_VlTotal.Text = Funcoes.CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text), MetroQuadradoCalculado, If(txt_NrQuantidade.Text = "", 0, txt_NrQuantidade.Text), txt_VlUnitario.Text)
    End Function

End Class
