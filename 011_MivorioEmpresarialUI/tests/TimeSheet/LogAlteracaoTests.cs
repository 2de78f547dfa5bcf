using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Servico;
using MivorioEmpresarialUI.Tests.BancoDados;
using Xunit;
using Lancamento = Mivorio.Empresarial.Dominio.Entidades.TimeSheet.TimeSheet;

namespace MivorioEmpresarialUI.Tests.TimeSheet
{
    /// <summary>The field-level audit a screen writes after saving (BaseViewModel.CreateLog).</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class LogAlteracaoTests
    {
        public LogAlteracaoTests(BancoDadosFixture banco)
        {
            banco.Limpar();
        }

        private static Log[] Logs()
        {
            using (var contexto = new BancoContexto())
                return contexto.BuscarTodosRegistros<Log>().OrderBy(l => l.dsCampo).ToArray();
        }

        [Fact]
        public void GravaUmaLinhaPorCampoAlterado()
        {
            var anterior = new Lancamento { id = 42, cdFuncionario = 5, hrFim = new TimeSpan(10, 0, 0), dsComplementar = null, cdUsuario = 1, dtAtualizacao = new DateTime(2024, 1, 1) };
            var atual = new Lancamento { id = 42, cdFuncionario = 5, hrFim = new TimeSpan(11, 0, 0), dsComplementar = "visita", cdUsuario = 2, dtAtualizacao = new DateTime(2024, 1, 2) };

            Assert.True(new LogAlteracao().CriarLog(atual, anterior, 7));

            // Unchanged fields and the audit fields (user, update date) are not logged; null to a value is.
            var logs = Logs();
            Assert.Equal(new[] { ("DS_COMPLEMENTAR", null, "visita"), ("HR_FIM", "10:00:00", "11:00:00") }, logs.Select(l => (l.dsCampo, l.dsDadosAnteriores, l.dsDadosAtuais)));
            Assert.All(logs, l => Assert.Equal((7, 42, "TBL_TIMESHEET"), (l.cdUsuario, l.cdChaveTabela, l.dsTabela)));
        }

        [Fact]
        public void SemLeituraAnteriorOuSemChaveNadaEGravado()
        {
            var novo = new Lancamento { cdFuncionario = 5 };
            Assert.True(new LogAlteracao().CriarLog(novo, null, 7));

            // A new record (no key yet) compared with a snapshot: the key cast fails and nothing is written.
            Assert.False(new LogAlteracao().CriarLog(novo, new Lancamento(), 7));

            // A class with no table mapping.
            Assert.False(new LogAlteracao().CriarLog(new object(), new object(), 7));
            Assert.Empty(Logs());
        }
    }
}
