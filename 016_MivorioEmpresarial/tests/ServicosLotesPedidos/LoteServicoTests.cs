/*
 * Tests the lot rules of LoteServico for orders in company 73, branch 1: whether lot control
 * applies, how a quantity is spread over lots, which lot is suggested, whether a typed lot is
 * accepted, and when adding an item without stock warns or asks. The constructor seeds companies,
 * materials, CME rows, four lots and their kardex movements. Reservar adds open or finished order
 * items, which some calls subtract from lot stock. All services in a test share one context, and
 * their Confirmar and Avisar callbacks record messages into lists instead of reaching a user.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios.Estoque;
using Mivorio.Empresarial.Negocios.Fcp.Enum;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.ServicosLotesPedidos
{
    [Collection(BancoDadosColecao.Nome)]
    public class LoteServicoTests : IDisposable
    {
        /// <summary>
        /// Shared by every LoteServico the test builds, and released in Dispose, which xUnit calls
        /// after each test.
        /// </summary>
        private readonly BancoContexto _contexto = new BancoContexto();
        /// <summary>
        /// Messages passed to Confirmar; the callback always answers yes unless a test replaces it.
        /// </summary>
        private readonly List<string> _perguntas = new List<string>();
        /// <summary>
        /// Messages passed to Avisar, so a test can check that a warning happened and what it said.
        /// </summary>
        private readonly List<string> _avisos = new List<string>();

        public LoteServicoTests(BancoDadosFixture banco)
        {
            BancoServicosLotesPedidos.Preparar(banco);
            var hoje = DateTime.Today;
            // Lots of material 7301: 7301 expires in 10 days (entered 5 days ago), 7302 in 40 days (entered 30
            // days ago), 7303 expired yesterday, 7304 has no stock.
            BancoServicos.Executar($@"
INSERT INTO TBL_EMPRESAS (CD_EMPRESA, X_USA_CONTROLE_LOTES) VALUES (73, TRUE), (74, FALSE);
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, X_CONTROLE_ESTOQUE_LOTE) VALUES (7301, TRUE), (7302, FALSE);
INSERT INTO TBL_CME (CD_CME, X_ESTOQUE) VALUES (7301, FALSE), (7302, TRUE);
INSERT INTO TBL_LOTES (CD_LOTE, CD_EMPRESA, CD_FILIAL, DT_ENTRADA, DT_VENCIMENTO) VALUES
    (7301, 73, 1, '{hoje.AddDays(-5):yyyy-MM-dd}', '{hoje.AddDays(10):yyyy-MM-dd}'),
    (7302, 73, 1, '{hoje.AddDays(-30):yyyy-MM-dd}', '{hoje.AddDays(40):yyyy-MM-dd}'),
    (7303, 73, 1, '{hoje.AddDays(-60):yyyy-MM-dd}', '{hoje.AddDays(-1):yyyy-MM-dd}'),
    (7304, 73, 1, '{hoje:yyyy-MM-dd}', NULL);
INSERT INTO TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_LOTE, NR_ENTRADA, NR_SAIDA) VALUES
    (73, 1, 7301, 7301, 8, 0), (73, 1, 7301, 7301, 0, 3), (73, 1, 7301, 7302, 4, 0), (73, 1, 7301, 7303, 100, 0),
    (73, 2, 7301, 7304, 50, 0);");
        }

        public void Dispose() => _contexto.Dispose();

        /// <summary>
        /// Builds a fresh service on the shared context for the given company, branch 1 and origin
        /// Pedido; the default 73 is the company with lot control switched on.
        /// </summary>
        private LoteServico Servico(int empresa = 73)
        {
            return new LoteServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, empresa, 1, OrigemLancamento.Pedido)
            {
                Confirmar = m => { _perguntas.Add(m); return true; },
                Avisar = m => _avisos.Add(m)
            };
        }

        /// <summary>
        /// Inserts an order item that holds a quantity of a lot of material 7301 in company 73,
        /// branch 1; when finalizado is set, X_FINALIZACAO is set, and
        /// ObterEstoqueUtilizadoEmVendas then leaves the item out in the test below.
        /// </summary>
        private static void Reservar(int pedido, int lote, decimal quantidade, bool finalizado = false)
        {
            BancoServicos.Executar($"INSERT INTO SEL_PEDIDOS_ITENS (CD_PEDIDO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_LOTE, NR_QUANTIDADE, X_FINALIZACAO) " +
                                   $"VALUES ({pedido}, 73, 1, 7301, {lote}, {quantidade}, {(finalizado ? "TRUE" : "FALSE")})");
        }

        [Fact]
        public void ControleDeLoteExigeEmpresaEMaterial()
        {
            // Lot control needs both flags: company 73 and material 7301 have them; material 7302
            // lacks its flag and company 74 lacks its own, while UsarControleLoteMaterial looks at
            // the material alone.
            Assert.True(Servico().UsaControleLote(7301));
            Assert.False(Servico().UsaControleLote(7302));
            Assert.False(Servico(74).UsaControleLote(7301));
            Assert.True(Servico(74).UsarControleLoteMaterial(7301));
        }

        [Fact]
        public void DistribuiQuantidadeComecandoPeloLoteInformadoEDepoisPeloVencimento()
        {
            // The kardex leaves lot 7301 with 8 - 3 = 5 and lot 7302 with 4; lot 7303 is expired
            // and lot 7304's stock is in branch 2, so at most 9 units exist. Asked for 7 starting
            // at lot 7302, the service takes all 4 from it, then 3 of the 5 in lot 7301.
            var lotes = Servico().ObterLotesValidosConsumoDistribuidos(7302, 7301, 7, false);

            Assert.Equal(new[] { (7302, 4m), (7301, 3m) }, lotes.Select(x => (x.CodigoLote, x.NumeroEstoque)));
            Assert.All(lotes, x => Assert.Equal(7301, x.CodigoMaterial));
            // The expired lot and the other branch's stock never count, so 10 cannot be covered.
            Assert.Empty(Servico().ObterLotesValidosConsumoDistribuidos(7302, 7301, 10, false));
        }

        [Fact]
        public void VendasAbertasReduzemOsLotesQuandoPedido()
        {
            // Open order 7310 holds 2 of lot 7301; order 7311 holds 5 but is finished.
            Reservar(7310, 7301, 2);
            Reservar(7311, 7301, 5, finalizado: true);

            // Only the open reservation counts: 2, not 7.
            Assert.Equal(2m, Servico().ObterEstoqueUtilizadoEmVendas(7301, 7301, 0));
            // With the flag true, lot 7301 offers 5 - 2 = 3 and lot 7302 its 4, which covers 7
            // exactly.
            Assert.Equal(new[] { (7301, 3m), (7302, 4m) },
                Servico().ObterLotesValidosConsumoDistribuidos(7301, 7301, 7, true).Select(x => (x.CodigoLote, x.NumeroEstoque)));
            // 8 exceeds the 7 available after reservations, so nothing is returned.
            Assert.Empty(Servico().ObterLotesValidosConsumoDistribuidos(7301, 7301, 8, true));
            // With the flag false, reservations are ignored: 5 come from lot 7301, then 3 from lot
            // 7302.
            Assert.Equal(new[] { (7301, 5m), (7302, 3m) },
                Servico().ObterLotesValidosConsumoDistribuidos(7301, 7301, 8, false).Select(x => (x.CodigoLote, x.NumeroEstoque)));
        }

        [Fact]
        public void IndicaLoteConformeBuscaAutomatica()
        {
            // No setting: by expiry date, the lot expiring first.
            Assert.Equal(7301, Servico().ObterIndicacaoCodigoLote(7301, 0));
            // A quantity no lot holds whole.
            Assert.Equal(0, Servico().ObterIndicacaoCodigoLote(7301, 0, 6m));

            // From here on the suggestion follows the entry date: lot 7302 came in 30 days ago,
            // before lot 7301 at 5 days ago, so it wins even though lot 7301 expires first.
            BancoServicos.Executar("INSERT INTO TBL_NOTAS_FATURAMENTO_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, NR_BUSCAR_LOTE_AUTOMATICAMENTE) VALUES (73, 1, 1)");
            Assert.Equal(Mivorio.Empresarial.BD.Enumeradores.TipoBuscaAutomaticaLote.DataEntrada, Servico().ObterTipoBuscaLoteAutomatica());
            // By entry date, the lot that came in first.
            Assert.Equal(7302, Servico().ObterIndicacaoCodigoLote(7301, 0));

            // Open orders of other documents hold lot 7302 whole; the order's own items do not count.
            Reservar(7320, 7302, 4);
            // The 4 units of order 7320 use up lot 7302, so for order 7321 that lot offers 0 and
            // the suggestion falls to lot 7301.
            Assert.Equal(7301, Servico().ObterIndicacaoCodigoLote(7301, 7321, null, true));
            // For order 7320 itself its own reservation is not subtracted, so lot 7302 keeps 4 and
            // is suggested again.
            Assert.Equal(7302, Servico().ObterIndicacaoCodigoLote(7301, 7320, null, true));
        }

        [Fact]
        public void VerificaLoteInformado()
        {
            var mensagem = string.Empty;
            // Lot code 7399 has no TBL_LOTES row.
            Assert.False(Servico().VerificarLote(0, 7301, 7399, ref mensagem));
            Assert.Equal("Lote não localizado com esse código.", mensagem);

            // Lot 7303 expired yesterday; the message goes on with the expiry date.
            Assert.False(Servico().VerificarLote(0, 7301, 7303, ref mensagem));
            Assert.StartsWith("Lote vencido em", mensagem);

            // The 50 units of lot 7304 are in branch 2, so branch 1 has none; the next call adds
            // CME 7301, whose X_ESTOQUE is FALSE.
            Assert.False(Servico().VerificarLote(0, 7301, 7304, ref mensagem));
            Assert.Equal("Lote sem estoque disponível para o produto.", mensagem);
            // A nature that moves no stock takes the lot without stock.
            Assert.True(Servico().VerificarLote(0, 7301, 7304, ref mensagem, 7301));

            // Order 7330 holds all 4 units of lot 7302; the calls below pass CME 7302, whose
            // X_ESTOQUE is TRUE.
            Reservar(7330, 7302, 4);
            // With the last argument false, reservations are ignored and lot 7302 still shows 4.
            Assert.True(Servico().VerificarLote(7331, 7301, 7302, ref mensagem, 7302, false));
            // With it true, the 4 units of the other order are taken off, which leaves none.
            Assert.False(Servico().VerificarLote(7331, 7301, 7302, ref mensagem, 7302, true));
            // The own reservation of order 7330 is not counted against it.
            Assert.True(Servico().VerificarLote(7330, 7301, 7302, ref mensagem, 7302, true));
        }

        [Fact]
        public void InclusaoSemEstoqueConformeAlertaENatureza()
        {
            var servico = Servico();
            // Stock 5 covers quantity 5, and because CME 7301 moves no stock, even stock 0 passes;
            // neither call warns or asks.
            Assert.True(servico.MensagemInclusaoSemEstoque(false, 7301, 5, 5, 7302));
            Assert.True(servico.MensagemInclusaoSemEstoque(false, 7301, 0, 5, 7301));
            Assert.Empty(_avisos.Concat(_perguntas));

            // Stock 2 against quantity 5 with the first argument false: a warning is recorded and
            // the call returns false.
            Assert.False(servico.MensagemInclusaoSemEstoque(false, 7301, 2, 5, 7302));
            Assert.Single(_avisos);
            Assert.Contains("Estoque Disponível:   2", _avisos[0]);

            // With the first argument true the service asks instead, and the recording callback's
            // yes lets the item through.
            Assert.True(servico.MensagemInclusaoSemEstoque(true, 7301, 2, 5, 7302));
            Assert.Single(_perguntas);
            // The replacement answers no without recording anything, so the next confirmation is
            // declined and the call returns false.
            servico.Confirmar = m => false;
            Assert.False(servico.MensagemInclusaoSemEstoque(true, 7301, 2, 5, 0));

            // For orders the quantity other orders hold is taken off the stock.
            Assert.False(servico.MensagemInclusaoSemEstoquePedidos(false, 7301, 6, 5, 2, 7302));
            // The call before had 6 - 2 = 4 against 5 and failed; here 7 - 2 = 5 meets the
            // quantity exactly.
            Assert.True(servico.MensagemInclusaoSemEstoquePedidos(false, 7301, 7, 5, 2, 7302));
        }
    }
}
