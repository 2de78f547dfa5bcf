/*
 * Tests the quantity discount by material subgroup that PedidoServico applies to order 7301, and
 * also its volume update and order lookup. The constructor turns the discount on in configuration
 * 73. It puts materials 7301 and 7302 in subgroup 7301, which has a 10% range and a 15% range,
 * puts material 7303 in subgroup 7302, and seeds three items. After each service call, Descontos
 * reads the resulting percentage and value of every item straight from the table.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios.Faturamento;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    [Collection(BancoDadosColecao.Nome)]
    public class PedidoServicoTests
    {
        public PedidoServicoTests(BancoDadosFixture banco)
        {
            BancoServicosLotesPedidos.Preparar(banco);
            // Subgroup 7301: 10% from 10 to 19 units, 15% from 20 up; material 7303 is of another subgroup.
            BancoServicos.Executar(@"
INSERT INTO TBL_CONFIGURACOES_PADRAO_SISTEMA (CD_CONFIGURACAO, X_UTILIZAR_DESCONTO_QUANTIDADE) VALUES (73, TRUE);
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, CD_SUBGRUPO) VALUES (7301, 7301), (7302, 7301), (7303, 7302);
INSERT INTO TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE (CD_SUBGRUPO, CD_ITEM, NR_QUANTIDADE, NR_QUANTIDADE_FINAL, PR_DESCONTO) VALUES
    (7301, 1, 10, 19.9999, 10), (7301, 2, 20, 999999, 15);
INSERT INTO TBL_PEDIDOS (CD_PEDIDO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_FORMA_PAGAMENTO, NR_QUANTIDADE) VALUES (7301, 73, 1, 5, 2, 1);
INSERT INTO TBL_PEDIDOS_ITENS (CD_PEDIDO, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, PC_DESCONTO, VL_DESCONTO) VALUES
    (7301, 1, 7301, 6, 10, 0, 0), (7301, 2, 7302, 5, 3.33, 0, 0), (7301, 3, 7303, 50, 1, 2, 1);");
        }

        /// <summary>
        /// Opens its own context and returns item, percentage and value in CD_ITEM order, matching
        /// the expected arrays.
        /// </summary>
        private static (int Item, decimal Percentual, decimal Desconto)[] Descontos()
        {
            using (var contexto = new BancoContexto())
                return contexto.ExecutarComando<ItemLido>("SELECT CD_ITEM AS Item, PC_DESCONTO AS Percentual, VL_DESCONTO AS Desconto FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = 7301 ORDER BY CD_ITEM")
                               .Select(x => (x.Item, x.Percentual, x.Desconto)).ToArray();
        }

        /// <summary>
        /// Receives the aliased columns of the query in Descontos by property name.
        /// </summary>
        public class ItemLido
        {
            public int Item { get; set; }
            public decimal Percentual { get; set; }
            public decimal Desconto { get; set; }
        }

        /// <summary>
        /// Every call builds a new service over a new BancoContexto.
        /// </summary>
        private static PedidoServico Servico() => new PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, new BancoContexto());

        [Fact]
        public void SubgrupoRecebeDescontoDaFaixaDaSomaDasQuantidades()
        {
            // Items 1 and 2 total 6 + 5 = 11 units, inside the 10 to 19.9999 range. 10% of 6 x 10
            // is 6.00, and 10% of 5 x 3.33 = 16.65 is 1.665, read back as 1.67.
            Servico().ValidarDescontoQuantidadeSubGrupo(7301, 7302);

            // 6 + 5 = 11 units of the subgroup: 10% on both items; the other subgroup's item keeps its own.
            Assert.Equal(new[] { (1, 10m, 6.00m), (2, 10m, 1.67m), (3, 2m, 1m) }, Descontos());
        }

        [Fact]
        public void RemoverItemRefazODescontoDoSubgrupo()
        {
            // Item 1 goes to 16 units, so the subgroup holds 16 + 5 = 21 and reaches the 15%
            // range: 15% of 16 x 10 gives 24.00.
            BancoServicos.Executar("UPDATE TBL_PEDIDOS_ITENS SET NR_QUANTIDADE = 16 WHERE CD_PEDIDO = 7301 AND CD_ITEM = 1");
            Servico().RecalcularDescontoQuantidadeSubGrupoItensNota(7301);
            Assert.Equal((1, 15m, 24.00m), Descontos()[0]);

            // Removing item 2 (material 7302) leaves 16 units in the subgroup, back in the 10%
            // range: 10% of 160 gives 16.00; item 3 keeps its 2% and 1.
            Servico().RemoverItemPedido(7301, 2, 7302);

            // 16 units left: back to the 10% range.
            Assert.Equal(new[] { (1, 10m, 16.00m), (3, 2m, 1m) }, Descontos());
        }

        [Fact]
        public void SemDescontoPorQuantidadeNoSistemaNadaMuda()
        {
            // With X_UTILIZAR_DESCONTO_QUANTIDADE off, the recalculation leaves the seeded zeros
            // on items 1 and 2, even though together they reach 11 units.
            BancoServicos.Executar("UPDATE TBL_CONFIGURACOES_PADRAO_SISTEMA SET X_UTILIZAR_DESCONTO_QUANTIDADE = FALSE WHERE CD_CONFIGURACAO = 73");

            Servico().RecalcularDescontoQuantidadeSubGrupoItensNota(7301);

            Assert.Equal(new[] { (1, 0m, 0m), (2, 0m, 0m), (3, 2m, 1m) }, Descontos());
        }

        [Fact]
        public void VolumesDoPedido()
        {
            // Order 7301 was seeded with NR_QUANTIDADE 1; this call for company 73, branch 1 sets
            // it to 4.
            Servico().AtualizarQuantidadeVolume(7301, 73, 1, 4);

            var pedido = Servico().BuscarPedido(7301);
            Assert.Equal(4m, pedido.NumeroQuantidade);
            // The payment form keeps its seeded value.
            Assert.Equal(2, pedido.CodigoFormaPagamento);
            // An order code with no row gives null.
            Assert.Null(Servico().BuscarPedido(7399));
        }
    }
}
