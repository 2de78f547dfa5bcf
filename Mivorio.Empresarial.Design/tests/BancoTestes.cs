using LinqToDB;
using LinqToDB.DataProvider.PostgreSQL;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Design.Tests
{
    /// <summary>
    /// The local PostgreSQL test database (stubs/ADODB/testdb-setup.sh), each test class in a schema of its own.
    /// </summary>
    internal static class BancoTestes
    {
        public static DataOptions Opcoes(string esquema)
        {
            // The program's SQL names tables and columns without quotes (PostgreSQL folds them to lower case).
            PostgreSQLOptions.Default = PostgreSQLOptions.Default with { IdentifierQuoteMode = PostgreSQLIdentifierQuoteMode.None };
            return new DataOptions()
                .UseConnectionString("Npgsql", $"Server=127.0.0.1;Port=5432;Database=enterprise;User Id=enterprise;Password=enterprise;Search Path={esquema}")
                .UseMappingSchema(Mapeamento.Esquema);
        }

        public static void RecriarEsquema(string esquema)
        {
            using (var contexto = new BancoContexto(Opcoes("public")))
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {esquema}");
            }
        }

        public static void ApagarEsquema(string esquema)
        {
            using (var contexto = new BancoContexto(Opcoes("public")))
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {esquema} CASCADE");
        }
    }
}
