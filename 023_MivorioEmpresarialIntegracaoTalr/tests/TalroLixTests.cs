/*
 * Tests for the duty-free sales integration. Each test registers a traveller on the fake
 * government gateway held by the shared fixture, then drives the API and the service classes:
 * sale, quota lookup, delivery, cancellation, partial return, dollar rate and resending. Results
 * are checked three ways: the returned values, the rows read back from the fixture database, and
 * the message boxes recorded by CaixasDeMensagem. The fixture and its database live across tests,
 * so every test uses its own CPF and its own CD_LANCAMENTO codes (20, 21, 30, 31, 40, 50, 51) so
 * tests never see each other's data.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Excecoes;
using Mivorio.Empresarial.IntegracaoTalroLix.Parametros;
using Mivorio.Empresarial.IntegracaoTalroLix.Servicos;
using Xunit;

namespace MivorioEmpresarialIntegracaoTalr.Tests
{
    /// <summary>
    /// Every test in this collection gets the same fixture instance, and xUnit does not run them in
    /// parallel with each other, so rows and gateway registrations from one test are still there
    /// for the next.
    /// </summary>
    [Collection(TalroLixColecao.Nome)]
    public class TalroLixTests
    {
        /// <summary>
        /// User code passed to every service class constructed below.
        /// </summary>
        private const int Usuario = 7;
        private readonly TalroLixFixture _f;

        public TalroLixTests(TalroLixFixture fixture)
        {
            _f = fixture;
        }

        /// <summary>
        /// Builds a traveller identified by CPF, using that same string as the document number,
        /// with origin country 105 and document type 1.
        /// </summary>
        private static ViajanteParametro Nacional(string cpf) =>
            new ViajanteParametro { CPF = cpf, Documento = new DocumentoViajante { CodigoPaisOrigem = 105, CodigoTipo = 1, Numero = cpf } };

        /// <summary>
        /// Produtos is params, so a call that lists no products sends an empty list; the
        /// cancellation test relies on this for its second sale.
        /// </summary>
        private static ParametrosVenda Venda(ViajanteParametro viajante, decimal cotacao, decimal nacionais, decimal importados, params Produto[] produtos) =>
            new ParametrosVenda { Cliente = viajante, ValorDolarUtilizado = cotacao, ValorTotalItensNacionais = nacionais, ValorTotalItensImportados = importados, Produtos = produtos.ToList() };

        private static Produto Produto(int codigo, decimal quantidade, decimal valor) =>
            new Produto { CodigoProduto = codigo, Quantidade = quantidade, ValorTotal = valor };

        /// <summary>A sale the job finds stored for its entry (TBL_NOTAS_FATURAMENTO and its duty-free row).</summary>
        private void GravarLancamento(int codigoLancamento, string idVenda, string chaveNFe, DateTime? entrega = null)
        {
            // Writes the billing row that the services look up by entry code, with the NFe key and
            // a rate of 5.1.
            _f.ExecutarComando($"INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, NR_CHAVE_NFE, VL_COTACAO) VALUES ({codigoLancamento}, '{chaveNFe}', 5.1)");
            // Writes the duty-free row for the same entry. A null entrega becomes SQL NULL, and a
            // value is quoted in the "s" format, e.g. 2026-01-02T10:30:00.
            _f.ExecutarComando($"INSERT INTO TBL_NOTAS_FATURAMENTO_TALROLIX (CD_LANCAMENTO, DT_VENDA, DS_ID_VENDA, DT_ENTREGA, CD_USUARIO, CD_USUARIOAT) VALUES ({codigoLancamento}, now(), '{idVenda}', {(entrega.HasValue ? "'" + entrega.Value.ToString("s") + "'" : "NULL")}, 1, 1)");
        }

        /// <summary>
        /// The quota starts at 1000 with 24 units of product 1. A 300 sale of 2 units of product 1
        /// leaves 1000 - 300 = 700 and 24 - 2 = 22.
        /// </summary>
        [Fact]
        public void CotaDoViajanteVemDoGovernoEBaixaComAsVendas()
        {
            _f.Gateway.RegistrarViajante("52998224725", "MARIA DA SILVA", new DateTime(1980, 5, 17));
            var api = _f.CriarApi();
            var consulta = new ConsultaCota(api, Usuario);
            // The CPF is punctuated here but registered as bare digits, so the lookup has to match
            // both forms.
            var entidade = new EntidadeLancamento { CPF = "529.982.247-25", DataNascimento = new DateTime(1980, 5, 17) };

            var cota = consulta.ConsultarSemCadastro(entidade);

            Assert.Equal("MARIA DA SILVA", cota.NomeViajante);
            Assert.Equal(1000m, cota.SaldoCota);
            Assert.Null(cota.DataUltimaVenda);
            Assert.Equal(24m, cota.Produtos.Single(p => p.CodigoProduto == 1).Quantidade);

            var venda = api.ProcessarVenda(Venda(Nacional("52998224725"), 5.1m, 100m, 200m, Produto(1, 2m, 300m)), 0);
            // The sale fits inside the quota, so no DARF is issued.
            Assert.Null(venda.Darf);

            cota = consulta.ConsultarSemCadastro(entidade);
            Assert.Equal(700m, cota.SaldoCota);
            Assert.Equal(22m, cota.Produtos.Single(p => p.CodigoProduto == 1).Quantidade);
            // After a sale, the quota reports that sale's date as the last sale.
            Assert.Equal(venda.DataVenda, cota.DataUltimaVenda);
        }

        [Fact]
        public void VendaAlemDaCotaTrazODarfComSeuPdf()
        {
            // Foreign traveller with no CPF, identified only by the document, which also carries
            // the name and a text birth date.
            var estrangeiro = new ViajanteParametro
            {
                Documento = new DocumentoViajante { CodigoPaisOrigem = 249, CodigoTipo = 2, Numero = "X1234567", Nome = "JOHN SMITH", DataNascimento = "1975-03-02" }
            };

            // No traveller is registered on the gateway for this sale, and the API is built with
            // utilizaSerpro set to false.
            var venda = _f.CriarApi(utilizaSerpro: false).ProcessarVenda(Venda(estrangeiro, 5m, 0m, 1200m, Produto(5, 10m, 80m)), 0);

            Assert.False(string.IsNullOrEmpty(venda.IndentificacaoVenda));
            Assert.Equal(500.00m, venda.Darf.Valor);
            // The DARF falls due the day after the sale date.
            Assert.Equal(venda.DataVenda.Date.AddDays(1), venda.Darf.DataVencimento);
            // The slip number keeps its leading zero (it is text, not a number).
            Assert.Equal(17, venda.Darf.Numero.Length);
            Assert.StartsWith("07", venda.Darf.Numero);
            // The PDF bytes are read as ASCII so the test can find the %PDF header and the slip
            // number written as text.
            var pdf = Encoding.ASCII.GetString(venda.Darf.PDF);
            Assert.StartsWith("%PDF", pdf);
            Assert.Contains(venda.Darf.Numero, pdf);
        }

        /// <summary>
        /// After 8 units of product 5 have been sold, a sale of 13 more fails and the error reports
        /// 12 as the quantity still permitted.
        /// </summary>
        [Fact]
        public void VendaAcimaDoSaldoDoProdutoInformaAQuantidadePermitida()
        {
            _f.Gateway.RegistrarViajante("39053344705", "ANA SOUZA", new DateTime(1990, 1, 1));
            var api = _f.CriarApi();
            api.ProcessarVenda(Venda(Nacional("39053344705"), 5m, 0m, 50m, Produto(5, 8m, 50m)), 0);

            // Assert.Throws matches the exact type, so the API has to throw a plain Exception
            // here, not a subclass.
            var erro = Assert.Throws<Exception>(() => api.ProcessarVenda(Venda(Nacional("39053344705"), 5m, 0m, 80m, Produto(5, 13m, 80m)), 0));

            Assert.EndsWith("Quantidade permitida 12", erro.Message);
        }

        /// <summary>
        /// The birth date on the entity (1961) differs from the registered one (1960). That known
        /// government error becomes a friendly titled message. A wrong consumer secret gives an
        /// error whose text is passed through unchanged.
        /// </summary>
        [Fact]
        public void ErroConhecidoDoGovernoViraMensagemAmigavelEOsOutrosSaemComoVem()
        {
            _f.Gateway.RegistrarViajante("71428793860", "JOSE PEREIRA", new DateTime(1960, 12, 1));
            var entidade = new EntidadeLancamento { CPF = "714.287.938-60", DataNascimento = new DateTime(1961, 12, 1) };

            // Mostradas holds a (Titulo, Texto) pair for each message box shown while this object
            // is alive.
            using (var caixas = new CaixasDeMensagem())
            {
                // When the lookup fails, ConsultarSemCadastro returns null instead of throwing.
                Assert.Null(new ConsultaCota(_f.CriarApi(), Usuario).ConsultarSemCadastro(entidade));
                Assert.Null(new ConsultaCota(_f.CriarApi(consumerSecret: "outro"), Usuario).ConsultarSemCadastro(entidade));

                Assert.Equal(2, caixas.Mostradas.Count);
                Assert.Equal("Data de nascimento divergente", caixas.Mostradas[0].Titulo);
                Assert.StartsWith("A SerPro identificou divergência entre a data de nascimento", caixas.Mostradas[0].Texto);
                Assert.Equal(("Erro ao consultar cota viajante", "Consumer key ou consumer secret inválidos"), caixas.Mostradas[1]);
            }
        }

        /// <summary>
        /// Entry 20 has no delivery date, so Entregar records one and returns it. Entry 21 already
        /// has a date and a sale id the gateway has never seen, yet it returns the stored date and
        /// shows no message.
        /// </summary>
        [Fact]
        public void EntregaGravaADataEUmaDataGravadaNaoVaiAoGoverno()
        {
            _f.Gateway.RegistrarViajante("11144477735", "CARLOS LIMA", new DateTime(1985, 7, 9));
            var api = _f.CriarApi();
            var venda = api.ProcessarVenda(Venda(Nacional("11144477735"), 5m, 0m, 100m, Produto(1, 1m, 100m)), 0);
            GravarLancamento(20, venda.IndentificacaoVenda, "35261212345678000195650010000000201000000201");
            var entregaGravada = new DateTime(2026, 1, 2, 10, 30, 0);
            GravarLancamento(21, "VENDA-DE-OUTRO-SISTEMA", "35261212345678000195650010000000211000000211", entregaGravada);

            using (var caixas = new CaixasDeMensagem())
            {
                var entrega = new EntregaVenda(api, Usuario).Entregar(20);

                Assert.NotNull(entrega);
                // The value returned by Entregar is exactly what was written to DT_ENTREGA.
                Assert.Equal(entrega, _f.Consultar<DateTime?>("SELECT DT_ENTREGA FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = 20"));
                Assert.Equal(entregaGravada, new EntregaVenda(api, Usuario).Entregar(21));
                Assert.Empty(caixas.Mostradas);
            }
        }

        /// <summary>
        /// After sales of 400 and 100 the balance is 500. Cancelling the 400 sale brings it back to
        /// 900 and restores all 5 units of product 6, giving 25. The delivered sale cannot be
        /// cancelled.
        /// </summary>
        [Fact]
        public void CancelamentoGravaADataEDevolveACotaMasNaoCancelaVendaEntregue()
        {
            _f.Gateway.RegistrarViajante("12345678909", "PAULA ROCHA", new DateTime(1970, 2, 3));
            var api = _f.CriarApi();
            var consulta = new ConsultaCota(api, Usuario);
            var entidade = new EntidadeLancamento { CPF = "12345678909", DataNascimento = new DateTime(1970, 2, 3) };
            var venda = api.ProcessarVenda(Venda(Nacional("12345678909"), 5m, 0m, 400m, Produto(6, 5m, 400m)), 0);
            // A sale with no products, only 100 in imported items.
            var entregue = api.ProcessarVenda(Venda(Nacional("12345678909"), 5m, 0m, 100m), 0);
            GravarLancamento(30, venda.IndentificacaoVenda, "35261212345678000195650010000000301000000301");
            GravarLancamento(31, entregue.IndentificacaoVenda, "35261212345678000195650010000000311000000311");
            // Entry 31 is delivered before the cancellations, so its later cancellation is
            // refused.
            Assert.NotNull(new EntregaVenda(api, Usuario).Entregar(31));
            Assert.Equal(500m, consulta.ConsultarSemCadastro(entidade).SaldoCota);

            using (var caixas = new CaixasDeMensagem())
            {
                var cancelamento = new CancelaVenda(api, Usuario).Cancelar(30);

                Assert.NotNull(cancelamento);
                Assert.Equal(cancelamento, _f.Consultar<DateTime?>("SELECT DT_CANCELAMENTO FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = 30"));
                var cota = consulta.ConsultarSemCadastro(entidade);
                Assert.Equal(900m, cota.SaldoCota);
                Assert.Equal(25m, cota.Produtos.Single(p => p.CodigoProduto == 6).Quantidade);
                Assert.Empty(caixas.Mostradas);

                Assert.Null(new CancelaVenda(api, Usuario).Cancelar(31));
                Assert.Equal(("Erro ao cancelar a venda", "Venda já entregue ao viajante não pode ser cancelada"), caixas.Mostradas.Single());
                // A refused cancellation leaves DT_CANCELAMENTO null.
                Assert.Null(_f.Consultar<DateTime?>("SELECT DT_CANCELAMENTO FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = 31"));
            }
        }

        /// <summary>
        /// Returning 2 units of product 1, worth 100, from a 500 sale lifts the balance from 500 to
        /// 600 and the quantity from 24 - 6 = 18 to 20. A second return of 5 is refused even though
        /// 6 were sold, because only 4 remain after the first return.
        /// </summary>
        [Fact]
        public void DevolucaoParcialDevolveQuantidadeEValorACota()
        {
            _f.Gateway.RegistrarViajante("98765432100", "RITA ALVES", new DateTime(1988, 8, 8));
            var api = _f.CriarApi();
            var consulta = new ConsultaCota(api, Usuario);
            var entidade = new EntidadeLancamento { CPF = "987.654.321-00", DataNascimento = new DateTime(1988, 8, 8) };
            var venda = api.ProcessarVenda(Venda(Nacional("98765432100"), 5m, 0m, 500m, Produto(1, 6m, 300m), Produto(5, 10m, 200m)), 0);
            var devolucao = new ParametrosDevolucaoParcial
            {
                Venda = new ParametrosVendaDevolucaoEntrega { IdentificacaoVenda = venda.IndentificacaoVenda, ChaveNFe = "35261212345678000195550010000000401000000401" },
                Produtos = new List<Produto> { Produto(1, 2m, 100m) },
                ValorTotalItensImportados = 100m
            };

            var resultado = api.DevolverVendaParcialmente(devolucao);

            Assert.True(resultado.DataHora >= venda.DataVenda);
            var cota = consulta.ConsultarSemCadastro(entidade);
            Assert.Equal(600m, cota.SaldoCota);
            Assert.Equal(20m, cota.Produtos.Single(p => p.CodigoProduto == 1).Quantidade);

            devolucao.Produtos = new List<Produto> { Produto(1, 5m, 250m) };
            // This error comes out as IntegracaoTalroLixException, not the plain Exception that
            // ProcessarVenda throws.
            var erro = Assert.Throws<IntegracaoTalroLixException>(() => api.DevolverVendaParcialmente(devolucao));
            Assert.Equal("Quantidade devolvida do produto 1 maior que a vendida", erro.Message);
        }

        /// <summary>
        /// Only today's rate is accepted. With only yesterday's rate registered, Buscar returns 0
        /// and shows a message. Once today's rate is registered, it is returned and written to
        /// VL_COTACAO.
        /// </summary>
        [Fact]
        public void CotacaoDoDolarDoDiaVaiParaOLancamento()
        {
            // Both entries start with a zero rate, so a nonzero value afterwards can only come
            // from Buscar.
            _f.ExecutarComando("INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, VL_COTACAO) VALUES (50, 0), (51, 0)");
            var api = _f.CriarApi();

            using (var caixas = new CaixasDeMensagem())
            {
                _f.Gateway.RegistrarCotacaoDolar(DateTime.Today.AddDays(-1), 5.1m);
                Assert.Equal(0m, new CotacaoDolar(api, Usuario).Buscar(51));
                Assert.Equal("Erro ao consultar cotação dolar", caixas.Mostradas.Single().Titulo);
                Assert.StartsWith("Cotação do dólar não disponível", caixas.Mostradas.Single().Texto);

                _f.Gateway.RegistrarCotacaoDolar(DateTime.Today, 5.4321m);
                Assert.Equal(5.4321m, new CotacaoDolar(api, Usuario).Buscar(50));
                // Still only the first message, so the successful lookup showed none.
                Assert.Single(caixas.Mostradas);
            }

            Assert.Equal(5.4321m, _f.Consultar<decimal>("SELECT VL_COTACAO FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = 50"));
            // The failed lookup leaves entry 51's stored rate at 0.
            Assert.Equal(0m, _f.Consultar<decimal>("SELECT VL_COTACAO FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = 51"));
        }

        /// <summary>
        /// An entry that already has a stored sale id makes Processar return null without calling
        /// the gateway and without a message.
        /// </summary>
        [Fact]
        public void VendaJaGravadaNaoEEnviadaDeNovo()
        {
            GravarLancamento(40, "TLX-JA-ENVIADA", "35261212345678000195650010000000401000000401");

            using (var caixas = new CaixasDeMensagem())
            {
                Assert.Null(new ProcessaVenda(_f.CriarApi(), Usuario).Processar(40));
                Assert.Empty(caixas.Mostradas);
            }
        }
    }
}
