/*
 * Checks the stock service's total and minimum-stock check over the two kardex sources it reads.
 * Those sources are created here as plain tables and emptied by the constructor, so each test sees
 * only what it seeds. Services are built with 76, 1, 1 and the budget origin, matching the company
 * 76, branch 1 rows seeded, over a context the class disposes after each test.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios.Estoque;
using Mivorio.Empresarial.Negocios.Fcp.Enum;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosEstoqueTributos
{
    /// <summary>The stock views the stock service reads, as plain tables of this suite (emptied for each test).</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class EstoqueServicoTests : System.IDisposable
    {
        private readonly BancoContexto _contexto = new BancoContexto();

        public EstoqueServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.Executar(@"
CREATE TABLE IF NOT EXISTS SEL_CONSULTA_ESTOQUE_KARDEX (CD_EMPRESA INTEGER, CD_FILIAL INTEGER, CD_MATERIAL INTEGER, NR_ESTOQUE NUMERIC(18,4),
    NR_ESTOQUE_DISPONIVEL NUMERIC(18,4), NR_ESTOQUE_MINIMO NUMERIC(18,4), X_ATIVO BOOLEAN);
CREATE TABLE IF NOT EXISTS SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL (CD_EMPRESA INTEGER, CD_FILIAL INTEGER, CD_MATERIAL INTEGER, NR_ESTOQUE NUMERIC(18,4),
    NR_ESTOQUE_DISPONIVEL NUMERIC(18,4), NR_ESTOQUE_MINIMO_FILIAL NUMERIC(18,4), X_ATIVO BOOLEAN);
DELETE FROM SEL_CONSULTA_ESTOQUE_KARDEX;
DELETE FROM SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL;");
        }

        public void Dispose() => _contexto.Dispose();

        /// <summary>
        /// Builds a new service per call, all sharing the class's context.
        /// </summary>
        private EstoqueServico Servico() =>
            new EstoqueServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, 76, 1, 1, OrigemLancamento.Orcamento);

        [Fact]
        public void EstoqueTotalEDaFilialEVazioSemRegistro()
        {
            BancoServicos.Executar("INSERT INTO SEL_CONSULTA_ESTOQUE_KARDEX (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_ESTOQUE) VALUES (76, 1, 7601, 12.5), (76, 2, 7601, 99)");

            // Only the company 76, branch 1 row counts: 12.5, not 12.5 + 99. The value comes back
            // as text and is parsed for comparison.
            Assert.Equal(12.5m, decimal.Parse(Servico().ObterEstoqueTotal(7601)));
            // A material with no row gives an empty string rather than zero.
            Assert.Equal(string.Empty, Servico().ObterEstoqueTotal(7602));
        }

        [Fact]
        public void EstoqueMinimoContaSoMateriaisAtivosComMinimoAcimaDeZero()
        {
            // At the minimum but inactive, and below a zero minimum: no warning.
            BancoServicos.Executar(@"INSERT INTO SEL_CONSULTA_ESTOQUE_KARDEX (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, X_ATIVO) VALUES
    (76, 1, 7601, 5, 5, FALSE), (76, 1, 7602, -1, 0, TRUE), (76, 1, 7603, 6, 5, TRUE)");
            // Material 7603 is active but has 6 available over its minimum of 5, so none of the
            // three rows qualifies.
            Assert.False(Servico().ExisteEstoqueMinimo());

            // At the branch's minimum.
            BancoServicos.Executar(@"INSERT INTO SEL_CONSULTA_ESTOQUE_KARDEX_MINIMO_FILIAL (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO_FILIAL, X_ATIVO) VALUES
    (76, 2, 7603, 3, 3, TRUE)");
            // The branch-minimum table is read as well: 3 available against a branch minimum of 3
            // counts, so equality already triggers the warning.
            Assert.True(Servico().ExisteEstoqueMinimo());
        }
    }
}
