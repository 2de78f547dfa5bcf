/*
 * Tests linking purchase orders to an inbound invoice entry: consuming their open quantities,
 * setting their status from what remains, and undoing the links when the entry is cancelled. The
 * constructor creates the order tables and columns when they are missing, clears orders 8200 to
 * 8299, and seeds three orders, an older entry's links and entry 8210. Vinculos and Status read
 * the links and statuses back in a fixed order, so each assertion compares one string or array.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Compras;
using Mivorio.Empresarial.Negocios.Compras;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class OrdensCompraTests
    {
        public OrdensCompraTests(BancoDadosFixture banco)
        {
            BancoRegras026.Preparar(banco);
            // Order 8201: 10 of material 8201 (4 taken in by an older entry 8299), 5 of 8202, 1 of 8203 (not on the entry).
            // Order 8202: 3 of 8201. Order 8203: 2 of 8201, all taken in already. Entry 8210: 20 of 8201, 2 of 8202.
            BancoServicos.Executar(@"
CREATE TABLE IF NOT EXISTS TBL_COMPRAS_ORDEM_COMPRA (CD_ORDEM_COMPRA INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_COMPRAS_ORDEM_COMPRA ADD COLUMN IF NOT EXISTS CD_STATUS INTEGER, ADD COLUMN IF NOT EXISTS DT_FATURAMENTO TIMESTAMP,
    ADD COLUMN IF NOT EXISTS NR_DOCUMENTO_FATURAMENTO INTEGER;
CREATE TABLE IF NOT EXISTS TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, CD_MATERIAL INTEGER,
    NR_QUANTIDADE NUMERIC(18,4), VL_UNITARIO NUMERIC(18,4));
CREATE TABLE IF NOT EXISTS TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA (CD_ORDEM_COMPRA INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL,
    CD_LANCAMENTO_ENTRADA INTEGER NOT NULL, CD_ITEM_ENTRADA INTEGER, NR_QUANTIDADE_FATURADA NUMERIC(18,4));
ALTER TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ADD COLUMN IF NOT EXISTS NR_QUANTIDADE NUMERIC(18,4);
DELETE FROM TBL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA BETWEEN 8200 AND 8299;
DELETE FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE CD_ORDEM_COMPRA BETWEEN 8200 AND 8299;
DELETE FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA WHERE CD_ORDEM_COMPRA BETWEEN 8200 AND 8299;
INSERT INTO TBL_COMPRAS_ORDEM_COMPRA (CD_ORDEM_COMPRA, CD_STATUS) VALUES (8201, 1), (8202, 1), (8203, 1);
INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, VL_UNITARIO) VALUES
    (8201, 2, 8202, 5, 7.5), (8201, 1, 8201, 10, 2), (8201, 3, 8203, 1, NULL), (8202, 1, 8201, 3, 2), (8203, 1, 8201, 2, 2);
INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA (CD_ORDEM_COMPRA, CD_ITEM, CD_LANCAMENTO_ENTRADA, CD_ITEM_ENTRADA, NR_QUANTIDADE_FATURADA) VALUES
    (8201, 1, 8299, 8299, 4), (8203, 1, 8299, 8298, 2);
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ITEM, CD_ENTRADA, CD_MATERIAL, NR_QUANTIDADE) VALUES (8212, 8210, 8202, 2), (8211, 8210, 8201, 20);");
        }

        /// <summary>
        /// Each link prints as order/item&lt;-entry/entry item=quantity. TRIM_SCALE drops trailing
        /// zeros, so a NUMERIC 6.0000 shows as 6.
        /// </summary>
        private static string Vinculos() => string.Join(" ", BancoRegras026.Ler<string>(
            "SELECT CD_ORDEM_COMPRA || '/' || CD_ITEM || '<-' || CD_LANCAMENTO_ENTRADA || '/' || CD_ITEM_ENTRADA || '=' || TRIM_SCALE(NR_QUANTIDADE_FATURADA) " +
            "FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA WHERE CD_ORDEM_COMPRA BETWEEN 8200 AND 8299 ORDER BY CD_ORDEM_COMPRA, CD_ITEM, CD_LANCAMENTO_ENTRADA"));

        /// <summary>
        /// Statuses of orders 8201, 8202 and 8203, in that order; each is seeded as 1.
        /// </summary>
        private static int[] Status() => BancoRegras026.Ler<int>(
            "SELECT CD_STATUS FROM TBL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA BETWEEN 8200 AND 8299 ORDER BY CD_ORDEM_COMPRA").ToArray();

        [Theory]
        [InlineData(true, EStatusLancamento.FinalizadoParcial)] // consumed partially: an order with a balance left stays partially finished
        [InlineData(false, EStatusLancamento.Finalizado)]
        public void EntradaConsomeOSaldoDasOrdensEFinalizaAs(bool parcialmente, EStatusLancamento statusComSaldo)
        {
            // Worked through: 8201/1 has 10 less the 4 already taken, so it takes 6 from entry
            // item 8211, which has 20. 8201/2 wants 5 but entry item 8212 has only 2. 8202/1 takes
            // its 3 from what is left of 8211. 8201/3's material is not on the entry and 8203/1 is
            // fully taken, so neither gets a link.
            using (var contexto = new BancoContexto())
                new CompraServico(contexto, 82, 1).ConsumirOrdensCompraEmNotasCompra(8210, new List<int> { 8201, 8202, 8203 }, parcialmente, null);

            // the order item's open quantity, at most the entry item's; nothing for a material not on the entry or an item taken in already
            Assert.Equal("8201/1<-8210/8211=6 8201/1<-8299/8299=4 8201/2<-8210/8212=2 8202/1<-8210/8211=3 8203/1<-8299/8298=2", Vinculos());
            // Order 8201 still has 3 of item 2 and 1 of item 3 open, so only its status depends on
            // the partial flag. 8202 and 8203 have nothing left and end finished.
            Assert.Equal(new[] { (int)statusComSaldo, (int)EStatusLancamento.Finalizado, (int)EStatusLancamento.Finalizado }, Status());
        }

        [Fact]
        public void UmItemDaEntradaNaoDaAsOrdensMaisDoQueTem()
        {
            // Cutting entry item 8211 to 7 leaves less than orders 8201 and 8202 ask for together,
            // 6 plus 3. What 8202 receives shows the item is drawn down across orders rather than
            // given in full to each.
            BancoServicos.Executar("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET NR_QUANTIDADE = 7 WHERE CD_ENTRADA = 8210 AND CD_ITEM = 8211");
            using (var contexto = new BancoContexto())
                new CompraServico(contexto, 82, 1).ConsumirOrdensCompraEmNotasCompra(8210, new List<int> { 8201, 8202 }, true, null);

            // 6 of the 7 go to order 8201's open 6, the one left to order 8202 (3 open)
            Assert.Equal("8201/1<-8210/8211=6 8201/1<-8299/8299=4 8201/2<-8210/8212=2 8202/1<-8210/8211=1 8203/1<-8299/8298=2", Vinculos());
        }

        [Theory]
        [InlineData(EStatusLancamento.Autorizada, EStatusLancamento.Autorizada)]
        [InlineData(EStatusLancamento.Indefinido, EStatusLancamento.Finalizado)] // no status given: finished
        public void StatusPeloSaldoDaOrdem(EStatusLancamento status, EStatusLancamento statusSemSaldo)
        {
            using (var contexto = new BancoContexto())
                new CompraServico(contexto, 82, 1).AtualizarStatusConformeSaldoOrdemCompra(
                    new List<OrdemCompra> { new OrdemCompra { CodigoOrdemCompra = 8201 }, new OrdemCompra { CodigoOrdemCompra = 8203 } }, status);

            // Order 8201 still has open quantities and becomes partially finished whatever status
            // is passed. 8203 has none and takes the given status, with Indefinido turned into
            // Finalizado. 8202 is not in the list and keeps its seeded 1.
            Assert.Equal(new[] { (int)EStatusLancamento.FinalizadoParcial, 1, (int)statusSemSaldo }, Status());
        }

        [Fact]
        public void CancelarAEntradaDesfazOsVinculosEReabreAsOrdens()
        {
            using (var contexto = new BancoContexto())
            {
                var servico = new CompraServico(contexto, 82, 1);
                // Consumes first, so that cancelling has links from entry 8210 to remove.
                servico.ConsumirOrdensCompraEmNotasCompra(8210, new List<int> { 8201, 8202 }, false, null);

                servico.CancelarOrdensCompraVinculada(8210);

                // Only entry 8210's links are removed; the older entry 8299's links stay.
                Assert.Equal("8201/1<-8299/8299=4 8203/1<-8299/8298=2", Vinculos());
                // Both orders that entry 8210 touched reopen, even though 8201 still has 4 taken
                // in by entry 8299. 8203 was not involved and keeps 1.
                Assert.Equal(new[] { (int)EStatusLancamento.EmAberto, (int)EStatusLancamento.EmAberto, 1 }, Status());
                // Items come back ordered by order and then item, although the list names 8202
                // first. The NULL unit value of 8201/3 is read as 0, and an empty list yields no
                // items.
                Assert.Equal(new[] { "8201/1 8201 10 2", "8201/2 8202 5 7.5", "8201/3 8203 1 0", "8202/1 8201 3 2" },
                    servico.BuscarItensOrdensCompra(new List<int> { 8202, 8201 }).Select(i => System.FormattableString.Invariant(
                        $"{i.CodigoOrdemCompra}/{i.CodigoItem} {i.CodigoMercadoria} {i.Quantidade:0.##} {i.ValorUnitario:0.##}")));
                Assert.Empty(servico.BuscarItensOrdensCompra(new List<int>()));
            }
        }
    }
}
