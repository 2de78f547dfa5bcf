/*
 * Exercises the Timesheet service on the shared test database, each test starting from a cleared
 * one. Saving inserts and then updates an entry, and reading it back joins the history
 * description. The per-employee query matches by day, and deletion reports whether a row was
 * removed. The remaining facts cover the rules the screen checks: closed periods, admin-only
 * billing changes, fixed-value contracts and the hour-detail answer.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades.TimeSheet;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using MivorioEmpresarialUI.Tests.BancoDados;
using Xunit;
using Servicos = Mivorio.Empresarial.Servico.TimeSheet;

namespace MivorioEmpresarialUI.Tests.TimeSheet
{
    /// <summary>
    /// The Timesheet service the time-sheet screen (TimeSheetViewModel) saves and reads through, and the
    /// closed-period rule it checks before saving or editing.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class TimeSheetServicoTests
    {
        /// <summary>
        /// xUnit builds a new class instance for each fact, so every test gets its own service
        /// object.
        /// </summary>
        private readonly Servicos.Timesheet servico = new Servicos.Timesheet();

        public TimeSheetServicoTests(BancoDadosFixture banco)
        {
            banco.Limpar();
        }

        [Fact]
        public void SalvaBuscaEExcluiOLancamentoComOHistorico()
        {
            var historico = new Historico { dsDescricao = "Suporte remoto" };
            // The history is saved first so that its generated id can be linked to the entry
            // through idHistorico.
            Assert.True(new Servicos.Historico().Salvar(historico));

            var lancamento = new Mivorio.Empresarial.Dominio.Entidades.TimeSheet.TimeSheet
            {
                cdEmpresa = 1, cdFilial = 1, cdFuncionario = 5, cdContrato = 9, idHistorico = historico.id,
                data = new DateTime(2024, 5, 2), hrInicio = new TimeSpan(8, 0, 0), hrFim = new TimeSpan(10, 30, 0), xFaturarHoras = true
            };
            // The first save inserts and fills id; saving the same object again with id set
            // updates it instead of adding a row.
            Assert.True(servico.Salvar(lancamento));
            Assert.NotNull(lancamento.id);

            lancamento.hrFim = new TimeSpan(11, 0, 0);
            Assert.True(servico.Salvar(lancamento));

            // Buscar fills dsHistorico from the linked history, and a null id gives null instead
            // of a lookup.
            var lido = servico.Buscar(lancamento.id);
            Assert.Equal(new TimeSpan(11, 0, 0), lido.hrFim);
            Assert.Equal("Suporte remoto", lido.dsHistorico);
            Assert.Null(servico.Buscar(null));

            // The time part is ignored: 15:00 on 2 May still finds the entry dated that day, while
            // 3 May finds nothing.
            Assert.Equal(new[] { lancamento.id }, servico.BuscarLancamentosFuncionario(1, 1, 5, new DateTime(2024, 5, 2, 15, 0, 0)).Select(l => l.id));
            Assert.Empty(servico.BuscarLancamentosFuncionario(1, 1, 5, new DateTime(2024, 5, 3)));

            // Excluir returns true when a row is removed and false once the id no longer exists.
            Assert.True(servico.Excluir(lancamento.id));
            Assert.Null(servico.Buscar(lancamento.id));
            Assert.False(servico.Excluir(lancamento.id));
        }

        [Fact]
        public void PeriodoFechadoImpedeLancamentosDeSuasDatas()
        {
            // Closes 1 to 30 April for company 1, branch 1.
            Assert.True(new Servicos.FechamentoPeriodo().Salvar(new FechamentoPeriodo { cdEmpresa = 1, cdFilial = 1, dtInicial = new DateTime(2024, 4, 1), dtFinal = new DateTime(2024, 4, 30) }));

            // A false result means the date falls in a closed period; both end days count whatever
            // the hour, while 31 March 23:00 and 1 May are outside.
            Assert.False(servico.validarLancamentoFechado(new DateTime(2024, 4, 1, 9, 0, 0)));
            Assert.False(servico.validarLancamentoFechado(new DateTime(2024, 4, 30, 18, 0, 0)));
            Assert.True(servico.validarLancamentoFechado(new DateTime(2024, 3, 31, 23, 0, 0)));
            Assert.True(servico.validarLancamentoFechado(new DateTime(2024, 5, 1)));
        }

        [Fact]
        public void SoAdministradorAlteraOFaturamento()
        {
            // Only an admin with alteration permission passes; alteration alone or a null
            // permission fails.
            Assert.True(servico.permiteAlterarFaturamento(new PermissaoUsuario { xAdmin = true, xAlterar = true }));
            Assert.False(servico.permiteAlterarFaturamento(new PermissaoUsuario { xAlterar = true }));
            Assert.False(servico.permiteAlterarFaturamento(null));
        }

        [Fact]
        public void ContratoComValorFixoNaoFaturaPorPadrao()
        {
            // Listing contract 9 in the fixed-value table turns off default billing for it; an
            // unlisted contract such as 10 is billed.
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando("INSERT INTO TBL_CONTRATOS_GESTAO_VALORES_FIXOS (CD_CONTRATO) VALUES (9)");

            Assert.False(servico.faturarContratoPorPadrao(9));
            Assert.True(servico.faturarContratoPorPadrao(10));
        }

        [Fact]
        public void DetalhamentoDeHorasPerguntaNaoFaturaOuFatura()
        {
            // The result is nullable: 0 maps to null, 2 to false and 1 to true.
            Assert.Null(servico.faturarDetalhamento(0));
            Assert.False(servico.faturarDetalhamento(2));
            Assert.True(servico.faturarDetalhamento(1));
        }
    }
}
