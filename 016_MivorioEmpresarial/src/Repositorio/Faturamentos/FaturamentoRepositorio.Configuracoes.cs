using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento.Pedidos;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The branch's order settings.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The order settings of the company's branch (TBL_CONFIGURACOES_PEDIDOS), or null when it has none.</summary>
        public ConfiguracaoPedido ObterConfiguracoesPedido(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoPedido>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }
    }
}
