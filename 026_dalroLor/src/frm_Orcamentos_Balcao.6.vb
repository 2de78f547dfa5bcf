' Part of the counter quote form that queries the database and drives automatic payment generation
' for the quote whose code is in the form. The promotion check and the merged-quote flag each run
' a single scalar SQL query built from form text. Payment generation stores a fresh posting
' service in the shared _lancamentoServico field, recalculates any existing payments, then creates
' payments before installments.
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Entities.Exceptions
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports System.Runtime.CompilerServices
Imports System.Windows.Controls
Imports Mivorio.Empresarial.Negocios.Faturamento.Pagamentos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Exceptions
Imports Mivorio.Empresarial.Entities.Excecoes.Pagamentos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels.Enums
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Orcamento = Mivorio.Empresarial.Entities.Faturamento.Orcamento.Orcamento

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a promotion row for this material and the typed payment form exists
    ''' with an end date not yet past, so an expired promotion counts as none.
    ''' </summary>
    Private Function VerificaExisteProdutoPromocao(codigoMaterial As Integer) As Boolean
        Dim formaPagamento As Long
        ' A blank or non-numeric payment form leaves the value at 0, so the query then looks for
        ' promotions under payment form 0.
        Long.TryParse(txt_FrPagto.Text, formaPagamento)

        Return Repositorio.BuscarPorQuery(Of Boolean)(String.Format("SELECT CASE WHEN EXISTS (SELECT 1 FROM TBL_MATERIAIS_PROMOCAO WHERE CD_MATERIAL = {0} And CD_FORMA_PAGAMENTO = {1} AND DT_FIM >= GETDATE()) " &
                                                                        " Then CAST(1 As BIT) Else CAST(0 As BIT) End", codigoMaterial, formaPagamento))
    End Function

#Region "Gestao de Pagamentos"

    Private Sub GerarPagamentoAutomaticamente()
        Try
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, txt_Codigo.Text)

            ' Existing payments are recalculated through a separate service instance before new
            ' ones are generated, so generation starts from updated amounts.
            If _lancamentoServico.RetornarTodosPagamentos().Count > 0 Then RecalcularPagamentos()

            _lancamentoServico.GerarPagamentoAutomaticamente()
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            'Limpar pagamentos
            Dim orcamento As Orcamento = _buscaOrcamentoServico.ObterOrcamento(txt_Codigo.Text)

            ' When an installment would fall below the allowed minimum, the quote's stored
            ' payments are removed, but only if the quote is found, and the error is then
            ' reported.
            If Not orcamento Is Nothing Then _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Orcamento, orcamento.Codigo)

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub RecalcularPagamentos()
        Dim lancamento As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, txt_Codigo.Text)

        lancamento.RecalcularPagamentos()
    End Sub

#End Region

    Private Function IsLancamentoMesclado() As Boolean

        ' The quote is identified by lbl_Cod here, not by txt_Codigo as in the payment methods.
        Return Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_DAV_MESCLADA FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {lbl_Cod.Text}", False, False)

    End Function

End Class
