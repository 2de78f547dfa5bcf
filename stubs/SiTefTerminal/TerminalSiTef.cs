// Stand-in for the SiTef client library (CliSitef32I.dll) together with the pin pad and the TEF
// server behind it: a device and its driver, which can't be had here. It speaks the library's
// continuation protocol as Mivorio.TEF uses it (IniciaFuncao -> ContinuaFuncao ... -> FinalizaFuncao):
// every ContinuaFuncao call answers with the next command code, field id and text, and reads the
// operator's answer from the buffer when the previous command asked for one. Sales are kept in memory,
// so cancellations, reprints and confirmations act on what earlier calls stored.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;
using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;

namespace SiTefTerminal
{
    /// <summary>A card the customer inserts in the pin pad.</summary>
    public class CartaoInserido
    {
        public string Numero { get; set; }
        public string NomePortador { get; set; }
        /// <summary>Five-digit brand code, as returned in field 132.</summary>
        public string CodigoBandeira { get; set; }
        public string NomeBandeira { get; set; }
    }

    /// <summary>A transaction the terminal approved.</summary>
    public class TransacaoTerminal
    {
        public string Tipo { get; set; }
        public string Nsu { get; set; }
        public string NsuHost { get; set; }
        public decimal Valor { get; set; }
        public DateTime Data { get; set; }
        public string Cupom { get; set; }
        public int Parcelas { get; set; }
        public string Recibo { get; set; }
        public bool Confirmada { get; set; }
        public bool Cancelada { get; set; }
        /// <summary>For a cancellation, the sale it cancels.</summary>
        public TransacaoTerminal Original { get; set; }
    }

    public class TerminalSiTef : IComandosSitef
    {
        // Return codes of ContinuaFuncaoSiTefInterativo.
        public const int Continuar = 10000;
        public const int Sucesso = 0;
        public const int NaoInicializado = -1;
        public const int CanceladaPeloOperador = -2;
        public const int NegadaPeloAutorizador = 1;

        // Command codes (see InformacoesSitef.ComandosSitef).
        private const int CmdCampo = 0, CmdMensagem = 3, CmdTitulo = 4, CmdLimpar = 11, CmdPergunta = 20,
            CmdMenu = 21, CmdErro = 22, CmdDado = 30, CmdValor = 34, CmdQrCode = 50, CmdRemoverQrCode = 51,
            CmdAguardandoPix = 52;

        // Field ids (see TipoCampoSiTef).
        private const int CampoRecibo = 121, CampoBandeiraSitef = 132, CampoNsu = 133, CampoNsuHost = 134,
            CampoNomeBandeira = 156, CampoNumeroCartao = 2021, CampoNomeCartao = 1003, CampoCarteira = 107,
            CampoValor = 146, CampoSupervisor = 500, CampoNumeroParcelas = 505, CampoData = 515,
            CampoDocumento = 516;

        private static readonly CultureInfo Brasil = new CultureInfo("pt-BR");
        private static readonly Dictionary<string, string> Carteiras = new Dictionary<string, string> { { "1", "Pix" } };

        private string _endereco, _loja, _terminal;
        private int _nsu;
        private int _nsuHost = 500000;

        private IEnumerator<Passo> _funcao;
        private Passo _passoAtual;
        private string _resposta;
        private int _codigoFinal;
        private TransacaoTerminal _pendente;

        private string _valor, _cupom, _data, _hora, _paramAdic;

        public bool PinPadConectado { get; set; } = true;
        public string MensagemPinPad { get; private set; }
        /// <summary>QR code shown on the pin pad when the host does not ask for its text.</summary>
        public string QrCodePinPad { get; private set; }
        public CartaoInserido Cartao { get; set; }
        public List<TransacaoTerminal> Transacoes { get; } = new List<TransacaoTerminal>();

        private class Passo
        {
            public int Comando, TipoCampo, Minimo, Maximo;
            public string Texto = "";
            public bool Entrada => Comando == CmdPergunta || Comando == CmdMenu || Comando == CmdDado || Comando == CmdValor;
        }

        private static Passo P(int comando, string texto, int tipoCampo = -1, int minimo = 0, int maximo = 0)
            => new Passo { Comando = comando, Texto = texto ?? "", TipoCampo = tipoCampo, Minimo = minimo, Maximo = maximo };

        private static Passo Campo(int campo, string valor) => P(CmdCampo, valor, campo);

        /// <summary>
        /// The answer comes only from PinPadConectado, which the caller sets, whereas the real
        /// library checks whether a pin pad is actually attached.
        /// </summary>
        public RetornoVerificaPresencaPinPad VerificarPinpad()
        {
            return PinPadConectado ? RetornoVerificaPresencaPinPad.ExistePinPadConectado
                : RetornoVerificaPresencaPinPad.NaoExistePinPadConectado;
        }

        /// <summary>
        /// The text is only kept in MensagemPinPad for the caller to read, whereas the real library
        /// shows it on the pin pad's display.
        /// </summary>
        public void EscreveMensagemPinPad(string Mensagem)
        {
            MensagemPinPad = Mensagem;
        }

        public RetornoConfiguraIntSiTefInterativo ConfiguraSiTef(string pEnderecoIP, string pCodigoLoja, string pNumeroTerminal, int ConfiguraResultado)
        {
            _endereco = _loja = _terminal = null;
            if (string.IsNullOrWhiteSpace(pEnderecoIP) || pEnderecoIP.Any(char.IsWhiteSpace))
                return RetornoConfiguraIntSiTefInterativo.EnderecoIpInvalido;
            // Store code: 8 digits; terminal: 8 letters or digits.
            if (pCodigoLoja == null || pCodigoLoja.Length != 8 || !pCodigoLoja.All(char.IsDigit))
                return RetornoConfiguraIntSiTefInterativo.CodigoLojaInvalido;
            if (pNumeroTerminal == null || pNumeroTerminal.Length != 8 || !pNumeroTerminal.All(char.IsLetterOrDigit))
                return RetornoConfiguraIntSiTefInterativo.CodigoTerminalInvalido;
            _endereco = pEnderecoIP;
            _loja = pCodigoLoja;
            _terminal = pNumeroTerminal;
            return RetornoConfiguraIntSiTefInterativo.Sucesso;
        }

        public void IniciaFuncaoSiTef(int Funcao, string pValor, string pCuponFiscal, string pDataFiscal, string pHorario, string pOperador, string pParamAdic)
        {
            // A transaction left unconfirmed is undone when the next function starts.
            _pendente = null;
            _valor = pValor;
            _cupom = pCuponFiscal;
            _data = pDataFiscal;
            _hora = pHorario;
            _paramAdic = pParamAdic ?? "";
            _passoAtual = null;
            _codigoFinal = NaoInicializado;

            if (_endereco == null)
            {
                _funcao = SemConexao();
                return;
            }

            switch (Funcao)
            {
                case 0: _funcao = Venda(); break;
                case 122: _funcao = VendaPix(); break;
                case 210: _funcao = Cancelamento("Credito"); break;
                case 211: _funcao = Cancelamento("Debito"); break;
                case 123: _funcao = Cancelamento("Pix"); break;
                case 110: _funcao = Administrativo(); break;
                default: _funcao = Erro("Funcao nao disponivel", NegadaPeloAutorizador); break;
            }
        }

        /// <summary>
        /// TamMaxBuffer is ignored here and the step's text is appended whole, whereas the real
        /// library writes no more than that many characters into the buffer.
        /// </summary>
        public int ContinuaFuncaoSiTef(out int pProximoComando, out int pTipoCampo, out int pTamanhoMinimo, out int pTamanhoMaximo, StringBuilder pBuffer, int TamMaxBuffer, int ContinuaNavegacao)
        {
            pProximoComando = pTipoCampo = pTamanhoMinimo = pTamanhoMaximo = 0;
            if (_funcao == null)
                return NaoInicializado;

            if (ContinuaNavegacao == -1)
            {
                // The host stops the current function.
                _funcao = null;
                _pendente = null;
                return CanceladaPeloOperador;
            }

            _resposta = _passoAtual != null && _passoAtual.Entrada ? pBuffer.ToString().Trim() : null;

            if (!_funcao.MoveNext())
            {
                _funcao = null;
                return _codigoFinal;
            }

            _passoAtual = _funcao.Current;
            pProximoComando = _passoAtual.Comando;
            pTipoCampo = _passoAtual.TipoCampo;
            pTamanhoMinimo = _passoAtual.Minimo;
            pTamanhoMaximo = _passoAtual.Maximo;
            pBuffer.Clear();
            pBuffer.Append(_passoAtual.Texto);
            return Continuar;
        }

        /// <summary>
        /// The fiscal document number, date, time and extra parameters are ignored, so this
        /// confirms or drops only the one transaction held by the last function; the real library
        /// takes them to identify the fiscal document whose transactions are being confirmed.
        /// </summary>
        public void FinalizaFuncaoSiTef(int Confirma, string pNumeroCuponFiscal, string pDataFiscal, string pHorario, string paramAdicional)
        {
            if (_pendente == null)
                return;
            if (Confirma == 1)
            {
                _pendente.Confirmada = true;
                if (_pendente.Original != null)
                    _pendente.Original.Cancelada = true;
                Transacoes.Add(_pendente);
            }
            _pendente = null;
        }

        #region Funções

        private IEnumerator<Passo> SemConexao()
        {
            // The text the integrator checks for a lost server connection.
            yield return P(CmdErro, "Sem conexao Servidor");
            _codigoFinal = NaoInicializado;
        }

        private IEnumerator<Passo> Erro(string mensagem, int codigo)
        {
            yield return P(CmdErro, mensagem);
            _codigoFinal = codigo;
        }

        private IEnumerator<Passo> Venda()
        {
            decimal valor;
            if (!LerValor(_valor, out valor))
            {
                yield return P(CmdErro, "Valor invalido");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdMenu, "1:Cheque;2:Cartao de Debito;3:Cartao de Credito;", -1, 1, 1);
            string tipo = _resposta == "2" ? "Debito" : _resposta == "3" ? "Credito" : null;
            if (tipo == null)
            {
                yield return P(CmdErro, "Opcao invalida");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdMensagem, "Insira ou passe o cartao");
            if (Cartao == null)
            {
                yield return P(CmdErro, "Cartao nao lido");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }
            yield return Campo(CampoBandeiraSitef, Cartao.CodigoBandeira);

            int parcelas = 1;
            if (tipo == "Credito")
            {
                yield return P(CmdMenu, "1:A Vista;2:Parcelado pelo Estabelecimento;3:Parcelado pela Administradora;", -1, 1, 1);
                if (_resposta == "2" || _resposta == "3")
                {
                    yield return P(CmdDado, "Numero de parcelas", CampoNumeroParcelas, 1, 2);
                    if (!int.TryParse(_resposta, out parcelas) || parcelas < 2 || parcelas > 12)
                    {
                        yield return P(CmdErro, "Numero de parcelas invalido");
                        _codigoFinal = NegadaPeloAutorizador;
                        yield break;
                    }
                }
                else if (_resposta != "1")
                {
                    yield return P(CmdErro, "Opcao invalida");
                    _codigoFinal = NegadaPeloAutorizador;
                    yield break;
                }
            }

            yield return P(CmdLimpar, "");
            yield return P(CmdMensagem, "Aguarde, transacao em andamento");

            var transacao = NovaTransacao(tipo, valor, parcelas);
            string cartao = Cartao.Numero.Length > 4
                ? new string('*', Cartao.Numero.Length - 4) + Cartao.Numero.Substring(Cartao.Numero.Length - 4)
                : Cartao.Numero;
            transacao.Recibo = Recibo("VENDA " + tipo.ToUpperInvariant(), transacao,
                Cartao.NomeBandeira + " " + cartao + (parcelas > 1 ? $"\nPARCELAS: {parcelas}" : ""));

            yield return Campo(CampoNomeBandeira, Cartao.NomeBandeira);
            yield return Campo(CampoNumeroCartao, cartao);
            yield return Campo(CampoNomeCartao, Cartao.NomePortador);
            yield return Campo(CampoNsu, transacao.Nsu);
            yield return Campo(CampoNsuHost, transacao.NsuHost);
            yield return Campo(CampoRecibo, transacao.Recibo);
            yield return P(CmdMensagem, "Transacao Aprovada");

            _pendente = transacao;
            _codigoFinal = Sucesso;
        }

        private IEnumerator<Passo> VendaPix()
        {
            decimal valor;
            if (!LerValor(_valor, out valor))
            {
                yield return P(CmdErro, "Valor invalido");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdMenu, "1:Cartao de Debito;2:Cartao de Credito;7:Carteira Digital;", -1, 1, 1);
            if (_resposta != "7")
            {
                yield return P(CmdErro, "Opcao invalida");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdMenu, string.Join(";", Carteiras.Select(c => c.Key + ":" + c.Value)) + ";", -1, 1, 2);
            string carteira;
            if (_resposta == null || !Carteiras.TryGetValue(_resposta, out carteira))
            {
                yield return P(CmdErro, "Carteira digital invalida");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }
            yield return Campo(CampoCarteira, carteira);

            var transacao = NovaTransacao("Pix", valor, 0);
            string qrCode = QrCodePix(valor, transacao.NsuHost);
            // The QR text goes to the host only when it asks for it; otherwise the pin pad shows it.
            if (_paramAdic.Contains("{DevolveStringQRCode=1}"))
                yield return P(CmdQrCode, qrCode);
            else
                QrCodePinPad = qrCode;
            yield return P(CmdAguardandoPix, "Aguardando pagamento");
            yield return P(CmdRemoverQrCode, "");

            transacao.Recibo = Recibo("VENDA PIX", transacao, carteira);
            yield return Campo(CampoNsu, transacao.Nsu);
            yield return Campo(CampoNsuHost, transacao.NsuHost);
            yield return Campo(CampoRecibo, transacao.Recibo);

            _pendente = transacao;
            _codigoFinal = Sucesso;
        }

        private IEnumerator<Passo> Cancelamento(string tipo)
        {
            yield return P(CmdDado, "Forneca o codigo do supervisor", CampoSupervisor, 1, 8);
            if (string.IsNullOrEmpty(_resposta) || !_resposta.All(char.IsDigit))
            {
                yield return P(CmdErro, "Codigo do supervisor invalido");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdValor, "Valor da transacao", CampoValor, 1, 12);
            decimal valor;
            bool valorLido = LerValor(_resposta, out valor);

            yield return P(CmdDado, "Data da transacao (DDMMAAAA)", CampoData, 8, 8);
            DateTime data;
            bool dataLida = DateTime.TryParseExact(_resposta, "ddMMyyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out data);

            yield return P(CmdDado, "Numero do documento", CampoDocumento, 1, 12);
            string documento = _resposta;

            var original = Transacoes.FirstOrDefault(t => t.Original == null && t.Confirmada && !t.Cancelada
                && t.Tipo == tipo && t.NsuHost == documento && valorLido && t.Valor == valor
                && dataLida && t.Data.Date == data.Date);
            if (original == null)
            {
                yield return P(CmdErro, "Transacao nao encontrada");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdMensagem, "Aguarde, cancelamento em andamento");
            var cancelamento = NovaTransacao("Cancelamento " + tipo, original.Valor, 0);
            cancelamento.Original = original;
            cancelamento.Recibo = Recibo("CANCELAMENTO " + tipo.ToUpperInvariant(), cancelamento,
                $"DOC. CANCELADO: {original.NsuHost}");
            yield return Campo(CampoNsu, cancelamento.Nsu);
            yield return Campo(CampoNsuHost, cancelamento.NsuHost);
            yield return Campo(CampoRecibo, cancelamento.Recibo);
            yield return P(CmdMensagem, "Cancelamento Aprovado");

            _pendente = cancelamento;
            _codigoFinal = Sucesso;
        }

        private IEnumerator<Passo> Administrativo()
        {
            yield return P(CmdTitulo, "Menu Administrativo");
            yield return P(CmdMenu, "1:Teste de comunicacao;2:Reimpressao de comprovante;", -1, 1, 1);
            if (_resposta == "1")
            {
                yield return Campo(CampoRecibo, $"TESTE DE COMUNICACAO\nSERVIDOR: {_endereco}\nLOJA: {_loja} TERMINAL: {_terminal}\nCOMUNICACAO OK\n");
                _codigoFinal = Sucesso;
                yield break;
            }
            if (_resposta != "2")
            {
                yield return P(CmdErro, "Opcao invalida");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            yield return P(CmdTitulo, "Reimpressao");
            yield return P(CmdMenu, "1:Ultimo comprovante;", -1, 1, 1);
            if (_resposta != "1")
            {
                yield return P(CmdErro, "Opcao invalida");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            var ultima = Transacoes.LastOrDefault(t => t.Confirmada);
            if (ultima == null)
            {
                yield return P(CmdErro, "Nao existe transacao para reimprimir");
                _codigoFinal = NegadaPeloAutorizador;
                yield break;
            }

            // Yes/no question: "0" answers yes, "1" no.
            yield return P(CmdPergunta, $"Reimprimir comprovante NSU {ultima.Nsu}?");
            if (_resposta != "0")
            {
                yield return P(CmdErro, "Operacao cancelada");
                _codigoFinal = CanceladaPeloOperador;
                yield break;
            }
            yield return Campo(CampoRecibo, "*** REIMPRESSAO ***\n" + ultima.Recibo);
            _codigoFinal = Sucesso;
        }

        #endregion

        private TransacaoTerminal NovaTransacao(string tipo, decimal valor, int parcelas)
        {
            DateTime data;
            DateTime.TryParseExact((_data ?? "") + (_hora ?? ""), "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, out data);
            return new TransacaoTerminal
            {
                Tipo = tipo,
                Nsu = (++_nsu).ToString("D6"),
                NsuHost = (++_nsuHost).ToString("D9"),
                Valor = valor,
                Data = data,
                Cupom = _cupom,
                Parcelas = parcelas
            };
        }

        private string Recibo(string titulo, TransacaoTerminal transacao, string detalhe)
        {
            return $"{titulo}\nLOJA: {_loja} TERMINAL: {_terminal}\n{transacao.Data:dd/MM/yyyy HH:mm:ss}\n{detalhe}\n" +
                   $"VALOR: R$ {transacao.Valor.ToString("N2", Brasil)}\nNSU: {transacao.Nsu} DOC: {transacao.NsuHost}\nCUPOM: {transacao.Cupom}\n";
        }

        /// <summary>Amounts travel as "1234,56": comma before the cents, no group separator.</summary>
        private static bool LerValor(string texto, out decimal valor)
        {
            valor = 0;
            return !string.IsNullOrEmpty(texto) && !texto.Contains(".")
                && decimal.TryParse(texto, NumberStyles.AllowDecimalPoint, Brasil, out valor) && valor > 0;
        }

        /// <summary>A BR Code style payload (ID, length, value fields) closed by its CRC16-CCITT.</summary>
        private string QrCodePix(decimal valor, string txid)
        {
            Func<string, string, string> f = (id, v) => id + v.Length.ToString("D2") + v;
            string conta = f("00", "br.gov.bcb.pix") + f("01", "loja" + _loja + "@pix.example");
            string payload = f("00", "01") + f("26", conta) + f("52", "0000") + f("53", "986")
                + f("54", valor.ToString("0.00", CultureInfo.InvariantCulture)) + f("58", "BR")
                + f("59", "LOJA " + _loja) + f("60", "CIDADE") + f("62", f("05", txid)) + "6304";
            ushort crc = 0xFFFF;
            foreach (byte b in Encoding.ASCII.GetBytes(payload))
            {
                crc ^= (ushort)(b << 8);
                for (int i = 0; i < 8; i++)
                    crc = (crc & 0x8000) != 0 ? (ushort)((crc << 1) ^ 0x1021) : (ushort)(crc << 1);
            }
            return payload + crc.ToString("X4");
        }
    }
}
