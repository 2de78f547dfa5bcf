/*
 * Reads a branch's order settings: the constructor keeps the given database context, and
 * BuscarConfiguracaoPedido queries its ConfiguracaoPedido table by company and branch code.
 */
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;

namespace Mivorio.Empresarial.Negocios.Faturamento.Pedidos
{
    /// <summary>The order settings of a branch (TBL_CONFIGURACOES_PEDIDOS).</summary>
    public class PedidoServicoDepreciado
    {
        private readonly BancoContextoBase _contexto;

        public PedidoServicoDepreciado(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public ConfiguracaoPedido BuscarConfiguracaoPedido(int codigoEmpresa, int codigoFilial)
        {
            // Returns null when no row matches both codes.
            return _contexto.GetTable<ConfiguracaoPedido>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }
    }
}
