using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Padroes
{
    /// <summary>
    /// Reads the system's default settings (TBL_CONFIGURACOES_PADRAO_SISTEMA), the single row that 026's own
    /// SQL reads with a plain SELECT on the table; the import, entry and quotation screens use it.
    /// </summary>
    public class BuscarConfiguracaoPadraoSistemaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarConfiguracaoPadraoSistemaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The settings row, or null when the table has none.</summary>
        public ConfiguracoesPadraoSistema BuscarConfiguracaoPadraoSistema()
        {
            return _contexto.GetTable<ConfiguracoesPadraoSistema>().FirstOrDefault();
        }
    }
}
