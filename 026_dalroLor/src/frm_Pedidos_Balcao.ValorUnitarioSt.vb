''' <summary>
''' The unit value with ICMS ST of the item, as the quick order (frm_Pedidos_Rapido) shows and
''' recalculates it. The nature here is Cod_CME, and the ST rates are the ones kept from the tax grid
''' in CamposCalculoInterno.
''' </summary>
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub ObterTextoValorUnitarioSt()
        ' A non-numeric product code exits before the FCP ST value is computed.
        If Not IsNumeric(txt_Produto.Text) Then Exit Sub

        Dim valorUnitarioSt As New ValorUnitarioSt(txt_ValorUnitarioSt, txt_VlUnitario, _fcpServico.CalcularFcpSt(txt_Codigo.Text, ed_Item.Text, txt_Produto.Text, Funcoes.ToInteger(Cod_CME), txt_Cliente.Text, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Pedido).ValorFcpSt)
        Dim quantidade As Decimal = Funcoes.ToDecimal(txt_NrQuantidade.Text)
        valorUnitarioSt.callObterTextoValorUnitarioSt.Invoke(lbl_valorUnitarioSt, quantidade)
    End Sub

    Private Function ObterValorUnitarioSt() As Decimal
        Dim valorUnitarioSt As New ValorUnitarioSt()
        Return CDec(valorUnitarioSt.callObterValorUnitarioStPedido.Invoke(CInt(txt_Codigo.Text), CInt(txt_Produto.Text)))
    End Function

    Private Sub AtualizarValorUnitarioSt()
        ' Runs only when the item has a nature.
        If Not IsNumeric(Cod_CME) Then Exit Sub

        Dim camposCalculo As New CamposCalculoValorUnitarioSt
        camposCalculo.ed_PrMargem_ST = CamposCalculoInterno.aliquotaMargemStGradeTributaria
        camposCalculo.ed_AliquotaICMS_ST = CamposCalculoInterno.aliquotaIcmsStGradeTributaria
        camposCalculo.txt_PrReducaoST = CamposCalculoInterno.reducaoIcmsStGradeTributaria
        camposCalculo.txt_PrReducao = Funcoes.ToDecimal(txt_PrReducao.Text)
        camposCalculo.txt_Aliquota_ICMS = CamposCalculoInterno.aliquotaIcmsGradeTributaria
        ' The current unit value is kept before the calculation can rewrite txt_VlUnitario.
        camposCalculo.valorUnitarioAnterior = Funcoes.ToDecimal(txt_VlUnitario.Text)
        isEvento = False

        Dim calculoValorSt As New ValorUnitarioSt(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, txt_Codigo.Text)
        Dim valorFcpSt As Decimal = _fcpServico.CalcularPercentualFcpSt(txt_Produto.Text, Cod_CME, txt_Cliente.Text)
        Dim valorFcp As Decimal = _fcpServico.CalcularPercentualFcp(txt_Produto.Text, Cod_CME, txt_Cliente.Text)

        ' VlUnitarioValidating is passed as a callback, so the unit-value checks run after the
        ' calculation writes the new value.
        calculoValorSt.callAtualizarValorUnitarioSt.Invoke(camposCalculo, txt_VlUnitario, lbl_valorUnitarioSt,
                                                           AddressOf Me.VlUnitarioValidating, txt_ValorUnitarioSt, valorFcpSt, valorFcp, Cod_CME, txt_Produto.Text)
    End Sub

End Class
