/*
 * Checks the search list's view model against a seeded database. The constructor clears the shared
 * test database and inserts three time-sheet entries. The test then configures the view model by
 * invoking its generic ConfigurarUserControl through reflection with the configured type. Finally
 * it drives the text filter and the selection event and checks what the list and the selection
 * hold.
 */
using System;
using System.Collections;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.ViewModels;
using MivorioEmpresarialUI.Tests.BancoDados;
using Xunit;
using Lancamento = Mivorio.Empresarial.Dominio.Entidades.TimeSheet.TimeSheet;
using LancamentoPesquisa = Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet.TimeSheet;

namespace MivorioEmpresarialUI.Tests.Pesquisa
{
    /// <summary>The search list as 026 frmPesquisa configures it (the generic ConfigurarUserControl by reflection).</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class PesquisaViewModelTests
    {
        public PesquisaViewModelTests(BancoDadosFixture banco)
        {
            // Runs before each test because the collection shares one database; without clearing,
            // rows left by other tests would change the counts asserted below.
            banco.Limpar();
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Lancamento { cdFuncionario = 5, data = new DateTime(2024, 5, 2), dsComplementar = "Visita cliente" });
                contexto.Inserir(new Lancamento { cdFuncionario = 5, data = new DateTime(2024, 5, 3), dsComplementar = "Reunião" });
                // Employee 6's entry also contains "Visita", so it is the row the configured
                // filter must keep out of the list.
                contexto.Inserir(new Lancamento { cdFuncionario = 6, data = new DateTime(2024, 5, 3), dsComplementar = "Visita interna" });
            }
        }

        [Fact]
        public void ListaFiltraEDevolveOsEscolhidos()
        {
            // The filter string restricts the list to employee 5, which is why two of the three
            // seeded rows are expected.
            var configuracao = new ConfiguracaoPesquisa(typeof(LancamentoPesquisa), typeof(Mivorio.Empresarial.Servico.TimeSheet.Timesheet), " CD_FUNCIONARIO = 5", false);
            var vm = new PesquisaViewModel();
            // The method is generic, so it is found by its parameter list and closed over
            // configuracao.tipo before being invoked on the view model.
            vm.GetType().GetMethod("ConfigurarUserControl", new[] { typeof(ConfiguracaoPesquisa) }).MakeGenericMethod(configuracao.tipo).Invoke(vm, new object[] { configuracao });

            Assert.Equal(2, vm.itens.Count);

            // Setting the text refilters the items: "visita" keeps "Visita cliente" and drops
            // "Reunião", so the match ignores case.
            vm.textoPesquisa = "visita";
            var visita = Assert.IsType<LancamentoPesquisa>(Assert.Single(vm.itens));
            Assert.Equal("Visita cliente", visita.dsComplementar);

            IList escolhidos = null;
            vm.SelectionChanged += itens => escolhidos = itens;
            // An empty selection raises no SelectionChanged, so escolhidos stays null.
            vm.Selecionar(new ArrayList());
            Assert.Null(escolhidos);

            vm.Selecionar(new ArrayList { visita });
            Assert.Same(visita, escolhidos.Cast<object>().Single());
            // The list handed to the event is the same object that becomes itensSelecionados.
            Assert.Same(escolhidos, vm.itensSelecionados);

            // Clearing the text brings back both of employee 5's rows.
            vm.textoPesquisa = "";
            Assert.Equal(2, vm.itens.Count);
        }
    }
}
