using System;
using System.Configuration;
using System.Data.Common;
using LinqToDB;
using Mivorio.Empresarial.Bibliotecas.Criptografias;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// The database the data layer connects to: the "Empresarial" entry of the program's configuration
    /// file, which the login (026 IntegracaoLogin.AtualizarReflexaoConnectionString) writes with the
    /// server, database and user it connected with, the password ciphered by CriptografiaServico, and
    /// the ADO.NET provider name (System.Data.SqlClient). The provider name picks the linq2db provider.
    /// </summary>
    public static class ConfiguracaoConexao
    {
        public const string NomeConexao = "Empresarial";

        public static ConnectionStringSettings ObterConfiguracao()
        {
            var configuracao = ConfigurationManager.ConnectionStrings[NomeConexao];
            if (configuracao == null || string.IsNullOrWhiteSpace(configuracao.ConnectionString))
                throw new InvalidOperationException($"A conexão \"{NomeConexao}\" não está configurada: faça o login no sistema antes de acessar o banco de dados.");
            return configuracao;
        }

        /// <summary>
        /// The connection string with the password deciphered.
        /// </summary>
        public static string ObterStringConexao(ConnectionStringSettings configuracao)
        {
            var construtor = new DbConnectionStringBuilder { ConnectionString = configuracao.ConnectionString };
            if (construtor.TryGetValue("Password", out var senha) && senha != null)
                construtor["Password"] = new CriptografiaServico().Decifra(senha.ToString());
            return construtor.ConnectionString;
        }

        public static DataOptions ObterOpcoes()
        {
            var configuracao = ObterConfiguracao();
            return new DataOptions().UseConnectionString(configuracao.ProviderName, ObterStringConexao(configuracao)).UseMappingSchema(Mapeamento.Esquema);
        }
    }
}
