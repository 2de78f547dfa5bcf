using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades.TimeSheet;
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
        private readonly Servicos.Timesheet servico = new Servicos.Timesheet();

        public TimeSheetServicoTests(BancoDadosFixture banco)
        {
            banco.Limpar();
        }

        [Fact]
        public void SalvaBuscaEExcluiOLancamentoComOHistorico()
        {
            var historico = new Historico { dsDescricao = "Suporte remoto" };
            Assert.True(new Servicos.Historico().Salvar(historico));

            var lancamento = new Mivorio.Empresarial.Dominio.Entidades.TimeSheet.TimeSheet
            {
                cdEmpresa = 1, cdFilial = 1, cdFuncionario = 5, cdContrato = 9, idHistorico = historico.id,
                data = new DateTime(2024, 5, 2), hrInicio = new TimeSpan(8, 0, 0), hrFim = new TimeSpan(10, 30, 0), xFaturarHoras = true
            };
            Assert.True(servico.Salvar(lancamento));
            Assert.NotNull(lancamento.id);

            lancamento.hrFim = new TimeSpan(11, 0, 0);
            Assert.True(servico.Salvar(lancamento));

            var lido = servico.Buscar(lancamento.id);
            Assert.Equal(new TimeSpan(11, 0, 0), lido.hrFim);
            Assert.Equal("Suporte remoto", lido.dsHistorico);
            Assert.Null(servico.Buscar(null));

            Assert.Equal(new[] { lancamento.id }, servico.BuscarLancamentosFuncionario(1, 1, 5, new DateTime(2024, 5, 2, 15, 0, 0)).Select(l => l.id));
            Assert.Empty(servico.BuscarLancamentosFuncionario(1, 1, 5, new DateTime(2024, 5, 3)));

            Assert.True(servico.Excluir(lancamento.id));
            Assert.Null(servico.Buscar(lancamento.id));
            Assert.False(servico.Excluir(lancamento.id));
        }

        [Fact]
        public void PeriodoFechadoImpedeLancamentosDeSuasDatas()
        {
            Assert.True(new Servicos.FechamentoPeriodo().Salvar(new FechamentoPeriodo { cdEmpresa = 1, cdFilial = 1, dtInicial = new DateTime(2024, 4, 1), dtFinal = new DateTime(2024, 4, 30) }));

            Assert.False(servico.validarLancamentoFechado(new DateTime(2024, 4, 1, 9, 0, 0)));
            Assert.False(servico.validarLancamentoFechado(new DateTime(2024, 4, 30, 18, 0, 0)));
            Assert.True(servico.validarLancamentoFechado(new DateTime(2024, 3, 31, 23, 0, 0)));
            Assert.True(servico.validarLancamentoFechado(new DateTime(2024, 5, 1)));
        }
    }
}
