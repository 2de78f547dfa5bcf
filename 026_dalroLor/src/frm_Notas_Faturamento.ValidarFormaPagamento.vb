' Builds a NotaFiscal from the form's values and wraps it in a RetornoValidacaoFormaPagamento for
' payment-method checks. The wrapper is marked as a billing-origin inclusion by the logged-in
' user. It also replaces the form's _lancamentoValidacoes with a validation service over the same
' object.
Imports System.Text
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preencher o objeto lançamento para poder usar nas validações BLL.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento

        Dim _lancamento = New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal

        ' CDbl here and Convert.ToInt32 on txt_FrPagto throw for blank text, unlike the client and
        ' code, which fall back to 0.
        _lancamento.ValorDesconto = CDbl(txt_VlDesconto.Text)

        _lancamento.CodigoEntidade = If(IsNumeric(txt_Cliente.Text) = True, txt_Cliente.Text, 0)

        _lancamento.ValorMateriais = ed_VlProdutos.Text
        _lancamento.ValorServicos = ed_VlServicos.Text

        _lancamento.CodigoEmpresa = Codigo_Empresa
        _lancamento.CodigoFilial = Codigo_Filial
        _lancamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)

        ' A note without a numeric code gets 0.
        _lancamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento, _lancamento)

        Dim retorno As New RetornoValidacaoFormaPagamento
        ' Lancamento is the same instance that was handed to the validation service above.
        retorno.Lancamento = _lancamento
        retorno.OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento
        retorno.CodigoUsuarioLogado = Codigo_Usuario
        retorno.Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao

        Return retorno

    End Function
End Class
