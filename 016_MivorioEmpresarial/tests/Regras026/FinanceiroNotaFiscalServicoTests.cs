/*
 * Checks that deleting an invoice's financial entries is refused when any of its receivables has a
 * settlement. The constructor seeds receivables 8211 and 8212 for invoice 8201 and 8213 for
 * invoice 8202, plus one settlement on 8212 and one on a receivable that does not exist. The test
 * expects TituloBaixadoExcecao and no rows removed.
 */
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Negocios.Financeiro;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class FinanceiroNotaFiscalServicoTests : IClassFixture<EsquemaDbo>
    {
        public FinanceiroNotaFiscalServicoTests(BancoDadosFixture banco, EsquemaDbo dbo)
        {
            BancoRegras026.Preparar(banco);
            dbo.Limpar();
            // Invoice 8201's receivables 8211 and 8212; 8212 has a settlement.
            BancoServicos.Executar(@"
INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO, CD_NOTA_FATURAMENTO) VALUES (8211, 8201), (8212, 8201), (8213, 8202);
INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA) VALUES (8211, 1), (8212, 1), (8213, 1);
INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_BAIXA, CD_LANCAMENTO) VALUES (1, 8212), (2, 8299);");
        }

        [Fact]
        public void FinanceiroComTituloBaixadoNaoEhExcluido()
        {
            var erro = Assert.Throws<TituloBaixadoExcecao>(() => new FinanceiroNotaFiscalServico(null, 8201).ExcluirLancamentosFinanceiro());

            Assert.Equal("O lançamento 8201 possui títulos a receber baixados; estorne as baixas antes de excluir o financeiro.", erro.Message);
            // Both counts stay at 3, so the unsettled 8211 and invoice 8202's rows are kept as
            // well: the refusal comes before any row is deleted.
            Assert.Equal(3, BancoRegras026.Ler<int>("SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")[0]);
            Assert.Equal(3, BancoRegras026.Ler<int>("SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER")[0]);
        }
    }
}
