using System;
using System.IO;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;
using Xunit;

namespace MivorioEmpresarialUI.Tests.BancoDados
{
    /// <summary>
    /// The local PostgreSQL test database (stubs/ADODB/testdb-setup.sh, run by .ci/run) reached through the
    /// App.config "Empresarial" entry: the tests' own schema is created from BancoDados/schema.sql and
    /// dropped at the end.
    /// </summary>
    public sealed class BancoDadosFixture : IDisposable
    {
        public const string Esquema = "mivorio_ui_testes";

        public BancoDadosFixture()
        {
            // The program's SQL names tables and columns without quotes (PostgreSQL folds them to lower case).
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
                contexto.ExecutarComando("TRUNCATE TBL_LOG, TBL_TIMESHEET, TBL_TIMESHEET_HISTORICO, TBL_TIMESHEET_FECHAMENTO_PERIODO, TBL_FINANCEIRO_CONTA_CORRENTE, " +
                                         "TBL_FINANCEIRO_TITULOS_APAGAR, TBL_FINANCEIRO_TITULOS_ARECEBER, TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS, " +
                                         "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS, TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS, TBL_CONTRATOS_GESTAO_VALORES_FIXOS RESTART IDENTITY");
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
