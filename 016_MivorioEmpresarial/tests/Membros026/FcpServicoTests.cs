/*
 * Checks the FCP and FCP-ST rates and amounts that FcpServico works out for an order item. The
 * checks run against state, city, customer, material, nature and order-item rows that the
 * constructor inserts after BancoMembros026.Preparar. xUnit builds a new instance for each test,
 * so every test gets its own BancoContexto, and Dispose releases it afterwards.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Fcp;
using Mivorio.Empresarial.Negocios.Fcp.Enum;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Membros026
{
    [Collection(BancoDadosColecao.Nome)]
    public class FcpServicoTests : System.IDisposable
    {
        /// <summary>
        /// One context per test instance, shared by the services the test creates and disposed in
        /// Dispose.
        /// </summary>
        private readonly BancoContexto _contexto = new BancoContexto();

        public FcpServicoTests(BancoDadosFixture banco)
        {
            BancoMembros026.Preparar(banco);
            // Customer 7901 lives in state 7901 (FCP-ST 2%); material 7901 calculates FCP-ST and has an FCP of 1.5% in
            // that state; material 7902 does not calculate FCP-ST and has its FCP rate for another state only.
            // Nature 7901 is CST 010 (FCP-ST applies), 7902 is CST 000.
            BancoServicos.Executar(@"
INSERT INTO TBL_ENDERECO_ESTADOS (CD_ESTADO, DS_UF, PR_FCP) VALUES (7901, 'ZA', 2), (7902, 'ZB', 1);
INSERT INTO TBL_ENDERECO_CIDADES (CD_CIDADE, CD_ESTADO) VALUES (7901, 7901);
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE) VALUES (7901, 7901);
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, X_CALCULA_FCP_ST) VALUES (7901, TRUE), (7902, FALSE);
INSERT INTO TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP (CD_MATERIAL, CD_UF, PR_FCP_MATERIAL) VALUES (7901, 7901, 1.5), (7902, 7902, 3);
INSERT INTO TBL_CME (CD_CME, DS_SITTRIBUTARIA) VALUES (7901, '010'), (7902, '000');
INSERT INTO TBL_PEDIDOS_ITENS (CD_PEDIDO, CD_ITEM, VL_TOTAL, VL_BASE_ICMS_SUBST) VALUES (7901, 1, 1000, 1540);");
        }

        [Fact]
        public void ItemDePedidoComSubstituicaoTemFcpDoMaterialEFcpStDoEstadoSobreABaseSt()
        {
            // Every code is 7901, so this is order 7901, item 1, for the customer in state 7901,
            // material 7901 (marked for FCP-ST) and nature 7901 (CST 010).
            var valores = new FcpServico(_contexto, 1, 79).CalcularFcpSt(7901, 1, 7901, 7901, 7901, OrigemLancamento.Pedido);

            // The material's own 1.5% rate for the customer's state is used, not the state's 2%.
            Assert.Equal(1.5m, valores.PercentualFcp);
            Assert.Equal(2m, valores.PercentualFcpSt);
            // 1.5% of the item's total of 1000 is 15.
            Assert.Equal(15m, valores.ValorFcp);
            // The state's 2% applies to the substitution base rather than the total: 1540 × 2% =
            // 30.80.
            Assert.Equal(30.80m, valores.ValorFcpSt);
        }

        [Fact]
        public void NaturezaForaDaListaOuMaterialSemMarcaNaoCalculaFcpSt()
        {
            var servico = new FcpServico(_contexto, 1, 79);

            // Each call swaps exactly one code for 7902, pointing either at the CST 000 nature or
            // at the material without the FCP-ST mark, and either change must drop the rate to
            // zero.
            Assert.Equal(0m, servico.CalcularPercentualFcpSt(7901, 7902, 7901));
            Assert.Equal(0m, servico.CalcularPercentualFcpSt(7902, 7901, 7901));
            // With the same 7901 order, the value is zero too, not only the rate.
            Assert.Equal(0m, servico.CalcularFcpSt(7901, 1, 7901, 7902, 7901, OrigemLancamento.Pedido).ValorFcpSt);
        }

        [Fact]
        public void MaterialSemAliquotaParaOEstadoDoClienteNaoTemFcp()
        {
            // Material 7902 has a rate only for state 7902, and the customer lives in 7901, so
            // there is no fallback to another state's rate.
            Assert.Equal(0m, new FcpServico(_contexto, 1, 79).CalcularPercentualFcp(7902, 7901, 7901));
        }

        public void Dispose() => _contexto.Dispose();
    }
}
