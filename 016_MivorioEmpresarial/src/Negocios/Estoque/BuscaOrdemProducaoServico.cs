using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>The production-order settings of the company and branch (TBL_CONFIGURACOES_ORDEM_PRODUCAO).</summary>
    public class BuscaOrdemProducaoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaOrdemProducaoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The settings of the company and branch; defaults when it has none.</summary>
        public ConfiguracaoOrdemProducao BuscarConfiguracaoOrdemProducao(int codigoEmpresa, int codigoFilial)
        {
            return _contexto.Consultar<ConfiguracaoOrdemProducao>(
                       "SELECT ISNULL(X_VALIDAR_ESTOQUE_OUTRAS_ORDENS_PRODUCAO, 0) AS ValidarEstoqueOutrasOrdensProducao FROM TBL_CONFIGURACOES_ORDEM_PRODUCAO " +
                       "WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                       new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault()
                   ?? new ConfiguracaoOrdemProducao();
        }
    }

    /// <summary>The production-order settings the consumption screen reads.</summary>
    public class ConfiguracaoOrdemProducao
    {
        /// <summary>The stock check takes off what the other open orders still have to consume.</summary>
        public bool ValidarEstoqueOutrasOrdensProducao { get; set; }
    }
}
