/*
 * Checks FaturamentoRepositorio's removal of one origin's payments and parcels and its reading of
 * a payment method. The constructor widens the payment-method table to the FormaPagamento mapping.
 * It then seeds two orders and a service order whose codes overlap, so the tests can show a
 * removal stays inside one origin's tables and one document.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class FaturamentoRepositorioTests
    {
        public FaturamentoRepositorioTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.CompletarColunas<FormaPagamento>();
            BancoServicos.Executar(@"
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, PR_ADMINISTRADORA_TEF, X_DESCONTA_RETENCAO_PARCELAS)
    VALUES (8, 'CARTAO CREDITO', TRUE, 3.5, TRUE);
INSERT INTO TBL_PEDIDOS_PARCELAS (CD_PEDIDO, NR_PARCELA, VL_PARCELA) VALUES (1, 1, 50), (1, 2, 50), (2, 1, 80);
INSERT INTO TBL_PEDIDOS_FORMAS_PAGAMENTO (CD_LANCAMENTO, CD_FORMA_PAGAMENTO, VL_VALOR) VALUES (1, 8, 100), (2, 8, 80);
INSERT INTO TBL_ORDEM_SERVICO_PARCELAS (CD_ORDEM, NR_PARCELA, VL_PARCELA) VALUES (1, 1, 30);
INSERT INTO TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO (CD_LANCAMENTO, CD_FORMA_PAGAMENTO, VL_VALOR) VALUES (1, 8, 30);");
        }

        /// <summary>
        /// COUNT(*) yields a bigint, so it is cast to INTEGER to be read as int.
        /// </summary>
        private static int Contar(string tabela, string condicao)
        {
            using (var contexto = new BancoContexto())
                return contexto.ExecutarComando<int>($"SELECT CAST(COUNT(*) AS INTEGER) FROM {tabela} WHERE {condicao}").Single();
        }

        [Fact]
        public void RemovePagamentosEParcelasSoDoDocumentoDaOrigem()
        {
            // Order 1 and service order 1 share the code 1; removing the order's payments must
            // leave order 2's rows and the service order's parcel in place.
            new FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia).RemoverPagamentos(OrigemPagamento.Pedido, 1);

            Assert.Equal(0, Contar("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = 1"));
            Assert.Equal(0, Contar("TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_LANCAMENTO = 1"));
            Assert.Equal(1, Contar("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = 2"));
            Assert.Equal(1, Contar("TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_LANCAMENTO = 2"));
            Assert.Equal(1, Contar("TBL_ORDEM_SERVICO_PARCELAS", "CD_ORDEM = 1"));

            // The parameterless constructor works as well, and the service-order origin clears
            // TBL_ORDEM_SERVICO_PARCELAS and TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO.
            new FaturamentoRepositorio().RemoverPagamentos(OrigemPagamento.OrdemServico, 1);
            Assert.Equal(0, Contar("TBL_ORDEM_SERVICO_PARCELAS", "CD_ORDEM = 1"));
            Assert.Equal(0, Contar("TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO", "CD_LANCAMENTO = 1"));

            // An origin the method doesn't handle throws NotSupportedException instead of removing
            // nothing silently.
            Assert.Throws<NotSupportedException>(() => new FaturamentoRepositorio().RemoverPagamentos(OrigemPagamento.RecebimentoManual, 1));
        }

        [Fact]
        public void ObtemAFormaDePagamento()
        {
            var repositorio = new FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Each flag and percentage comes from its own column:
            // X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA feeds GerarContasReceberEntidadeTefNotaFiscal and
            // PR_ADMINISTRADORA_TEF feeds PercentualAdministradoraCartao; code 9 has no row and
            // gives null.
            var forma = repositorio.ObterFormaPagamento(8);
            Assert.Equal("CARTAO CREDITO", forma.Descricao);
            Assert.True(forma.GerarContasReceberEntidadeTefNotaFiscal);
            Assert.Equal(3.5m, forma.PercentualAdministradoraCartao);
            Assert.True(forma.DescontarRetencaoParcelas);
            Assert.Null(repositorio.ObterFormaPagamento(9));
        }
    }
}
