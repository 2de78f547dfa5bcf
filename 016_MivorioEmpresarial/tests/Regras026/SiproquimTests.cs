/*
 * Checks the SIPROQUIM classification and export steps against a seeded database. It covers how
 * production orders are typed from the controlled flag of their products and consumed materials,
 * and how a sale or entry note is judged for controlled items, carrier operation and freight
 * responsibility. It also checks what is written to the order-type, international-storage and
 * storage tables. Each test builds its service objects on the rows inserted by the constructor,
 * all coded 8201-8204, and reads results back with queries limited to codes 8200-8299.
 */
using System.Linq;
using Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum;
using Mivorio.Empresarial.Entities.Faturamento.NotaCompra;
using Mivorio.Empresarial.Entities.Faturamento.NotaFiscal;
using Mivorio.Empresarial.Negocios.Exportacoes.Siproquin;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    /// <summary>
    /// Sharing the database collection keeps these tests from running in parallel with the other
    /// classes that write to the same database.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class SiproquimTests
    {
        /// <summary>
        /// xUnit builds a new instance for every test, so the preparation and the inserts below run
        /// again before each one.
        /// </summary>
        public SiproquimTests(BancoDadosFixture banco)
        {
            BancoRegras026.Preparar(banco);
            // Materials 8201-8203 controlled, 8204-8206 not. Order 8201 consumes only controlled items, order 8202 mixes them, order 8203 only uncontrolled ones.
            // Sales note 8201 (carrier 8201, freight on the recipient) carries a controlled item; sales note 8202 and entry note 8203 only uncontrolled ones;
            // entry note 8204 a controlled one, with carrier 8202 and freight on the sender.
            BancoServicos.Executar(@"
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, X_CONTROLADO) VALUES (8201, 1), (8202, 1), (8203, 1), (8204, 0), (8205, NULL), (8206, 0);
INSERT INTO TBL_ORDEM_PRODUCAO_CONSUMO (CD_ENTRADA, CD_MATERIAL) VALUES (8201, 8201), (8201, 8202), (8202, 8201), (8202, 8205), (8203, 8205);
INSERT INTO TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA, CD_MATERIAL) VALUES (8201, 8203), (8201, 8204), (8202, 8203), (8202, 8206), (8203, 8206), (8203, 8202);
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, NR_OPERACAO_TRANSPORTE) VALUES (8201, 2), (8202, NULL), (8203, 1);
INSERT INTO TBL_ENTIDADES_ENDERECO_ENTREGA (CD_ENTIDADE, CD_ITEM) VALUES (8203, 1);
INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_NATUREZA, CD_TRANSPORTADOR, NR_MODALIDADE_FRETE) VALUES (8201, 5102, 8201, 1), (8202, 5101, NULL, 0);
INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM, CD_MATERIAL) VALUES (8201, 1, 8204), (8201, 2, 8202), (8202, 1, 8204);
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_LANCAMENTO, CD_ENTRADA, CD_NATUREZA, CD_TRANSPORTADOR, NR_MODALIDADE_FRETE) VALUES (8203, 8203, 1102, NULL, NULL), (8204, 8204, 1101, 8202, 0);
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ITEM, CD_ENTRADA, CD_MATERIAL) VALUES (8201, 8203, 8205), (8202, 8204, 8206), (8203, 8204, 8201);");
        }

        [Fact]
        public void TipoDaOrdemPeloControleDoProdutoEDosItensConsumidos()
        {
            // Each service is built with a null first argument and an order code, and its three
            // classification lists are read right after construction with no further call.
            var ordem1 = new ValidacaoTipoProdutoServico(null, 8201);
            var ordem2 = new ValidacaoTipoProdutoServico(null, 8202);
            var ordem3 = new ValidacaoTipoProdutoServico(null, 8203);

            // controlled product of controlled items: production; uncontrolled product of controlled items: transformation
            Assert.Equal(new[] { 8203 }, ordem1.listaProducao);
            Assert.Equal(new[] { 8204 }, ordem1.listaTransformacao);
            Assert.Empty(ordem1.listaFabricacao);
            // controlled product with an uncontrolled item (unset counts as uncontrolled): fabrication
            Assert.Equal(new[] { 8203 }, ordem2.listaFabricacao);
            // Product 8206 is uncontrolled and its order also consumes an unset material, yet it
            // still counts as transformation, so one controlled consumed item is enough.
            Assert.Equal(new[] { 8206 }, ordem2.listaTransformacao);
            Assert.Empty(ordem2.listaProducao);
            // no controlled item: a controlled product is a fabrication, an uncontrolled one none of them
            Assert.Equal(new[] { 8202 }, ordem3.listaFabricacao);
            // Concat lets one assertion check that both the transformation and the production
            // lists are empty.
            Assert.Empty(ordem3.listaTransformacao.Concat(ordem3.listaProducao));
        }

        [Fact]
        public void TipoGravadoEhODaListaESubstituiOAnterior()
        {
            // This row gives product 8203 of order 8202 type 1 before the service runs, so the
            // test can see it replaced.
            BancoServicos.Executar("INSERT INTO TBL_ORDEM_PRODUCAO_TIPO_SIPROQUIM (CD_ENTRADA, CD_MATERIAL, NR_TIPO) VALUES (8202, 8203, 1)");
            var ordem = new ValidacaoTipoProdutoServico(null, 8202);

            // Writing the fabrication list stores 8203 with type 3. The expected rows hold no
            // "8202 8203 1", so the earlier row for the same order and material is replaced, not
            // kept beside it.
            ordem.InserirTipoOrdemProducao(8202, ordem.listaFabricacao);
            // The transformation list writes type 2 for 8206 and leaves the fabrication row of the
            // same order in place.
            ordem.InserirTipoOrdemProducao(8202, ordem.listaTransformacao);
            var ordem1 = new ValidacaoTipoProdutoServico(null, 8201);
            // The production list writes type 1, so the three lists map to 1 (production), 2
            // (transformation) and 3 (fabrication).
            ordem1.InserirTipoOrdemProducao(8201, ordem1.listaProducao);

            // ORDER BY 1 sorts the concatenated text, and the BETWEEN filter keeps rows with other
            // test codes out of the comparison.
            Assert.Equal(new[] { "8201 8203 1", "8202 8203 3", "8202 8206 2" }, BancoRegras026.Ler<string>(
                "SELECT CD_ENTRADA || ' ' || CD_MATERIAL || ' ' || NR_TIPO FROM TBL_ORDEM_PRODUCAO_TIPO_SIPROQUIM WHERE CD_ENTRADA BETWEEN 8200 AND 8299 ORDER BY 1"));
        }

        [Theory]
        [InlineData("8201", TipoNota.Saida, true)]
        [InlineData("8202", TipoNota.Saida, false)]
        [InlineData("8203", TipoNota.Entrada, false)]
        [InlineData("8204", TipoNota.Entrada, true)]
        public void NotaComProdutoControlado(string nota, TipoNota tipo, bool controlado)
        {
            // The third and fourth arguments end up in the company and branch columns, as the 82/1
            // and 82/3 rows checked further down show. Note 8201 holds one uncontrolled and one
            // controlled material and gives true, so a single controlled item is enough. Entry
            // note 8203 holds only material 8205, whose flag is unset, and gives false.
            Assert.Equal(controlado, new ValidacaoArmazenamentoInternacionalServico(null, nota, 82, 1, tipo).VerificarExisteItensNota());
        }

        [Theory]
        [InlineData("8201", TipoNota.Saida, "1, 2", true)]   // the carrier's operation is one of the given ones
        [InlineData("8201", TipoNota.Saida, "1,3", false)]
        [InlineData("8202", TipoNota.Saida, "1,2", false)]   // no carrier
        [InlineData("8204", TipoNota.Entrada, "1,2", false)] // carrier with no operation
        public void TransportadorNacionalPelaOperacaoDeTransporte(string nota, TipoNota tipo, string operacoes, bool valido)
        {
            // The carrier's operation number is looked up in the comma-separated list. Carrier
            // 8201 has operation 2, so "1, 2" passes despite the space after the comma, and "1,3"
            // does not.
            Assert.Equal(valido, new ValidacaoArmazenamentoInternacionalServico(null, nota, 82, 1, tipo).ValidarTransportadorNacional(operacoes));
        }

        [Theory]
        [InlineData("8201", TipoNota.Saida, ResponsavelTransporte.EmpresaDestino)]
        [InlineData("8202", TipoNota.Saida, ResponsavelTransporte.EmpresaOrigem)]
        [InlineData("8203", TipoNota.Entrada, ResponsavelTransporte.EmpresaOrigem)]
        public void ResponsavelPeloTransporteSegueAModalidadeDoFrete(string nota, TipoNota tipo, ResponsavelTransporte responsavel)
        {
            // Freight modality 1 on sales note 8201 gives the destination company. Modality 0 on
            // note 8202 and an unset modality on entry note 8203 both give the origin company.
            Assert.Equal(responsavel, new ValidacaoArmazenamentoInternacionalServico(null, nota, 82, 1, tipo).AlterarArmazenamentoInternacional());
        }

        [Fact]
        public void TransportadorEEnderecoInternacionaisNaTabelaDaNota()
        {
            var entrada = new ValidacaoArmazenamentoInternacionalServico(null, "8203", 82, 3, TipoNota.Entrada);
            var saida = new ValidacaoArmazenamentoInternacionalServico(null, "8202", 82, 1, TipoNota.Saida);

            // The carrier is written onto each note, and the later ValidarTransportadorNacional
            // calls read it back from there. Entry note 8203 had no carrier, and only carrier 8203
            // has operation 1.
            entrada.AlterarTransportadorInternacional("8203");
            saida.AlterarTransportadorInternacional("8201");
            // Entity 8203 has a delivery address item and entity 8201 has none.
            Assert.True(entrada.VerificarExisteEnderecosEntregaVinculadosEntidade("8203"));
            Assert.False(entrada.VerificarExisteEnderecosEntregaVinculadosEntidade("8201"));
            entrada.InserirDadosEnderecoEntregaInternacional("1");
            // The second address item for the same entry note replaces the first, leaving one row
            // with item 2.
            entrada.InserirDadosEnderecoEntregaInternacional("2");
            saida.InserirDadosEnderecoEntregaInternacional("1");

            Assert.True(entrada.ValidarTransportadorNacional("1"));
            Assert.True(saida.ValidarTransportadorNacional("2"));
            // DS_ORIGEM is S for the sale and E for the entry, and the company and branch come
            // from each service's constructor.
            Assert.Equal(new[] { "8202 S 82/1 1", "8203 E 82/3 2" }, BancoRegras026.Ler<string>(
                "SELECT CD_LANCAMENTO || ' ' || DS_ORIGEM || ' ' || CD_EMPRESA || '/' || CD_FILIAL || ' ' || CD_ITEM_ENDERECO_ENTREGA " +
                "FROM TBL_SIPROQUIM_ARMAZENAMENTO_INTERNACIONAL WHERE CD_LANCAMENTO BETWEEN 8200 AND 8299 ORDER BY 1"));
        }

        [Fact]
        public void ArmazenamentoComANaturezaDaNotaDeEntradaOuDeVenda()
        {
            var armazenamento = new ArmazenamentoServico(null);

            // The entry note's nature is fetched before it is written, and the stored row carries
            // that nature, 1101.
            armazenamento.ObterNaturezaNfOutraNotas(new NotaCompra { Codigo = 8204 });
            armazenamento.GravarArmazenamentoNf(new NotaCompra { Codigo = 8204 }, 12, true);
            // A second write for the same note replaces the first, so only storage address 13 and
            // false remain.
            armazenamento.GravarArmazenamentoNf(new NotaCompra { Codigo = 8204 }, 13, false);
            armazenamento.ObterNaturezaNfOutraNotas(new NotaFiscal { Codigo = 8201 });
            // For the sales note, the row gets origin S and the note's nature 5102.
            armazenamento.GravarArmazenamentoNf(new NotaFiscal { Codigo = 8201 }, 14, false);

            Assert.Equal(new[] { "8201 S 5102 14 false", "8204 E 1101 13 false" }, BancoRegras026.Ler<string>(
                "SELECT CD_LANCAMENTO || ' ' || DS_ORIGEM || ' ' || CD_NATUREZA || ' ' || CD_ENDERECO_ARMAZENAGEM || ' ' || X_PROPRIA_FILIAL " +
                "FROM TBL_SIPROQUIM_ARMAZENAMENTO WHERE CD_LANCAMENTO BETWEEN 8200 AND 8299 ORDER BY 1"));
        }
    }
}
