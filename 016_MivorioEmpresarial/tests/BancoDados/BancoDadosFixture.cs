using System;
using System.IO;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;
using Xunit;

namespace MivorioEmpresarial.Tests.BancoDados
{
    /// <summary>
    /// The local PostgreSQL test database (stubs/ADODB/testdb-setup.sh, run by .ci/run) reached through the
    /// App.config "Empresarial" entry: the tests' own schema is created from BancoDados/schema.sql and
    /// dropped at the end.
    /// </summary>
    public sealed class BancoDadosFixture : IDisposable
    {
        public const string Esquema = "mivorio_bd_testes";

        public BancoDadosFixture()
        {
            // The program's SQL names tables and columns without quotes, so linq2db must not quote
            // them either (PostgreSQL folds unquoted names to lower case).
            PostgreSQLOptions.Default = PostgreSQLOptions.Default with { IdentifierQuoteMode = PostgreSQLIdentifierQuoteMode.None };

            using (var contexto = new BancoContexto())
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {Esquema}");
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BancoDados", "schema.sql")));
            }
        }

        /// <summary>Empties the tables, for a test to start from a known state.</summary>
        public void Limpar()
        {
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando("TRUNCATE TBL_EMPRESAS, TBL_EMPRESAS_FILIAIS, TBL_USUARIOS, TBL_USUARIOS_ACESSOS_EMPRESAS, TBL_USUARIOS_ACESSOS_FILIAIS RESTART IDENTITY");
        }

        public void Dispose()
        {
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
        }
    }

    [CollectionDefinition(Nome)]
    public class BancoDadosColecao : ICollectionFixture<BancoDadosFixture>
    {
        public const string Nome = "BancoDados";
    }
}
