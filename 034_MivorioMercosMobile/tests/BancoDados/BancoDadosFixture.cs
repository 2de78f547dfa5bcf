using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using LinqToDB.Mapping;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;
using Xunit;

namespace MivorioMercosMobile.Tests.BancoDados
{
    /// <summary>
    /// The local PostgreSQL test database (stubs/ADODB/testdb-setup.sh, run by .ci/run) reached through the
    /// App.config "Empresarial" entry: the tests' own schema is created from BancoDados/schema.sql and
    /// dropped at the end.
    /// </summary>
    public sealed class BancoDadosFixture : IDisposable
    {
        public const string Esquema = "mercos_testes";

        public BancoDadosFixture()
        {
            // The program's SQL names tables and columns without quotes, so linq2db must not quote them
            // either (PostgreSQL folds unquoted names to lower case).
            PostgreSQLOptions.Default = PostgreSQLOptions.Default with { IdentifierQuoteMode = PostgreSQLIdentifierQuoteMode.None };

            using (var contexto = new BancoContexto())
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {Esquema}");
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BancoDados", "schema.sql")));
                CompletarColunasMapeadas(contexto);
            }
        }

        /// <summary>
        /// Adds to the schema's tables the columns their shared table classes map and schema.sql does not
        /// have yet (classes other parts extend), so every mapped column can be read and written.
        /// </summary>
        private static void CompletarColunasMapeadas(BancoContexto contexto)
        {
            var tabelas = new HashSet<string>(contexto.ExecutarComando<string>($"SELECT table_name FROM information_schema.tables WHERE table_schema = '{Esquema}'"), StringComparer.OrdinalIgnoreCase);
            var classes = typeof(BancoContexto).Assembly.GetTypes().Where(t => t.IsClass && t.GetCustomAttributes(typeof(TableAttribute), true).Any());
            foreach (var descritor in classes.Select(t => Mapeamento.Esquema.GetEntityDescriptor(t)).Where(d => tabelas.Contains(d.Name.Name)))
                foreach (var coluna in descritor.Columns)
                {
                    var tipo = Nullable.GetUnderlyingType(coluna.MemberType) ?? coluna.MemberType;
                    var sql = tipo == typeof(string) ? "VARCHAR(500)" : tipo == typeof(bool) ? "BOOLEAN" : tipo == typeof(decimal) || tipo == typeof(double) ? "NUMERIC(18,6)"
                            : tipo == typeof(DateTime) ? "TIMESTAMP" : tipo == typeof(byte[]) ? "BYTEA" : tipo == typeof(long) ? "BIGINT" : "INTEGER";
                    var padrao = coluna.MemberType.IsValueType && Nullable.GetUnderlyingType(coluna.MemberType) == null
                        ? " NOT NULL DEFAULT " + (tipo == typeof(bool) ? "FALSE" : tipo == typeof(DateTime) ? "CURRENT_TIMESTAMP" : "0") : "";
                    contexto.ExecutarComando($"ALTER TABLE {descritor.Name.Name} ADD COLUMN IF NOT EXISTS {coluna.ColumnName} {sql}{padrao}");
                }
        }

        /// <summary>Empties every table of the schema, for a test to start from a known state.</summary>
        public void Limpar()
        {
            using (var contexto = new BancoContexto())
            {
                var tabelas = contexto.ExecutarComando<string>($"SELECT table_name FROM information_schema.tables WHERE table_schema = '{Esquema}'").ToList();
                contexto.ExecutarComando($"TRUNCATE {string.Join(", ", tabelas)} RESTART IDENTITY");
            }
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
