/*
 * Helpers that set up the shared test database for the business-service suites. Preparar resets it
 * and reloads the service tables, and CompletarColunas widens a table to an entity's mapping.
 * Executar runs raw SQL, and each call gets its own short-lived BancoContexto.
 */
using System;
using System.IO;
using System.Linq;
using Mivorio.Empresarial.BD;
using MivorioEmpresarial.Tests.BancoDados;

namespace MivorioEmpresarial.Tests.Servicos
{
    /// <summary>The tables the business services read (Servicos/servicos.sql), emptied for each test.</summary>
    public static class BancoServicos
    {
        public static void Preparar(BancoDadosFixture banco)
        {
            banco.Limpar();
            Executar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Servicos", "servicos.sql")));
        }

        /// <summary>Adds to T's table every column T maps, so whole rows of T can be read.</summary>
        public static void CompletarColunas<T>()
        {
            var descritor = Mapeamento.Esquema.GetEntityDescriptor(typeof(T));
            var colunas = descritor.Columns.Select(c =>
            {
                var tipo = Nullable.GetUnderlyingType(c.MemberType) ?? c.MemberType;
                // Nullable value types and strings become nullable columns. Other types get NOT
                // NULL with a default, so adding the column to a table that already has rows
                // succeeds and inserts that omit it still work. For example, int? gives INTEGER,
                // int gives INTEGER NOT NULL DEFAULT 0, and any type not listed, enums included,
                // falls to INTEGER.
                var obrigatorio = tipo == c.MemberType && tipo != typeof(string);
                var sql = tipo == typeof(bool) ? "BOOLEAN"
                    : tipo == typeof(string) ? "VARCHAR(200)"
                    : tipo == typeof(decimal) || tipo == typeof(double) ? "NUMERIC(18,4)"
                    : tipo == typeof(DateTime) ? "TIMESTAMP"
                    : "INTEGER";
                var padrao = !obrigatorio ? "" : tipo == typeof(bool) ? " NOT NULL DEFAULT FALSE" : tipo == typeof(DateTime) ? " NOT NULL DEFAULT CURRENT_TIMESTAMP" : " NOT NULL DEFAULT 0";
                return $"ADD COLUMN IF NOT EXISTS {c.ColumnName} {sql}{padrao}";
            });
            Executar($"ALTER TABLE {descritor.Name.Name} {string.Join(", ", colunas)}");
        }

        public static void Executar(string comando)
        {
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando(comando);
        }
    }
}
