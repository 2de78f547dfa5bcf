' Works out the commission percentage for the current counter-order item by trying sources in
' order: the customer's seller rate, then the salesperson's service or product rate, then the
' material's own percentage, then the price-table item rate, returning 0 if none is positive.
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Function BuscarComissao(Servico As Boolean) As Decimal

        Dim ComissaoProduto As Decimal

        ' CInt throws if the customer field isn't numeric.
        Dim entidade = _entidadeRepositorio.ObterEntidade(CInt(txt_Cliente.Text))

        If entidade.ComissaoVendedor > 0 Then
            Return entidade.ComissaoVendedor
        Else
            entidade = _entidadeRepositorio.ObterEntidade(CInt(txt_Vendedor.Text))
            ' A service with a zero service rate still falls back to the product rate.
            If Servico AndAlso entidade.ComissaoServico > 0 Then
                Return entidade.ComissaoServico
            ElseIf entidade.ComissaoProduto > 0 Then
                Return entidade.ComissaoProduto
            End If

        End If

        Dim material = _materialRepositorio.BuscarMaterial(CLng(txt_Produto.Text))
        If material.PercentualComissao > 0 Then
            Return material.PercentualComissao
        ElseIf Not IsNumeric(txt_Tabela_Preco.Text) Then
            Return 0
        End If

        ComissaoProduto = _repositorioFaturamento.ObterValorComissaoTabelaPrecoItem(CInt(txt_Tabela_Preco.Text), CInt(txt_Produto.Text))
        If ComissaoProduto > 0 Then
            Return ComissaoProduto
        Else
            Return 0
        End If

    End Function

End Class
