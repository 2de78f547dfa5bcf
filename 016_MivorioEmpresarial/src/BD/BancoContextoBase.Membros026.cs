using LinqToDB;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;

namespace Mivorio.Empresarial.BD
{
    /// <summary>The tables 026's screens query through the context's properties.</summary>
    public partial class BancoContextoBase
    {
        public ITable<FormaPagamento> FormaPagamentos => this.GetTable<FormaPagamento>();

        public ITable<Usuario> Usuarios => this.GetTable<Usuario>();
    }
}
