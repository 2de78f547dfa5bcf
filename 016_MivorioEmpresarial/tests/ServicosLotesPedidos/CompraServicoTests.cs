/*
 * Exercises CompraServico for company 73, branch 1: finding the last purchase of a material, and
 * telling whether the serial numbers of an entry were later sold. The constructor makes sure the
 * entry, entry-item and both serial-number tables exist. It then clears codes 7300-7399 and
 * reinserts three entries, four items and the serial rows, so the tests read a known set however
 * often they run against the shared database.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Negocios.Compras;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    [Collection(BancoDadosColecao.Nome)]
    public class CompraServicoTests
    {
        public CompraServicoTests(BancoDadosFixture banco)
        {
            BancoServicosLotesPedidos.Preparar(banco);
            // The tables are created only when absent, so they keep rows between runs; that is why
            // the 7300-7399 rows are deleted before the inserts, which would otherwise hit the
            // CD_LANCAMENTO and CD_ITEM primary keys.
            BancoServicos.Executar("CREATE TABLE IF NOT EXISTS TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_LANCAMENTO INTEGER NOT NULL PRIMARY KEY); " +
                                   "CREATE TABLE IF NOT EXISTS TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ITEM INTEGER NOT NULL PRIMARY KEY);");
            BancoServicos.CompletarColunas<NotaCompra>();
            BancoServicos.CompletarColunas<NotaCompraItens>();
            // Entries of material 7301: 7301 (Jan) and 7302 (Mar) in branch 1, 7303 (May) in branch 2.
            BancoServicos.Executar(@"
DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_LANCAMENTO BETWEEN 7300 AND 7399;
DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_LANCAMENTO BETWEEN 7300 AND 7399;
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_ORDEM_COMPRA) VALUES
    (7301, 73, 1, '2026-01-05', NULL), (7302, 73, 1, '2026-03-05', 44), (7303, 73, 2, '2026-05-05', NULL);
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ITEM, CD_LANCAMENTO, CD_MATERIAL, VL_UNITARIO, NR_ALIQUOTA_ICMS) VALUES
    (7301, 7301, 7301, 10, 12), (7302, 7302, 7301, 11, 18), (7303, 7302, 7302, 99, 0), (7304, 7303, 7301, 12, 7);
CREATE TABLE IF NOT EXISTS TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE (CD_ENTRADA INTEGER NOT NULL, CD_MATERIAL INTEGER NOT NULL, DS_NR_SERIE VARCHAR(60) NOT NULL);
CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE (CD_LANCAMENTO INTEGER NOT NULL, CD_MATERIAL INTEGER NOT NULL, DS_NR_SERIE VARCHAR(60) NOT NULL);
DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE WHERE CD_ENTRADA BETWEEN 7300 AND 7399;
DELETE FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE CD_LANCAMENTO BETWEEN 7300 AND 7399;
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE (CD_ENTRADA, CD_MATERIAL, DS_NR_SERIE) VALUES
    (7301, 7301, 'A-1'), (7301, 7301, 'A-2'), (7302, 7301, 'B-1');
INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE (CD_LANCAMENTO, CD_MATERIAL, DS_NR_SERIE) VALUES (7350, 7301, 'A-2'), (7351, 7302, 'B-1');");
        }

        [Fact]
        public void UltimaCompraDoMaterialNaFilial()
        {
            using (var contexto = new BancoContexto())
            {
                // Company 73 and branch 1 limit which entries count.
                var servico = new CompraServico(contexto, 73, 1);

                // Material 7301 came in at 10 in entry 7301 and at 11 in the later entry 7302,
                // both in branch 1; entry 7303 at 12 is newer but belongs to branch 2, so 11 is
                // expected.
                var item = servico.ObterUltimaCompraMaterial(7301);
                Assert.Equal(11m, item.ValorUnitario);
                // The returned item's CodigoEntrada leads back to entry 7302, the only entry
                // seeded with a CD_ORDEM_COMPRA (44).
                Assert.Equal(44, servico.ObterNotaCompra(item.CodigoEntrada).CodigoOrdemCompra);
                // No entry item holds material 7399, so the result is null.
                Assert.Null(servico.ObterUltimaCompraMaterial(7399));
            }
        }

        [Fact]
        public void EntradaComNumeroDeSerieJaVendidoNaoPodeSerCancelada()
        {
            using (var contexto = new BancoContexto())
            {
                var servico = new CompraServico(contexto, 73, 1);

                // Entry 7301 brought in A-1 and A-2 of material 7301, and billing note 7350 sold
                // A-2 of that same material, so a sale is found.
                Assert.True(servico.BuscaRelacaoDeEntradaComVendaPorNumeroSerie(7301));
                // B-1 went out, but as another material.
                Assert.False(servico.BuscaRelacaoDeEntradaComVendaPorNumeroSerie(7302));
            }
        }
    }
}
