using System.Data.Common;
using LinqToDB;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// The data context the screens use (resolved through IoC.Kernel or created on the login's
    /// connection); it is the BancoContextoBase the services take.
    /// </summary>
    public class BancoContexto : BancoContextoBase, IBancoContexto
    {
        public BancoContexto()
        {
        }

        public BancoContexto(DataOptions opcoes) : base(opcoes)
        {
        }

        /// <summary>
        /// A context on the database of the login's ADODB connection (ConexaoBd.CnBanco, an SQLOLEDB
        /// connection string, which SqlClient reads once the OLE DB provider name is taken out).
        /// </summary>
        public BancoContexto(ADODB.Connection conexao) : base(OpcoesDaConexao(conexao))
        {
        }

        private static DataOptions OpcoesDaConexao(ADODB.Connection conexao)
        {
            var construtor = new DbConnectionStringBuilder { ConnectionString = conexao.ConnectionString };
            construtor.Remove("Provider");
            return new DataOptions().UseConnectionString(ProviderName.SqlServer, construtor.ConnectionString).UseMappingSchema(Mapeamento.Esquema);
        }

        IBancoContexto IBancoContexto.ObterNovaConexao() => ObterNovaConexao();
    }
}
