using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.BD
{
    /// <summary>The tables the sales-force integration (034) queries by property.</summary>
    public partial class BancoContextoBase
    {
        public ITable<Pedido> Pedidos => this.GetTable<Pedido>();

        public ITable<PedidoItem> PedidosItens => this.GetTable<PedidoItem>();
    }
}
