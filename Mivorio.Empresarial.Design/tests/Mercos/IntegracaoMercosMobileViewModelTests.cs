using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB.Mapping;
using MercosApi;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Design.ViewModels.Mercos;
using Mivorio.MercosMobile.Enumeradores;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Mercos
{
    /// <summary>
    /// The Mercos screen runs the ticked integrations through part 034's MercosMobile against the Mercos
    /// stand-in (stubs/MercosApi) on 127.0.0.1, with the ERP side in a schema of these tests made from
    /// 034's test schema (Mercos/schema.sql).
    /// </summary>
    public sealed class IntegracaoMercosMobileViewModelTests : IDisposable
    {
        private const string Esquema = "mivorio_design_mercos";

        public IntegracaoMercosMobileViewModelTests()
        {
            // The program runs with the Brazilian culture (dates as dd/MM/yyyy).
            CultureInfo.CurrentCulture = CultureInfo.GetCultureInfo("pt-BR");
            BancoTestes.RecriarEsquema(Esquema);
            using (var contexto = NovoContexto())
            {
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mercos", "schema.sql")));
                CompletarColunasMapeadas(contexto);
            }
        }

        public void Dispose()
        {
            BancoTestes.ApagarEsquema(Esquema);
        }

        private static BancoContexto NovoContexto() => new BancoContexto(BancoTestes.Opcoes(Esquema));

        /// <summary>
        /// Adds to the schema's tables the columns their shared table classes map and schema.sql does not
        /// have, so every mapped column can be read and written (as 034's tests do).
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

        [Fact]
        public async Task IntegraOsTiposMarcadosEMostraOsErrosDeCadaUm()
        {
            using (var servidor = new MercosApiServer("app-token", "empresa-token"))
            using (var contexto = NovoContexto())
            {
                contexto.Inserir(new Empresa { Codigo = 1, Descricao = "Empresa" });
                contexto.Inserir(new Cidade { Codigo = 1, Nome = "Joinville", Uf = "SC" });
                contexto.Inserir(new Entidade { Codigo = 100, Nome = "Filial", CodigoCidade = 1, Ativo = true });
                contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, Descricao = "Matriz", CodigoEntidade = 100 });
                contexto.Inserir(new ConfiguracaoPedido { Codigo = 1, CodigoEmpresa = 1, CodigoFilial = 1, CodigoFrete = 9 });
                contexto.Inserir(new MaterialUnidade { Codigo = 1, Abreviatura = "UN", Descricao = "UNIDADE" });
                contexto.Inserir(new Material { Codigo = 1, Descricao = "Refrigerante", ValorVenda = 7.5m, CodigoUnidade = 1, CodigoNcm = "22021000", Ativo = true, IntegracaoPedidoWeb = true, DataAtualizacao = DateTime.Now });
                contexto.Inserir(new Material { Codigo = 2, Descricao = "   ", ValorVenda = 3m, CodigoUnidade = 1, CodigoNcm = "22021000", Ativo = true, IntegracaoPedidoWeb = true, DataAtualizacao = DateTime.Now });
                global::Mivorio.MercosMobile.Api.ApiBase.UrlHomologacao = servidor.UrlApi;

                // As 026 opens it from the menu Integração Mercos, with the company's mobile keys.
                var vm = new IntegracaoMercosMobileViewModel(contexto, 1, 1, 1, DateTime.Today, DateTime.Today, "app-token", "empresa-token", true);
                vm.Tipos.Single(x => x.Tipo == EnumTipoIntegracao.Produto).Selecionado = true;

                await vm.Integrar();

                // Only the ticked kind ran: the product with a name was sent, the other is the kind's one error.
                var resultado = Assert.Single(vm.Resultados);
                Assert.Equal(EnumTipoIntegracao.Produto, resultado.Tipo);
                Assert.Equal("Refrigerante", Assert.Single(servidor.Registros("produtos")).Value<string>("nome"));
                var erro = Assert.Single(resultado.Erros);
                Assert.Equal(TipoServicoIntegracao.Produto, erro.TipoServico);
                Assert.Equal(2, erro.CodigoRegistro);
                Assert.StartsWith("Concluída com 1 erro(s): ", resultado.Situacao);
                Assert.Contains("Campo: nome", resultado.Situacao);

                // Run again, a kind shows only the errors of that run: the refused product once more, not the first run's row too.
                await vm.Integrar();
                Assert.Equal(2, Assert.Single(Assert.Single(vm.Resultados).Erros).CodigoRegistro);
            }
        }
    }
}
