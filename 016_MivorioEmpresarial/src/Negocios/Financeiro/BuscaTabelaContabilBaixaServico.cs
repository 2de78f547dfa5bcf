using System.Linq;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using Mivorio.Empresarial.DBO;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>The accounting table (TBL_CONTABIL_TABELA_CONTABIL) a receivable or payable title is settled under.</summary>
    public class BuscaTabelaContabilBaixaServico
    {
        private readonly IRepositorioBase _repositorio;

        public BuscaTabelaContabilBaixaServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The table of the receivable title; null when it has none.</summary>
        public TabelaContabil BuscarTabelaReceber(int codigoLancamento) => Buscar("TBL_FINANCEIRO_TITULOS_ARECEBER", codigoLancamento);

        /// <summary>The table of the payable title; null when it has none.</summary>
        public TabelaContabil BuscarTabelaPagar(int codigoLancamento) => Buscar("TBL_FINANCEIRO_TITULOS_APAGAR", codigoLancamento);

        private static TabelaContabil Buscar(string tabelaTitulo, int codigoLancamento)
        {
            return Consultar<TabelaContabil>(
                "SELECT C.CD_TABELA_CONTABIL AS Codigo, C.DS_TABELA_CONTABIL AS Descricao FROM TBL_CONTABIL_TABELA_CONTABIL C " +
                $"INNER JOIN {tabelaTitulo} T ON T.CD_TABELA_CONTABIL = C.CD_TABELA_CONTABIL WHERE T.CD_LANCAMENTO = @lancamento",
                P("lancamento", codigoLancamento)).FirstOrDefault();
        }
    }
}
