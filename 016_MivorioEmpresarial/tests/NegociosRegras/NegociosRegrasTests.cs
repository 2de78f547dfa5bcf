/*
 * Drives three business services against prepared data and checks their observable results. A
 * public-sector company reworded by AdequacaoRamoAtividadeServico, a proration model rebalanced by
 * ModeloRateioServico, and an NF-e status reply parsed from a file by
 * RetornoConsultaNfeConversaoServico.
 */
using System.IO;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Contabilidade;
using Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade;
using Mivorio.Empresarial.Negocios.Faturamento.NotaVenda;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.NegociosRegras
{
    /// <summary>Rules of the business services 026 calls: public-sector terms, equal apportionment shares, the NF-e query answer.</summary>
    [Collection(BancoDadosColecao.Nome)]
    public class NegociosRegrasTests
    {
        /// <summary>
        /// The constructor creates the proration item table if it is missing and deletes models
        /// 7600–7699 so each run starts from no items. It also adds company 7601 with activity
        /// branch 3 and company 7602 with branch 0.
        /// </summary>
        public NegociosRegrasTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.Executar(@"
CREATE TABLE IF NOT EXISTS TBL_CONTABIL_MODELO_RATEIO_ITENS (CD_MODELO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, NR_PERCENTUAL NUMERIC(18,4));
DELETE FROM TBL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO BETWEEN 7600 AND 7699;
INSERT INTO TBL_EMPRESAS (CD_EMPRESA, DS_EMPRESA, CD_RAMO_ATIVIDADE) VALUES (7601, 'Prefeitura', 3), (7602, 'Loja', 0);");
        }

        [Fact]
        public void EmpresaDoSetorPublicoTrocaOsTermosDeCompra()
        {
            using (var contexto = new BancoContexto())
            {
                var publica = new AdequacaoRamoAtividadeServico(contexto, 7601);
                var loja = new AdequacaoRamoAtividadeServico(contexto, 7602);

                // Company 7601 (branch 3) has an adjustment and company 7602 (branch 0) has none.
                Assert.True(publica.ExisteAdequacao());
                // "Recibo" becomes "Ordem de Pagamento" and "Ordem de Compra" becomes "Nota de
                // Empenho"; the rest of the sentence is kept.
                Assert.Equal("Nenhuma Ordem de Pagamento da Nota de Empenho.", publica.FormatarMensagemRamoAtividade("Nenhuma Recibo da Ordem de Compra."));
                Assert.False(loja.ExisteAdequacao());
                // Without an adjustment the message comes back unchanged.
                Assert.Equal("Ordem de Compra", loja.FormatarMensagemRamoAtividade("Ordem de Compra"));
            }
        }

        [Fact]
        public void ItensDoModeloDeRateioRecebemPartesIguaisQueSomamCem()
        {
            BancoServicos.Executar("INSERT INTO TBL_CONTABIL_MODELO_RATEIO_ITENS (CD_MODELO, CD_ITEM, NR_PERCENTUAL) VALUES (7601, 1, 50), (7601, 2, 50), (7601, 3, 0), (7602, 1, 10)");

            // Rebalances only model 7601, whose three items start at 50, 50 and 0.
            new ModeloRateioServico().AtualizaPorcentagemItensModeloRateio(7601);

            using (var contexto = new BancoContexto())
            {
                var partes = contexto.ExecutarComando<decimal>("SELECT NR_PERCENTUAL FROM TBL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO = 7601 ORDER BY CD_ITEM").ToArray();
                // 100 / 3 rounds to 33.3333 at four decimals, and the last item takes the
                // remainder 100 − 66.6666 = 33.3334, so the shares add up to exactly 100.
                Assert.Equal(new[] { 33.3333m, 33.3333m, 33.3334m }, partes);
                // Model 7602 is not touched and keeps its 10.
                Assert.Equal(10m, contexto.ExecutarComando<decimal>("SELECT NR_PERCENTUAL FROM TBL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO = 7602").Single());
            }
        }

        [Fact]
        public void RespostaDaConsultaDeNfeTrazOProtocoloAutorizado()
        {
            // ParsearArquivo takes a path, so the reply is written to a temporary file.
            var arquivo = Path.GetTempFileName();
            File.WriteAllText(arquivo,
                "<retConsSitNFe xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"4.00\"><tpAmb>2</tpAmb><verAplic>GO-4.0</verAplic><cStat>100</cStat>" +
                "<xMotivo>Autorizado o uso da NF-e</xMotivo><protNFe versao=\"4.00\"><infProt><tpAmb>2</tpAmb><verAplic>GO-4.1</verAplic><chNFe>52000</chNFe>" +
                "<dhRecbto>2025-03-10T14:05:06-03:00</dhRecbto><nProt>152250000012345</nProt><digVal>abc=</digVal><cStat>100</cStat>" +
                "<xMotivo>Autorizado o uso da NF-e</xMotivo></infProt></protNFe></retConsSitNFe>");
            try
            {
                var retorno = RetornoConsultaNfeConversaoServico.ParsearArquivo(arquivo);

                // The status, environment and application version come from the infProt block,
                // whose verAplic differs from the outer one, not from the envelope.
                Assert.Equal("100", retorno.CodigoStatus);
                Assert.Equal("2", retorno.TpAmb);
                Assert.Equal("GO-4.1", retorno.VerAplic);
                Assert.Equal("152250000012345", retorno.NumeroProtocolo);
                Assert.Equal("abc=", retorno.DigVal);
                // The receipt timestamp is expected as its own wall-clock time in "yyyy-MM-dd
                // HH:mm:ss" form, with the offset dropped and no conversion to another zone.
                Assert.Equal("2025-03-10 14:05:06", retorno.DtProtocolo);
            }
            finally
            {
                // Deleted in finally so a failed assertion does not leave the temporary file
                // behind.
                File.Delete(arquivo);
            }
        }
    }
}
