/*
 * Checks the commission search over receipts for company 1, branch 1 on a schema rebuilt for each
 * test from Financeiro/schema.sql. The view model receives both a repository and the context kept
 * by the test, both pointing at that schema, and Pesquisar reads the period and seller filters
 * from its own properties.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Design.ViewModels.Financeiro.Comissoes;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Financeiro
{
    /// <summary>The commissions by receipt of company 1, branch 1, on the local PostgreSQL test database.</summary>
    public sealed class ComissoesViewModelTests : IDisposable
    {
        private const string Esquema = "mivorio_design_comissoes";
        private readonly BancoContexto _contexto;

        public ComissoesViewModelTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            _contexto = new BancoContexto(BancoTestes.Opcoes(Esquema));
            _contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Financeiro", "schema.sql")));
        }

        public void Dispose()
        {
            _contexto.Dispose();
            BancoTestes.ApagarEsquema(Esquema);
        }

        [Fact]
        public void ComissoesDosRecebimentosDoPeriodoDaFilialPorVendedor()
        {
            var vm = new ComissoesViewModel(new RepositorioBase(BancoTestes.Opcoes(Esquema)), _contexto, 1, 1)
            {
                DataInicial = new DateTime(2026, 11, 1),
                DataFinal = new DateTime(2026, 11, 30)
            };

            vm.Pesquisar();
            // The last day counts whole; December, branch 2 and company 2 stay out.
            Assert.Equal(new[] { 10.00m, 5.01m, 2.50m }, vm.Comissoes.Select(c => c.ValorComissao).ToArray());
            // ValorTotal is the sum of the listed commissions: 10.00 + 5.01 + 2.50 = 17.51.
            Assert.Equal(17.51m, vm.ValorTotal);

            // Setting a seller narrows the same period to that seller's commissions, and seller 8
            // has the one worth 2.50.
            vm.CodigoVendedor = 8;
            vm.Pesquisar();
            Assert.Equal(2.50m, Assert.Single(vm.Comissoes).ValorComissao);
        }
    }
}
