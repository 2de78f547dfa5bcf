/*
 * Tests the cash-closing and cash-history view models on a schema rebuilt for each test from
 * Financeiro/schema.sql, plus three HistoricoCaixa rows: user 1 has one closed register and one
 * open register, and user 2 has one open register. Each view model is built with the repository,
 * user, company and branch, then activated through IActivate before the tests read it. Caixas
 * reads every register in code order, so indices 0 to 2 match the order of the inserts.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa;
using Mivorio.Empresarial.Entities.Financeiro;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Financeiro
{
    /// <summary>
    /// The cash closing and the cash history on the local PostgreSQL test database, opened as 026 opens them
    /// (the repository, the user, company and branch), and activated as the window manager does.
    /// </summary>
    public sealed class CaixaViewModelsTests : IDisposable
    {
        private const string Esquema = "mivorio_design_caixa";
        /// <summary>
        /// Field initializers run before the constructor body, so this repository exists before the
        /// schema is recreated; the tests use it only afterwards.
        /// </summary>
        private readonly IRepositorioBase _repositorio = new RepositorioBase(BancoTestes.Opcoes(Esquema));

        public CaixaViewModelsTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
            {
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Financeiro", "schema.sql")));
                // Ana: an older closed register and the open one; Bia: an open register of her own.
                contexto.Insert(new HistoricoCaixa { CodigoUsuario = 1, DataAbertura = new DateTime(2026, 12, 1, 8, 0, 0), DataFechamento = new DateTime(2026, 12, 1, 18, 0, 0), ValorAbertura = 50m, ValorFechamento = 320m });
                // With no DataFechamento, this row is user 1's open register, with an opening
                // value of 100.
                contexto.Insert(new HistoricoCaixa { CodigoUsuario = 1, DataAbertura = new DateTime(2026, 12, 14, 8, 0, 0), ValorAbertura = 100m });
                contexto.Insert(new HistoricoCaixa { CodigoUsuario = 2, DataAbertura = new DateTime(2026, 12, 14, 9, 0, 0), ValorAbertura = 80m });
            }
        }

        public void Dispose() => BancoTestes.ApagarEsquema(Esquema);

        private HistoricoCaixa[] Caixas()
        {
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                return contexto.GetTable<HistoricoCaixa>().OrderBy(c => c.Codigo).ToArray();
        }

        [Fact]
        public async Task FechamentoFechaOCaixaAbertoDoUsuarioComOValorInformado()
        {
            var vm = new FechamentoCaixaViewModel(_repositorio, 1, 1, 1);
            await ((IActivate)vm).ActivateAsync();

            // The closing value starts equal to the open register's opening value of 100.
            Assert.Equal(100m, vm.ValorFechamento);
            vm.ValorFechamento = 455.30m;
            Assert.True(await vm.FecharCaixa());

            var caixas = Caixas();
            Assert.NotNull(caixas[1].DataFechamento);
            // Index 1 is the register that was open for user 1.
            Assert.Equal(455.30m, caixas[1].ValorFechamento);
            // The older register and the other user's open one stay as they were.
            Assert.Equal(320m, caixas[0].ValorFechamento);
            Assert.Null(caixas[2].DataFechamento);
            Assert.False(vm.GeraSuprimento);

            // Closed, the register is no longer the open one.
            var outra = new FechamentoCaixaViewModel(_repositorio, 1, 1, 1);
            await ((IActivate)outra).ActivateAsync();
            // A new view model finds no open register, and FecharCaixa then refuses.
            Assert.Null(outra.CaixaAberto);
            Assert.False(await outra.FecharCaixa());
        }

        [Fact]
        public async Task FechamentoSemContaCaixaOuSemCaixaAbertoNaoFechaNada()
        {
            // User 3 has no cash account in the script's data, so activation finds no register and
            // sets a message that mentions the account.
            var semConta = new FechamentoCaixaViewModel(_repositorio, 3, 1, 1);
            await ((IActivate)semConta).ActivateAsync();
            Assert.Null(semConta.CaixaAberto);
            Assert.Contains("conta caixa", semConta.Mensagem);
            Assert.False(await semConta.FecharCaixa());

            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                contexto.GetTable<HistoricoCaixa>().Where(c => c.CodigoUsuario == 2).Set(c => c.DataFechamento, DateTime.Now).Update();
            var semCaixa = new FechamentoCaixaViewModel(_repositorio, 2, 1, 1);
            await ((IActivate)semCaixa).ActivateAsync();
            Assert.Null(semCaixa.CaixaAberto);
            Assert.Contains("Caixa em Aberto", semCaixa.Mensagem);
            Assert.False(await semCaixa.FecharCaixa());

            // The register closed directly still has ValorFechamento 0, so neither refused call
            // wrote a value.
            Assert.Equal(0m, Caixas()[2].ValorFechamento);
        }

        [Fact]
        public async Task HistoricoListaOsCaixasComOOperadorDoMaisRecenteAoMaisAntigo()
        {
            var vm = new HistoricoCaixaViewModel(_repositorio, 1, 1, 1);
            await ((IActivate)vm).ActivateAsync();

            // Most recent opening first: user 2's register opened an hour after user 1's open
            // register on the same day, and user 1's older register comes last; Operador is the
            // user's name from the user table.
            Assert.Equal(new[] { "BIA", "ANA", "ANA" }, vm.Caixas.Select(c => c.Operador).ToArray());
            // Aberto is true for the two registers that have no DataFechamento.
            Assert.Equal(new[] { true, true, false }, vm.Caixas.Select(c => c.Aberto).ToArray());
            // The oldest register, last in the list, keeps its closing value.
            Assert.Equal(320m, vm.Caixas[2].ValorFechamento);
        }
    }
}
