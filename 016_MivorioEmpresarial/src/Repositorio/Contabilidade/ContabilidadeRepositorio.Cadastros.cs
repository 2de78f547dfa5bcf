using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;

namespace Mivorio.Empresarial.Repositorio.Contabilidade
{
    /// <summary>The accounting registrations the accounting and settlement screens look up by code.</summary>
    public partial class ContabilidadeRepositorio
    {
        /// <summary>The accounting history (TBL_CONTABIL_HISTORICO), or null.</summary>
        public HistoricoContabil ObterHistoricoContabilPorCodigo(int codigoHistorico)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<HistoricoContabil>().FirstOrDefault(h => h.Codigo == codigoHistorico);
        }

        /// <summary>The apportionment model (TBL_CONTABIL_MODELO_RATEIO), or null.</summary>
        public ModeloRateio ObterModeloRateioPorCodigo(int codigoModelo)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ModeloRateio>().FirstOrDefault(m => m.Codigo == codigoModelo);
        }

        /// <summary>The accounting table (TBL_CONTABIL_TABELA_CONTABIL), or null.</summary>
        public TabelaContabil ObterTabelaContabil(int codigoTabelaContabil)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TabelaContabil>().FirstOrDefault(t => t.Codigo == codigoTabelaContabil);
        }
    }
}
