using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The sellers' commissions (TBL_COMISSAO) the settlement screens write when a sale's receivable is settled.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>Writes the commission row; returns its new code. The flag the screens pass beside it (always False) changes nothing here.</summary>
        public int InserirComissao(Comissao comissao, bool alteracao)
        {
            using (var contexto = new BancoContexto())
                return comissao.Codigo = contexto.InserirERetornarId(comissao);
        }

        /// <summary>Rewrites the commission row of the given code (CD_ID) with the new values.</summary>
        public int AlterarComissao(Comissao comissao, bool alteracao, int codigoComissao)
        {
            comissao.Codigo = codigoComissao;
            using (var contexto = new BancoContexto())
                return contexto.Atualizar(comissao);
        }

        /// <summary>
        /// The commission already received on the instalment of a grouped receivable for the sale (the sum of
        /// TBL_COMISSAO.VL_RECEBIMENTO, as the settlement screen's own search reads it); 0 when none.
        /// </summary>
        public double ObterValorComissao(int? codigoVenda, int codigoLancamentoAgrupado, int numeroParcela, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return (double)(contexto.Query<decimal?>(
                    "SELECT SUM(VL_RECEBIMENTO) FROM TBL_COMISSAO WHERE CD_LANCAMENTO_AGRUPADO = @agrupado AND NR_PARCELA = @parcela AND CD_VENDA = @venda AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("agrupado", codigoLancamentoAgrupado), new DataParameter("parcela", numeroParcela), new DataParameter("venda", codigoVenda ?? 0),
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault() ?? 0m);
        }
    }
}
