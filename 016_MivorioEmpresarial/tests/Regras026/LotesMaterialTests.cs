using System.Linq;
using Mivorio.Empresarial.Repositorio.Materiais;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using MivorioEmpresarial.Tests.ServicosLotesPedidos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class LotesMaterialTests
    {
        public LotesMaterialTests(BancoDadosFixture banco)
        {
            BancoServicosLotesPedidos.Preparar(banco);
            BancoRegras026.Preparar(banco);
            // Branch 1 of company 82: lot 8201 holds 5 of material 8201, lot 8202 holds 9, lot 8203 is used up, lot 8204 holds another material;
            // lot 8205 holds 20 in another branch.
            BancoServicos.Executar(@"
DELETE FROM TBL_LOTES WHERE CD_LOTE BETWEEN 8200 AND 8299;
DELETE FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE CD_EMPRESA = 82;
INSERT INTO TBL_LOTES (CD_LOTE, CD_EMPRESA, CD_FILIAL, DS_LOTE) VALUES (8201, 82, 1, 'L-A'), (8202, 82, 1, 'L-B'), (8203, 82, 1, 'L-C'), (8204, 82, 1, 'L-D'), (8205, 82, 2, 'L-E');
INSERT INTO TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_LOTE, NR_ENTRADA, NR_SAIDA) VALUES
    (82, 1, 8201, 8201, 10, 0), (82, 1, 8201, 8201, 0, 5), (82, 1, 8201, 8202, 9, 0), (82, 1, 8201, 8203, 4, 4), (82, 1, 8202, 8204, 50, 0), (82, 2, 8201, 8205, 20, 0);");
        }

        [Theory]
        [InlineData(8201, 1, 8202)] // the lot holding most of the material
        [InlineData(8202, 1, 8204)]
        [InlineData(8201, 3, 0)]    // no lot of the branch holds it
        [InlineData(8203, 1, 0)]
        public void LotePadraoEhODeMaiorSaldoNaFilial(int material, int filial, int lote)
        {
            Assert.Equal(lote, new MaterialRepositorio(null).OterCodigoLotePadraoMaterial(material, 82, filial));
        }

        [Theory]
        [InlineData("", "8201 L-A")]          // the first registered lot with stock
        [InlineData("8201", "8202 L-B")]      // unless it is taken
        [InlineData(" 8201, x ,8202", null)] // none left
        public void LoteMaisAntigoComSaldoForaDosIndisponiveis(string indisponiveis, string lote)
        {
            var lotes = new MaterialRepositorio(null).BuscarLoteComCadastroMaisAntigo(1, 82, indisponiveis, 8201);

            Assert.Equal(lote, lotes == null ? null : string.Join("|", lotes.Select(l => $"{l.CD_LOTE} {l.DS_LOTE}")));
        }
    }
}
