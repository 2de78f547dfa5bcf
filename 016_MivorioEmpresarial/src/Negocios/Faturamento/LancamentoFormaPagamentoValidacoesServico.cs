using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Faturamento.Parametros;
using Mivorio.Empresarial.Entities.Usuarios;
using TipoPagamentoForma = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The payment-term rules of a sales document, as 026's own screens apply them: the term must
    /// exist (TBL_FINANCEIRO_FORMAS_PAGAMENTO) and be one of those authorised for the customer, or,
    /// when the customer has none, for the logged seller (Get_Forma_Pagamento_Autorizada); a term
    /// with value-range discounts sets the discount itself, so the typed discount is cleared and the
    /// items' discount closed (Usar_Desconto_Vinculado_Forma_Pagamento); the instalments are
    /// recalculated without asking when the branch's method is not 0 (ObterMetodoRecalcularParcelas).
    /// </summary>
    public class LancamentoFormaPagamentoValidacoesServico
    {
        private readonly LancamentoFaturamento _lancamento;

        /// <summary>The callers hand in the program's repository and the document's origin (the
        /// parameters carry it again); the rows are read through the data context on the same
        /// connection entry, with the values as parameters.</summary>
        public LancamentoFormaPagamentoValidacoesServico(IRepositorioBase repositorio, OrigemPagamento origem, LancamentoFaturamento lancamento)
        {
            _lancamento = lancamento;
        }

        /// <summary>
        /// Validates the document's payment term; throws ValidarFormaPagamentoExcecao when it is
        /// refused, else returns the parameters with the term and the results filled.
        /// </summary>
        public RetornoValidacaoFormaPagamento ValidarFormaPagamentoLancamento(RetornoValidacaoFormaPagamento parametros)
        {
            var lancamento = parametros.Lancamento ?? _lancamento;
            parametros.Lancamento = lancamento;
            var codigoForma = lancamento.CodigoFormaPagamento;

            using (var contexto = new BancoContexto())
            {
                var forma = contexto.GetTable<FormaPagamento>()
                    .Where(f => f.Codigo == codigoForma)
                    .Select(f => new FormaPagamento
                    {
                        Codigo = f.Codigo,
                        Descricao = f.Descricao,
                        CodigoCarteira = f.CodigoCarteira,
                        MetodoIndiceVenda = f.MetodoIndiceVenda,
                        PercentualIndiceVenda = f.PercentualIndiceVenda,
                        VerificaParcelas = f.VerificaParcelas,
                        TipoPagamento = f.TipoPagamento
                    })
                    .FirstOrDefault();

                if (forma == null)
                    throw new ValidarFormaPagamentoExcecao("Nenhuma Forma de Pagamento com este Código");

                ValidarAutorizacao(contexto, lancamento, parametros.CodigoUsuarioLogado);

                parametros.FormaPagamento = forma;
                parametros.UtilizaDescontoFormaPagamento = contexto.GetTable<FormaPagamentoDesconto>().Count(d => d.CodigoFormaPagamento == codigoForma);
                parametros.HabilitarDescontoItem = parametros.UtilizaDescontoFormaPagamento == 0;
                if (parametros.UtilizaDescontoFormaPagamento != 0)
                {
                    lancamento.ValorDesconto = 0;
                    lancamento.PercentualDesconto = 0;
                }

                parametros.RecalcularParcelas = MetodoRecalcularParcelas(contexto, lancamento, forma) != 0;
            }

            return parametros;
        }

        private static void ValidarAutorizacao(BancoContexto contexto, LancamentoFaturamento lancamento, int codigoUsuario)
        {
            var codigoEntidade = lancamento.CodigoEntidade;
            var autorizadas = contexto.GetTable<FormaPagamentoAutorizada>()
                .Where(a => a.CodigoEntidade == codigoEntidade && !a.Vendedor)
                .Select(a => a.CodigoFormaPagamento)
                .ToList();

            if (autorizadas.Count == 0)
            {
                // The seller's own list, when the logged user is a seller (026's Codigo_Usuario_Vendedor).
                var vendedor = contexto.GetTable<Usuario>()
                    .Where(u => u.Codigo == codigoUsuario && u.Vendedor)
                    .Select(u => u.CodigoEntidade)
                    .FirstOrDefault() ?? 0;

                autorizadas = contexto.GetTable<FormaPagamentoAutorizada>()
                    .Where(a => a.CodigoEntidade == vendedor && a.Vendedor)
                    .Select(a => a.CodigoFormaPagamento)
                    .ToList();
            }

            if (autorizadas.Count > 0 && !autorizadas.Contains(lancamento.CodigoFormaPagamento))
                throw new ValidarFormaPagamentoExcecao("Forma de Pagamento não Autorizada para a Entidade Atual!");
        }

        // 0 keeps the instalments; method 2 stands only for a term payable in instalments that
        // enables the instalment check (X_VERIFICA_PARCELAS), else it falls back to 0.
        private static int MetodoRecalcularParcelas(BancoContexto contexto, LancamentoFaturamento lancamento, FormaPagamento forma)
        {
            var empresa = lancamento.CodigoEmpresa;
            var filial = lancamento.CodigoFilial;
            var metodo = contexto.GetTable<FinanceiroConfiguracao>()
                .Where(c => c.CodigoEmpresa == empresa && c.CodigoFilial == filial)
                .Select(c => c.MetodoRecalcularParcelas)
                .FirstOrDefault() ?? 0;

            if (metodo == 2 && !(forma.VerificaParcelas && forma.TipoPagamento == TipoPagamentoForma.Prazo))
                metodo = 0;

            return metodo;
        }
    }
}
