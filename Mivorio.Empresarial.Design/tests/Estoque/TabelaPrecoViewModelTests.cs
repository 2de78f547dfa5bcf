/*
 * Exercises TabelaPrecoViewModel for company 1, branch 1 over a schema rebuilt for each test from
 * Estoque/schema.sql. One context lives as long as the test instance; it runs the script, is
 * shared with the view model, and is disposed before the schema is dropped. Abrir activates the
 * view model through Caliburn.Micro's IActivate before the tests read its lists.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Design.ViewModels.Estoque.TabelaPreco;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Estoque
{
    /// <summary>The price tables of company 1, branch 1, on the local PostgreSQL test database.</summary>
    public sealed class TabelaPrecoViewModelTests : IDisposable
    {
        private const string Esquema = "mivorio_design_tabela_preco";
        private readonly BancoContexto _contexto;

        public TabelaPrecoViewModelTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            _contexto = new BancoContexto(BancoTestes.Opcoes(Esquema));
            _contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Estoque", "schema.sql")));
        }

        public void Dispose()
        {
            // The context is disposed first so its connection is closed before the schema is
            // dropped.
            _contexto.Dispose();
            BancoTestes.ApagarEsquema(Esquema);
        }

        private async Task<TabelaPrecoViewModel> Abrir()
        {
            var vm = new TabelaPrecoViewModel(_contexto, 1, 1);
            await ((IActivate)vm).ActivateAsync();
            return vm;
        }

        [Fact]
        public async Task IncluirProdutoNaTabelaDaFilialComOPrecoDeVendaENumeroSeguinte()
        {
            var vm = await Abrir();
            Assert.Equal(new[] { "SERVIÇOS", "VAREJO" }, vm.Tabelas.Select(t => t.Descricao).ToArray());

            vm.TabelaSelecionada = vm.Tabelas.Single(t => t.Codigo == 1);
            // Choosing a table loads that table's items, and table 1 starts with one.
            Assert.Single(vm.Itens);

            // With no price given, product 200 enters at its sale price of 12.9, which the
            // assertion below checks.
            Assert.True(vm.IncluirProduto(200));
            Assert.True(vm.IncluirProduto(100, 0.55m));

            // New items take the next NumeroItem after the existing one, in the order they were
            // added.
            Assert.Equal(new[] { 1, 2, 3 }, vm.Itens.Select(i => i.NumeroItem).ToArray());
            var porca = vm.Itens[1];
            Assert.Equal((200, "PORCA", "CX", 12.9m), (porca.CodigoMaterial, porca.Descricao, porca.Unidade, porca.ValorUnitario.Value));
            // An explicit price replaces the sale price.
            Assert.Equal(0.55m, vm.Itens[2].ValorUnitario);
        }

        [Fact]
        public async Task ProdutoDeOutraFilialOuServicoForaDaTabelaDeServicosNaoEntra()
        {
            var vm = await Abrir();
            // With no table selected, the product is refused and the message asks for a selection.
            Assert.False(vm.IncluirProduto(100));
            Assert.Contains("Selecione", vm.Mensagem);

            vm.TabelaSelecionada = vm.Tabelas.Single(t => t.Codigo == 1);
            // Both codes are refused in table 1 with the same not-found message, although product
            // 400 is accepted in table 3 below.
            Assert.False(vm.IncluirProduto(300));
            Assert.False(vm.IncluirProduto(400));
            Assert.Equal("Nenhum Produto com este Código.", vm.Mensagem);
            Assert.Single(vm.Itens);

            vm.TabelaSelecionada = vm.Tabelas.Single(t => t.Codigo == 3);
            Assert.True(vm.IncluirProduto(400));
            // The item takes product 400's sale price of 80.
            Assert.Equal(80m, vm.Itens.Single().ValorUnitario);
        }
    }
}
