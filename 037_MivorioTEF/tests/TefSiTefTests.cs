/*
 * Runs the Tef facade built for TipoTef.SiTef with its integrator's library calls sent to a
 * TerminalSiTef holding one inserted card, and plays the host screen. Each handler appends a
 * tagged line to _eventos and answers from _aceitarBandeira, _respostaPergunta and
 * _aoReceberTexto. Assertions compare _eventos with the full expected sequence, so an added,
 * missing or reordered event fails a test. They then check what the terminal recorded in
 * Transacoes. xUnit creates a new instance for each test, so the terminal, the list and the
 * answers start fresh.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Mivorio.TEF;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Excecoes;
using Mivorio.TEF.Integradores;
using SiTefTerminal;
using Xunit;

namespace MivorioTEF.Tests
{
    /// <summary>
    /// Runs the facade Tef over SiTef with the terminal stand-in in place of CliSitef32I.dll, playing
    /// the host screen: every event the facade raises is recorded in order and answered.
    /// </summary>
    public class TefSiTefTests
    {
        /// <summary>
        /// Every transaction on this terminal reads this card. Its last four digits and brand code
        /// reappear in the masked number and in the CodigoBandeiraSitef asserted below.
        /// </summary>
        private readonly TerminalSiTef _terminal = new TerminalSiTef
        {
            Cartao = new CartaoInserido
            {
                Numero = "4111111111111111",
                NomePortador = "MARIA SILVA",
                CodigoBandeira = "00002",
                NomeBandeira = "CREDITO A"
            }
        };
        private readonly List<string> _eventos = new List<string>();
        /// <summary>
        /// Answer given by the brand handler; a test sets it to false to refuse the card.
        /// </summary>
        private bool _aceitarBandeira = true;
        /// <summary>
        /// Text written back when the facade asks a yes/no question; the reprint test keeps "0" and
        /// gets the reprint.
        /// </summary>
        private string _respostaPergunta = "0";
        /// <summary>
        /// Runs after each operator text is recorded, letting a test act mid-transaction; the
        /// cancel test calls CancelarOperacao from here.
        /// </summary>
        private Action<string> _aoReceberTexto = _ => { };

        /// <summary>
        /// With conectar false, IniciarConexao is skipped; the no-server test relies on that.
        /// </summary>
        private Tef CriarTef(bool conectar = true)
        {
            var tef = new Tef(new InformacoesServidor
            {
                Endereco = "localhost",
                CodigoLoja = "00000001",
                CodigoTerminal = "PDV00001",
                TipoTef = TipoTef.SiTef
            });
            // The library's seam: SiTef.ComandosSitef, on the integrator the facade built.
            var integrador = (SiTef)typeof(Tef).GetField("_integrador", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(tef);
            // Replaced before IniciarConexao, so the configuration call also reaches the terminal
            // instead of the native library.
            integrador.ComandosSitef = _terminal;

            tef.EventoAtualizarTexto += (mensagem, pix, qr) =>
            {
                _eventos.Add($"Texto:{mensagem}|{pix}|{qr}");
                _aoReceberTexto(mensagem);
            };
            tef.EventoImprimir += conteudo => _eventos.Add("Imprimir:" + conteudo);
            tef.EventoVerificarBandeira += (codigo, confirmacao) =>
            {
                _eventos.Add("Bandeira:" + codigo);
                confirmacao.Sucesso = _aceitarBandeira;
            };
            tef.EventoSelecionarOpcao += (string titulo, ref StringBuilder descricao, bool pergunta) =>
            {
                _eventos.Add($"Opcao:{titulo}|{descricao}|{pergunta}");
                // Only questions get an answer. Menus keep their text, so the recorded line shows
                // the menu string as the facade sent it.
                if (pergunta)
                {
                    descricao.Clear();
                    descricao.Append(_respostaPergunta);
                }
            };
            // Records the title only; the ref arguments go back unchanged.
            tef.EventoEntradaValores += (string titulo, string lista, ref int opcao, ref string dados, bool informar, int tamanho, bool data) =>
                _eventos.Add("Entrada:" + titulo);

            if (conectar)
                tef.IniciarConexao();
            return tef;
        }

        /// <summary>
        /// Code 4711 and this date reappear in the terminal's recorded transaction and in the
        /// result.
        /// </summary>
        private static DadosTransacao Venda(decimal valor, bool credito, bool aVista = true, int parcelas = 1) => new DadosTransacao
        {
            CodigoLancamento = 4711,
            Data = new DateTime(2026, 12, 14, 10, 30, 15),
            NomeUsuario = "CAIXA1",
            Valor = valor,
            TransacaoCredito = credito,
            PagamentoAVista = aVista,
            QuantidadeParcelas = parcelas
        };

        [Fact]
        public void VendaCartaoCreditoParcelada_EhAprovadaConfirmadaEAvisaATelaEmOrdem()
        {
            var tef = CriarTef();
            Assert.True(tef.VerificandoPinPad());

            var resultado = tef.EfetuarTransacao(Venda(1234.56m, credito: true, aVista: false, parcelas: 3));

            Assert.True(resultado.ProcessamentoComSucesso);
            Assert.Equal(4711, resultado.CodigoLancamento);
            Assert.Equal("000001", resultado.Nsu);
            Assert.Equal("000500001", resultado.NsuHost);
            Assert.Equal("00002", resultado.CodigoBandeiraSitef);
            Assert.Equal("CREDITO A", resultado.Bandeira);
            // Twelve asterisks followed by the last four digits of the inserted card number.
            Assert.Equal("************1111", resultado.NumeroCartao);
            Assert.Equal("MARIA SILVA", resultado.NomeCartao);
            // The receipt shows 1234.56 with pt-BR separators, as 1.234,56.
            Assert.Contains("VALOR: R$ 1.234,56", resultado.ReciboOperadora);
            Assert.Contains("PARCELAS: 3", resultado.ReciboOperadora);
            // Exact order: card prompt, brand check, an empty text, progress, approval. Any extra
            // or moved event fails here.
            Assert.Equal(new[]
            {
                "Texto:Insira ou passe o cartao|False|False",
                "Bandeira:00002",
                "Texto:|False|False",
                "Texto:Aguarde, transacao em andamento|False|False",
                "Texto:Transacao Aprovada|False|False"
            }, _eventos);

            // The sale is recorded once and confirmed, with its type, value, three installments
            // and date as sent.
            var gravada = Assert.Single(_terminal.Transacoes);
            Assert.True(gravada.Confirmada);
            Assert.Equal("Credito", gravada.Tipo);
            Assert.Equal(1234.56m, gravada.Valor);
            Assert.Equal(3, gravada.Parcelas);
            Assert.Equal(new DateTime(2026, 12, 14, 10, 30, 15), gravada.Data);
            Assert.Equal("|Mivorio Sistemas|", _terminal.MensagemPinPad);
        }

        [Fact]
        public void VendaComBandeiraRecusada_NaoEhConfirmada()
        {
            var tef = CriarTef();
            _aceitarBandeira = false;

            var resultado = tef.EfetuarTransacao(Venda(50m, credito: false));

            Assert.False(resultado.ProcessamentoComSucesso);
            // A refusal stops the flow right after the brand event, with no further text and
            // nothing recorded.
            Assert.Equal(new[] { "Texto:Insira ou passe o cartao|False|False", "Bandeira:00002" }, _eventos);
            Assert.Empty(_terminal.Transacoes);
        }

        [Fact]
        public void CancelarOperacaoDuranteAVenda_InterrompeSemConfirmar()
        {
            var tef = CriarTef();
            // The closure captures tef, so the cancel happens while the card prompt is being
            // handled.
            _aoReceberTexto = texto =>
            {
                if (texto == "Insira ou passe o cartao")
                    tef.CancelarOperacao();
            };

            var resultado = tef.EfetuarTransacao(Venda(50m, credito: false));

            Assert.False(resultado.ProcessamentoComSucesso);
            Assert.Equal(new[] { "Texto:Insira ou passe o cartao|False|False" }, _eventos);
            Assert.Empty(_terminal.Transacoes);
        }

        [Fact]
        public void VendaSemConexaoComServidor_FalhaComAMensagemDoSiTef()
        {
            var tef = CriarTef(conectar: false);

            // Without IniciarConexao, the failure comes back in the result instead of being
            // thrown, and DescricaoErro carries the terminal's text.
            var resultado = tef.EfetuarTransacao(Venda(50m, credito: false));

            Assert.False(resultado.ProcessamentoComSucesso);
            Assert.Equal("Sem conexao Servidor", resultado.DescricaoErro);
            Assert.Empty(_terminal.Transacoes);
        }

        [Fact]
        public void IniciarConexaoComLojaInvalida_LancaAMensagemDoCodigoDeRetorno()
        {
            // A one-digit store code fails configuration, and IniciarConexao throws
            // FalhaIniciarComunicaoSiTefExcecao carrying the message for that return code.
            var tef = new Tef(new InformacoesServidor { Endereco = "localhost", CodigoLoja = "1", CodigoTerminal = "PDV00001", TipoTef = TipoTef.SiTef });
            var integrador = (SiTef)typeof(Tef).GetField("_integrador", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(tef);
            integrador.ComandosSitef = _terminal;

            var erro = Assert.Throws<FalhaIniciarComunicaoSiTefExcecao>(() => tef.IniciarConexao());
            Assert.Equal("Código da loja inválido", erro.Message);
        }

        [Fact]
        public void VendaPix_MostraOQrCodeGravaSeuTextoEConfirma()
        {
            var tef = CriarTef();
            var dados = Venda(25m, credito: false);
            // With ExibirQrCodeTela false, the QR prompt still goes through the text event with
            // both flags true, followed by an empty text with pix true and QR false.
            dados.TransacaoPix = true;
            dados.NumeroCarteiraDigital = "1";
            dados.ExibirQrCodeTela = false;

            var resultado = tef.EfetuarPix(dados);

            Assert.True(resultado.ProcessamentoComSucesso);
            Assert.Equal("000001", resultado.Nsu);
            Assert.Contains("VENDA PIX", resultado.ReciboOperadora);
            Assert.Equal(new[]
            {
                "Texto:Carteira Digital Selecionada Pix|False|False",
                "Texto:Aponte Seu Dispositivo Para Tela," + Environment.NewLine + "Para Realizar a Leitura do QrCode" + Environment.NewLine + "|True|True",
                "Texto:|True|False"
            }, _eventos);

            // The QR text is written to a file beside the Tef assembly. It contains the sale value
            // as 25.00 and the NsuHost, and the terminal's QrCodePinPad is null at the end.
            string arquivo = Path.Combine(Path.GetDirectoryName(typeof(Tef).Assembly.Location), "QrCodePixEmpresarial.txt");
            string qrCode = File.ReadAllText(arquivo).Trim();
            Assert.StartsWith("000201", qrCode);
            Assert.Contains("540525.00", qrCode);
            Assert.Contains(resultado.NsuHost, qrCode);
            Assert.Null(_terminal.QrCodePinPad);
            Assert.Equal("Pix", Assert.Single(_terminal.Transacoes).Tipo);
        }

        [Fact]
        public void CancelamentoDeVendaDebito_CancelaAOriginalUmaUnicaVez()
        {
            var tef = CriarTef();
            var venda = Venda(80.5m, credito: false);
            var aprovada = tef.EfetuarTransacao(venda);
            _eventos.Clear();

            var dadosCancelamento = Venda(80.5m, credito: false);
            // The cancellation cites the sale by Nsu and NsuHost. It gets the next NSU, 000002,
            // and its receipt names the original NsuHost.
            dadosCancelamento.Nsu = aprovada.Nsu;
            dadosCancelamento.NsuHost = aprovada.NsuHost;
            var cancelamento = tef.CancelarTransacao(dadosCancelamento);

            Assert.True(cancelamento.ProcessamentoComSucesso);
            Assert.Equal("000002", cancelamento.Nsu);
            Assert.Contains("DOC. CANCELADO: " + aprovada.NsuHost, cancelamento.ReciboOperadora);
            Assert.Equal(new[]
            {
                "Texto:Aguarde, cancelamento em andamento|False|False",
                "Texto:Cancelamento Aprovado|False|False"
            }, _eventos);
            Assert.True(_terminal.Transacoes[0].Cancelada);

            // A second cancel of the same sale fails and records nothing new: the two entries are
            // the sale and the first cancellation.
            var repetido = tef.CancelarTransacao(dadosCancelamento);
            Assert.False(repetido.ProcessamentoComSucesso);
            Assert.Equal(2, _terminal.Transacoes.Count);
        }

        [Fact]
        public void CancelamentoComTipoDiferenteDaVenda_NaoEncontraATransacao()
        {
            var tef = CriarTef();
            var aprovada = tef.EfetuarTransacao(Venda(80.5m, credito: false));

            // Only NsuHost is given, and the type is credit while the sale was debit, so no
            // transaction matches and the sale stays uncancelled.
            var dadosCancelamento = Venda(80.5m, credito: true);
            dadosCancelamento.NsuHost = aprovada.NsuHost;

            Assert.False(tef.CancelarTransacao(dadosCancelamento).ProcessamentoComSucesso);
            Assert.False(_terminal.Transacoes[0].Cancelada);
        }

        [Fact]
        public void MenuAdministrativo_ReimprimeOUltimoComprovantePelasOpcoesDaTela()
        {
            var tef = CriarTef();
            var venda = tef.EfetuarTransacao(Venda(99.9m, credito: true));
            _eventos.Clear();

            // Menu flow: option 2 opens the reprint submenu and leaves encerrou false. Option 1
            // asks the question, which is answered from _respostaPergunta, prints the last receipt
            // and sets encerrou.
            tef.BuscarOpcoesTefAdministrativo();
            bool encerrou = false;
            tef.InformarOpcaoTefAdminstrativo("2", ref encerrou, false);
            Assert.False(encerrou);
            tef.InformarOpcaoTefAdminstrativo("1", ref encerrou, false);
            Assert.True(encerrou);

            // Lines are compared after TrimEnd, so trailing whitespace in the recorded menu text
            // does not count.
            Assert.Equal(new[]
            {
                "Opcao:Menu Administrativo|1:Teste de comunicacao;2:Reimpressao de comprovante;|False",
                "Opcao:Reimpressao|1:Ultimo comprovante;|False",
                "Opcao:Reimprimir comprovante NSU 000001?|Reimprimir comprovante NSU 000001?|True",
                "Imprimir:*** REIMPRESSAO ***\n" + venda.ReciboOperadora
            }, _eventos.Select(e => e.TrimEnd()));
        }

        [Fact]
        public void MenuAdministrativoSemTransacao_MostraOErroEEncerra()
        {
            var tef = CriarTef();

            tef.BuscarOpcoesTefAdministrativo();
            bool encerrou = false;
            // The same two choices with no prior sale end the operation with an error text and no
            // print.
            tef.InformarOpcaoTefAdminstrativo("2", ref encerrou, false);
            tef.InformarOpcaoTefAdminstrativo("1", ref encerrou, false);

            Assert.True(encerrou);
            Assert.Equal("Texto:Nao existe transacao para reimprimir|False|False", _eventos.Last());
            Assert.DoesNotContain(_eventos, e => e.StartsWith("Imprimir:"));
        }
    }
}
