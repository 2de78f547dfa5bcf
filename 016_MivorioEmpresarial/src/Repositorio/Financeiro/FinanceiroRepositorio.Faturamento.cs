using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The invoicing settings the finance side of the tax-free screen reads.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// The branch's DARF settings of the invoicing settings (TBL_NOTAS_FATURAMENTO_CONFIGURACOES: the current account, accounting
        /// history and ledger account a paid DARF is posted with, as frm_Notas_Faturamento_Configuracoes keeps them); null when the
        /// branch has no invoicing settings.
        /// </summary>
        public ConfiguracaoFaturamentoDarf ObterConfiguracoesFaturamento(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<ConfiguracaoFaturamentoDarf>(
                    "SELECT CD_CONTA_CORRENTE_DARF AS CodigoContaCorrenteDarf, CD_HISTORICO_CONTABIL_DARF AS CodigoHistoricoContabilDarf, CD_CONTA_CONTABIL_DARF AS CodigoContaContabilDarf " +
                    "FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }

    /// <summary>The accounts a paid DARF of the tax-free sales is posted to (the cash-book entry is offered only when an account is set).</summary>
    public class ConfiguracaoFaturamentoDarf
    {
        public int? CodigoContaCorrenteDarf { get; set; }
        public int? CodigoHistoricoContabilDarf { get; set; }
        public int? CodigoContaContabilDarf { get; set; }
    }
}
