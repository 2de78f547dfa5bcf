using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The finance lookups the invoicing screens call.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// The code of the invoice last written (TBL_NOTAS_FATURAMENTO), read by the copy of an invoice right after
        /// it inserts the new header, for the child rows it then writes; 0 when there is none.
        /// </summary>
        public int ObterUltimoCodigoLancamento()
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT MAX(CD_LANCAMENTO) FROM TBL_NOTAS_FATURAMENTO").FirstOrDefault() ?? 0;
        }

        /// <summary>Recomputes the invoice's header totals (the same job as FaturamentoRepositorio.ExecutarTotalizaNotaFaturamento).</summary>
        public void ExecutarTotalizadorNotasFaturamento(int codigoLancamento)
        {
            new Faturamentos.FaturamentoRepositorio().ExecutarTotalizaNotaFaturamento(codigoLancamento);
        }

        /// <summary>
        /// The payment term marked as the e-commerce default (X_PADRAO_ECOMMERCE) for the e-commerce payment kind
        /// (CD_FORMA_PAGAMENTO_ECOMMERCE), the lowest code first; 0 when there is none.
        /// </summary>
        public int ObterCodigoFormaPagamentoPadraoEcommerce(int formaPagamentoEcommerce)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>(
                    "SELECT CD_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE X_PADRAO_ECOMMERCE = @sim AND CD_FORMA_PAGAMENTO_ECOMMERCE = @tipo ORDER BY CD_FORMA_PAGAMENTO",
                    new DataParameter("sim", true), new DataParameter("tipo", formaPagamentoEcommerce)).FirstOrDefault() ?? 0;
        }

        /// <summary>
        /// Frees the instalments that a grouped receivable gathered (the grouping sets X_BOLETO_AGRUPADO and
        /// CD_LANCAMENTO_AGRUPADO on them), when the grouped receivable is deleted.
        /// </summary>
        public void LimparAgrupamentosParcelasLancamentoOriginal(int codigoLancamentoAgrupado)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute(
                    "UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_BOLETO_AGRUPADO = @nao, CD_LANCAMENTO_AGRUPADO = NULL WHERE CD_LANCAMENTO_AGRUPADO = @agrupado",
                    new DataParameter("nao", false), new DataParameter("agrupado", codigoLancamentoAgrupado));
        }

        /// <summary>The currency's latest rate (the same lookup as BuscaFinanceiroServico.BuscarCotacaoMoeda), or null.</summary>
        public DadosValorMercos ObterUltimaCotacao(int codigoMoeda)
        {
            using (var contexto = new BancoContexto())
                return new BuscaFinanceiroServico(contexto).BuscarCotacaoMoeda(codigoMoeda);
        }

        /// <summary>The receivable (TBL_FINANCEIRO_TITULOS_ARECEBER), whose invoice code the settlement copies, or null.</summary>
        public TituloReceber ObterContasAReceber(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloReceber>().FirstOrDefault(t => t.Codigo == codigoLancamento);
        }
    }
}
