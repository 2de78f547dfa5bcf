/*
 * Checks the issue date that LancamentoServico offers when a payable title is copied, using the
 * accounting periods of the title's branch: today when that period is open, an exception when it
 * is closed. The periods are built around today's date, so they cover the run date whenever the
 * tests run.
 */
using System;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Negocios.Faturamento;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    /// <summary>The payable bill the copy screen passes as the document type (TBL_FINANCEIRO_TITULOS_APAGAR).</summary>
    public class TituloPagar
    {
    }

    [Collection(BancoDadosColecao.Nome)]
    public class LancamentoServicoTests
    {
        public LancamentoServicoTests(BancoDadosFixture banco)
        {
            BancoServicosLotesPedidos.Preparar(banco);
            // One reference day for every window, so all the periods in the setup agree with each
            // other.
            var hoje = DateTime.Today;
            BancoServicos.Executar($@"
INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL) VALUES (7301, 73, 1), (7302, 73, 2);
INSERT INTO TBL_CONFIGURACOES_PERIODO_CONTABIL (CD_EMPRESA, CD_FILIAL, DT_INICIO, DT_FIM, X_PERIODO_FECHADO) VALUES
    (73, 1, '{hoje.AddDays(-3):yyyy-MM-dd}', '{hoje.AddDays(3):yyyy-MM-dd}', TRUE),
    (73, 2, '{hoje.AddDays(-3):yyyy-MM-dd}', '{hoje.AddDays(3):yyyy-MM-dd}', FALSE),
    (73, 2, '{hoje.AddMonths(-2):yyyy-MM-dd}', '{hoje.AddMonths(-1):yyyy-MM-dd}', TRUE);");
        }

        [Fact]
        public void CopiaRecebeDataDeHojeForaDePeriodoFechado()
        {
            // Title 7302 is in branch 2, whose period around today is open; branch 2's closed
            // period ended a month ago and does not apply.
            var data = new LancamentoServico<TituloPagar>(RepositorioBaseEmpresarial.ObterInstancia, 7302).RetornarDataEmissaoConformePeriodoContabil();

            Assert.Equal(DateTime.Today, data);
        }

        [Fact]
        public void PeriodoFechadoDaFilialDoDocumentoImpedeACopia()
        {
            // Title 7301 is in branch 1, whose period around today is closed.
            var servico = new LancamentoServico<TituloPagar>(RepositorioBaseEmpresarial.ObterInstancia, 7301);

            var erro = Assert.Throws<PeriodoContabilFechadoExcecao>(() => servico.RetornarDataEmissaoConformePeriodoContabil());
            Assert.Contains("Período Contábil/Fiscal Fechado", erro.Message);
        }
    }
}
