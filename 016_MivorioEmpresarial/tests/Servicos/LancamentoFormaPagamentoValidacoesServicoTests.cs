/*
 * Checks LancamentoFormaPagamentoValidacoesServico on a new order. It covers whether the chosen
 * payment method exists and is authorized for the customer, and what the service returns about it.
 * It also covers how a method with discount rows clears the typed discount, and when parcels must
 * be recalculated. Validar builds the same order every time, changing only the method, customer,
 * logged user, branch or discount, so each assertion varies one input.
 */
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Mivorio.Empresarial.Entities.Faturamento.Parametros;
using Mivorio.Empresarial.Negocios.Faturamento;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class LancamentoFormaPagamentoValidacoesServicoTests
    {
        /// <summary>
        /// Customer 500 has its own list of authorized methods (1 and 2) and customer 501 has none.
        /// User 20 is a salesperson tied to entity 900, whose list holds method 3; user 21 is not a
        /// salesperson.
        /// </summary>
        private const int Cliente = 500, ClienteSemLista = 501, EntidadeVendedor = 900, Vendedor = 20;

        public LancamentoFormaPagamentoValidacoesServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.Executar($@"
INSERT INTO TBL_USUARIOS (CD_CODUSUARIO, DS_LOGIN, X_VENDEDOR, CD_ENTIDADE) VALUES ({Vendedor}, 'VENDEDOR', TRUE, {EntidadeVendedor}), (21, 'ESCRITORIO', FALSE, NULL);
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CARTEIRA, NR_METODO_INDICE_VENDA, PR_INDICE_VENDA, X_VERIFICA_PARCELAS, CD_TIPO_PAGAMENTO) VALUES
    (1, 'A VISTA', NULL, 0, 0, FALSE, 0), (2, '30/60 DIAS', 4, 1, 2.5, TRUE, 1), (3, 'BOLETO 28', NULL, 0, 0, FALSE, 1);
INSERT INTO SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS (CD_ENTIDADE, CD_ITEM, CD_FORMA_PAGAMENTO, X_VENDEDOR) VALUES
    ({Cliente}, 1, 1, FALSE), ({Cliente}, 2, 2, FALSE), ({EntidadeVendedor}, 1, 3, TRUE);
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS (CD_FORMA_PAGAMENTO, CD_ITEM) VALUES (1, 1), (1, 2);
INSERT INTO TBL_FINANCEIRO_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, NR_METODO_RECALCULAR_PARCELAS) VALUES (1, 1, 2), (1, 2, 1);");
        }

        /// <summary>
        /// Defaults are customer 500, non-salesperson user 21, branch 1 and a typed discount of 10
        /// on 200 of materials.
        /// </summary>
        private static RetornoValidacaoFormaPagamento Validar(int formaPagamento, int entidade = Cliente, int usuario = 21, int filial = 1, decimal desconto = 10)
        {
            var pedido = new Pedido
            {
                Codigo = 0, CodigoEmpresa = 1, CodigoFilial = filial, CodigoEntidade = entidade,
                CodigoFormaPagamento = formaPagamento, ValorMateriais = 200, ValorDesconto = desconto, PercentualDesconto = 5
            };
            var servico = new LancamentoFormaPagamentoValidacoesServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.Pedido, pedido);
            return servico.ValidarFormaPagamentoLancamento(new RetornoValidacaoFormaPagamento
            {
                Lancamento = pedido, OrigemPagamento = OrigemPagamento.PedidoFaturamento,
                CodigoUsuarioLogado = usuario, Operacao = OperacaoLancamento.Inclusao
            });
        }

        [Fact]
        public void FormaAutorizadaDevolveSeusDadosEODescontoDigitado()
        {
            var retorno = Validar(2);

            Assert.Equal("30/60 DIAS", retorno.FormaPagamento.Descricao);
            Assert.Equal(4, retorno.FormaPagamento.CodigoCarteira);
            Assert.Equal(1, retorno.FormaPagamento.MetodoIndiceVenda);
            Assert.Equal(2.5m, retorno.FormaPagamento.PercentualIndiceVenda);
            Assert.Equal(10m, retorno.Lancamento.ValorDesconto);
            // Method 2 has no discount rows, so the typed discount of 10 is kept and item
            // discounts stay open.
            Assert.Equal(0, retorno.UtilizaDescontoFormaPagamento);
            Assert.True(retorno.HabilitarDescontoItem);
        }

        [Fact]
        public void FormaInexistenteOuNaoAutorizadaERecusada()
        {
            // Code 99 has no row; method 3 exists but isn't on customer 500's list.
            Assert.Equal("Nenhuma Forma de Pagamento com este Código", Assert.Throws<ValidarFormaPagamentoExcecao>(() => Validar(99)).Message);
            Assert.Equal("Forma de Pagamento não Autorizada para a Entidade Atual!", Assert.Throws<ValidarFormaPagamentoExcecao>(() => Validar(3)).Message);
        }

        [Fact]
        public void ClienteSemListaSegueAListaDoVendedorLogado()
        {
            // With no list of its own, customer 501 gets the list of the logged salesperson's
            // entity 900, so method 3 passes and method 2 is refused. With user 21, who isn't a
            // salesperson, method 2 is accepted.
            Assert.Equal("BOLETO 28", Validar(3, ClienteSemLista, Vendedor).FormaPagamento.Descricao);
            Assert.Throws<ValidarFormaPagamentoExcecao>(() => Validar(2, ClienteSemLista, Vendedor));
            Assert.Equal("30/60 DIAS", Validar(2, ClienteSemLista, usuario: 21).FormaPagamento.Descricao);
        }

        [Fact]
        public void FormaComFaixasDeDescontoZeraODescontoEFechaODoItem()
        {
            var retorno = Validar(1);

            // Method 1 has two discount rows; it reports 2 here where method 2 reported 0, and
            // both the typed value and the percentage are zeroed.
            Assert.Equal(2, retorno.UtilizaDescontoFormaPagamento);
            Assert.False(retorno.HabilitarDescontoItem);
            Assert.Equal(0m, retorno.Lancamento.ValorDesconto);
            Assert.Equal(0m, retorno.Lancamento.PercentualDesconto);
        }

        [Fact]
        public void RecalculoDasParcelasSegueOMetodoDaFilialEAForma()
        {
            // Branch 1 is configured with method 2 and branch 2 with method 1. On branch 1 the
            // result follows the payment method: method 2, which checks parcels, recalculates and
            // method 1 doesn't. On branch 2 even method 1 recalculates, and branch 9 has no
            // configuration row, so nothing is recalculated.
            Assert.True(Validar(2).RecalcularParcelas);
            Assert.False(Validar(1).RecalcularParcelas);
            Assert.True(Validar(1, filial: 2).RecalcularParcelas);
            Assert.False(Validar(2, filial: 9).RecalcularParcelas);
        }
    }
}
