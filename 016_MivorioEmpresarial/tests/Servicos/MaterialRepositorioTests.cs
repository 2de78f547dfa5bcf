/*
 * Checks MaterialRepositorio's read of a material with its weapon-control fields and its lookup of
 * average cost per company and branch, over cost rows spread across counters, branches and
 * companies.
 */
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Materiais;
using Mivorio.Empresarial.Repositorio.Materiais;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class MaterialRepositorioTests
    {
        public MaterialRepositorioTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.CompletarColunas<Material>();
            BancoServicos.Executar(@"
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL, CD_UNIDADE, VL_VENDA, VL_VENDA_DOIS, X_CONTROLE_ESTOQUE_LOTE, CD_CONTROLE_ARMAMENTO, CD_CALIBRE)
    VALUES (5101, 'PISTOLA .380', 3, 4500, 4300, TRUE, 1, 7), (5102, 'CARTUCHO .380', 3, 5, 4.5, FALSE, 2, 7);
INSERT INTO TBL_MATERIAIS_KARDEX_CUSTO (CD_CONTADOR, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, VL_CUSTO_MEDIO) VALUES
    (1, 1, 1, 5101, 3000), (3, 1, 1, 5101, 3150.5), (2, 1, 1, 5101, 3100), (4, 1, 2, 5101, 2900), (5, 2, 1, 5101, 2800), (0, 1, 1, 5102, 9);");
        }

        [Fact]
        public void BuscaOMaterialComSeusControles()
        {
            var repositorio = new MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            var arma = repositorio.BuscarMaterial(5101);
            Assert.Equal("PISTOLA .380", arma.Descricao);
            Assert.Equal(4300m, arma.ValorVendaDois);
            Assert.True(arma.ControleEstoqueLote);
            // CD_CONTROLE_ARMAMENTO 1 reads as Arma and 2 as Municao; a code with no row gives
            // null.
            Assert.Equal(TipoControleArmamento.Arma, arma.ControleArmamento);
            Assert.Equal(7, arma.CodigoCalibre);
            Assert.Equal(TipoControleArmamento.Municao, repositorio.BuscarMaterial(5102).ControleArmamento);
            Assert.Null(repositorio.BuscarMaterial(5199));
        }

        [Fact]
        public void CustoMedioEODoUltimoMovimentoDaFilial()
        {
            var repositorio = new MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Arguments are material, company, branch. For company 1, branch 1 the row with the
            // highest counter, 3, wins, though counter 2 was inserted after it. Swapping company
            // and branch would give 2800 instead of 2900 below. Material 5102's only row has
            // counter 0 and cost 9, and 0 is expected.
            Assert.Equal(3150.5m, repositorio.BuscarCustoMedioMaterial(5101, 1, 1));
            Assert.Equal(2900m, repositorio.BuscarCustoMedioMaterial(5101, 1, 2));
            Assert.Equal(0m, repositorio.BuscarCustoMedioMaterial(5102, 1, 1));
        }
    }
}
