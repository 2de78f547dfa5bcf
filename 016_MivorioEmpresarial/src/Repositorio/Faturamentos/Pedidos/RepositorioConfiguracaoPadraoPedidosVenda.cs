/*
 * Reads the sales order settings row of one company branch through the LinqToDB context the
 * constructor receives. The query filters on both company and branch, so a branch code never
 * matches another company's row. It returns null when the branch has no row.
 */
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>The sales orders' settings of the branch (TBL_CONFIGURACOES_PEDIDOS).</summary>
    public class RepositorioConfiguracaoPadraoPedidosVenda
    {
        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        public RepositorioConfiguracaoPadraoPedidosVenda(IRepositorioBase repositorio, object conexao, BancoContextoBase contexto)
        {
            _repositorio = repositorio;
            _contexto = contexto;
        }

        /// <summary>The branch's sales orders' settings, or null.</summary>
        public ConfiguracaoPedido BuscarConfiguracaoDeVenda(int codigoEmpresa, int codigoFilial)
        {
            return _contexto.GetTable<ConfiguracaoPedido>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }
    }
}
