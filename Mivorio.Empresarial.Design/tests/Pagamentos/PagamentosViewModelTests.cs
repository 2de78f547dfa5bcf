/*
 * Each test opens an order's payment view model on a freshly built schema and checks both the view
 * model's own state and the instalment rows it writes. The constructor recreates the schema and
 * runs Pagamentos/schema.sql, and Dispose drops the schema again. xUnit builds a new instance of
 * the class for every test, so each Fact starts from the rows the script inserts. Abrir creates
 * and activates the view model, and Parcelas reads an order's stored instalments straight from
 * TBL_PEDIDOS_PARCELAS through a separate context.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Design.ViewModels;
using Mivorio.Empresarial.Entities.Faturamento;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.Pagamentos
{
    /// <summary>
    /// The payment screen of an order, opened as 026's order screen opens it, on the "Empresarial" entry of
    /// the tests' App.config (the local PostgreSQL test database, schema mivorio_design_pagamentos).
    /// </summary>
    public sealed class PagamentosViewModelTests : IDisposable
    {
        private const string Esquema = "mivorio_design_pagamentos";

        public PagamentosViewModelTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pagamentos", "schema.sql")));
        }

        public void Dispose() => BancoTestes.ApagarEsquema(Esquema);

        /// <summary>
        /// Ordered by NR_PARCELA so the returned array can be compared position by position with
        /// the expected instalment values.
        /// </summary>
        private static decimal[] Parcelas(int pedido)
        {
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                return contexto.ExecutarComando<decimal>($"SELECT VL_PARCELA FROM TBL_PEDIDOS_PARCELAS WHERE CD_PEDIDO = {pedido} ORDER BY NR_PARCELA").ToArray();
        }

        private static async Task<PagamentosViewModel> Abrir(int pedido, bool permitirAlterar)
        {
            var vm = new PagamentosViewModel(OrigemPagamento.Pedido, 1, 1, pedido, 9, RepositorioBaseEmpresarial.ObterInstancia, permitirAlterar);
            // Activation goes through Caliburn.Micro's IActivate, as a conductor does when it
            // shows the screen; the tests read Pagamentos and ValorRestante only after this.
            await ((IActivate)vm).ActivateAsync();
            return vm;
        }

        [Fact]
        public async Task PagamentosDividemOTotalDoPedidoEmParcelasDosPrazos()
        {
            var vm = await Abrir(7001, true);
            Assert.Empty(vm.Pagamentos);
            Assert.Equal(100m, vm.ValorRestante);

            Assert.True(vm.AdicionarPagamento(33, 5, 40m));
            // More than the total still holds is refused.
            Assert.False(vm.AdicionarPagamento(30, 4, 70m));
            Assert.True(vm.AdicionarPagamento(30, 4, 60m));

            Assert.Equal(new[] { 40m, 60m }, vm.Pagamentos.Select(p => p.Valor).ToArray());
            Assert.Equal(0m, vm.ValorRestante);
            // The first payment's 40 stays one instalment, and the second payment's 60 becomes
            // three instalments of 20.
            Assert.Equal(new[] { 40m, 20m, 20m, 20m }, Parcelas(7001));

            // Deleting the first payment gives its 40 back to ValorRestante and removes its
            // instalment row.
            Assert.True(vm.ExcluirPagamento(vm.Pagamentos[0].Codigo));
            Assert.Equal(40m, vm.ValorRestante);
            Assert.Equal(new[] { 20m, 20m, 20m }, Parcelas(7001));
        }

        [Fact]
        public async Task SemPermissaoOuParcelaAbaixoDoMinimoNaoFicaPagamento()
        {
            var somenteLeitura = await Abrir(7001, false);
            Assert.False(somenteLeitura.GerarPagamentoAutomaticamente());
            Assert.Contains("permissão", somenteLeitura.Mensagem);
            Assert.Empty(Parcelas(7001));

            // 100 in three instalments of 33.33 is below the term's minimum of 50.
            var vm = await Abrir(7002, true);
            Assert.False(vm.GerarPagamentoAutomaticamente());
            // Dots become commas so the check holds whichever decimal separator the current
            // culture uses when it formats the minimum.
            Assert.Contains("50,00", vm.Mensagem.Replace('.', ','));
            Assert.Empty(vm.Pagamentos);
            Assert.Empty(Parcelas(7002));
        }
    }
}
