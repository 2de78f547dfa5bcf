/*
 * Checks, cancels and creates the payment-slip charges of receivable instalments at Pagar.me. Each
 * charge id is kept in a column of the instalment row. EnvioPedidoPagamentoParcela writes it after
 * posting an order, and IdCobranca reads it back for the status check and for the DELETE. Every
 * database step opens its own BancoContexto, so methods share no connection. The receivable-level
 * method loops over the instalments and, for each one, either runs VerificarECancelar or the
 * single-instalment send, merging all messages into one response.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.EstruturaBaseApi.Entities;
using Mivorio.Empresarial.IntegracaoApiPE.Entidades.Boletos.Retornos;

namespace Mivorio.Empresarial.Negocios.Integracoes.PagarMe
{
    /// <summary>
    /// The Pagar.me slips of the receivable instalments (the charge id in TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DS_ID_COBRANCA_PAGARME),
    /// through the API at the "UrlApiPagarMe" entry of the program's appSettings with the key at "ChaveApiPagarMe": a paid slip blocks
    /// changing the instalment, an open one is cancelled before a settlement. The answers are the messages to show (none when all is well).
    /// </summary>
    public class IntegracaoPagarMeServico
    {
        /// <summary>
        /// Not an address: this name is passed as the first argument of every ClienteApiJson call.
        /// </summary>
        private const string ChaveUrl = "UrlApiPagarMe";
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly IRepositorioBase _repositorio;

        public IntegracaoPagarMeServico(int codigoEmpresa, int codigoFilial, IRepositorioBase repositorio)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _repositorio = repositorio;
        }

        /// <summary>
        /// Read from appSettings on every use. The indexer yields null when the key is absent, and
        /// that null is what the API calls then receive.
        /// </summary>
        private static string Chave => System.Configuration.ConfigurationManager.AppSettings["ChaveApiPagarMe"];

        /// <summary>
        /// Opens a fresh context per call. It gives null when the instalment does not exist or has
        /// no charge yet, and callers treat null and blank alike as no slip.
        /// </summary>
        private static string IdCobranca(int codigoParcela)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>("SELECT DS_ID_COBRANCA_PAGARME FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_ID = @parcela",
                    new DataParameter("parcela", codigoParcela)).FirstOrDefault();
        }

        /// <summary>
        /// An empty list means either that no charge id is stored or that the charge is not in the
        /// "paid" state.
        /// </summary>
        public List<string> VerificarBoletoEstaPago(int codigoParcela, bool exclusaoMultipla)
        {
            var mensagens = new List<string>();
            var cobranca = IdCobranca(codigoParcela);
            if (string.IsNullOrWhiteSpace(cobranca))
                return mensagens;
            // If Get returns null, the ?. operator makes status null too, so an empty reply counts
            // as not paid instead of throwing here.
            var status = (string)ClienteApiJson.Get(ChaveUrl, $"charges/{cobranca}", Chave)?["status"];
            if (status == "paid")
                mensagens.Add($"O boleto da parcela {codigoParcela} já foi pago na Pagar.me.");
            return mensagens;
        }

        /// <summary>
        /// The paid check runs first, so a settled slip is reported and never cancelled; the charge
        /// is deleted only when that check returns nothing. The charge id is read a second time
        /// because the check does not hand it back.
        /// </summary>
        public List<string> VerificarECancelar(TituloReceberParcela parcela)
        {
            var mensagens = VerificarBoletoEstaPago(parcela.Codigo, false);
            if (mensagens.Count > 0)
                return mensagens;
            var cobranca = IdCobranca(parcela.Codigo);
            if (!string.IsNullOrWhiteSpace(cobranca))
            {
                // Only InvalidOperationException is turned into a message; any other exception
                // from the DELETE escapes to the caller.
                try
                {
                    ClienteApiJson.Enviar(ChaveUrl, $"charges/{cobranca}", RestSharp.Method.DELETE, null, Chave);
                }
                catch (System.InvalidOperationException ex)
                {
                    mensagens.Add(ex.Message);
                }
            }
            // Empty means the charge was cancelled or there was none to cancel.
            return mensagens;
        }

        /// <summary>
        /// Sends the instalment's slip order (POST orders: the instalment's balance in cents, its due date, the receivable's customer) and keeps
        /// the charge id on the instalment; the slip's data, or the API's refusal in Mensagens.
        /// </summary>
        public ResponseBase<RetornoBoleto> EnvioPedidoPagamentoParcela(int codigoLancamento, int codigoParcela)
        {
            // Mensagens starts non-null so the receivable-level loop can AddRange it. Sucesso
            // stays false unless the end of the try is reached.
            var resposta = new ResponseBase<RetornoBoleto> { Mensagens = new List<string>() };
            try
            {
                using (var contexto = new BancoContexto())
                {
                    // Both ids must match, so an instalment of another receivable is not found.
                    // The LEFT JOIN leaves Nome and Documento null when the customer row is
                    // missing.
                    var parcela = contexto.Query<ParcelaEnvio>(
                        "SELECT P.CD_ID AS Codigo, P.NR_PARCELA AS Numero, P.VL_SALDO AS Valor, P.DT_VENCIMENTO AS Vencimento, T.CD_CLIENTE AS CodigoEntidade, " +
                        "E.DS_ENTIDADE AS Nome, E.NR_CPFCNPJ AS Documento FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = P.CD_LANCAMENTO " +
                        "LEFT JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = T.CD_CLIENTE WHERE P.CD_LANCAMENTO = @lancamento AND P.CD_ID = @parcela",
                        new DataParameter("lancamento", codigoLancamento), new DataParameter("parcela", codigoParcela)).FirstOrDefault();
                    if (parcela == null)
                    {
                        resposta.Mensagens.Add($"Parcela {codigoParcela} do lançamento {codigoLancamento} não encontrada.");
                        return resposta;
                    }
                    // The amount is in cents with banker's rounding: Valor 10.005 gives 1000.5 and
                    // then 1000, while 10.015 gives 1001.5 and then 1002. The document keeps
                    // digits only ("123.456.789-09" becomes "12345678909"). A null due date sends
                    // due_at as null. The code joins receivable and instalment number, e.g.
                    // "57-3".
                    var retorno = ClienteApiJson.Post(ChaveUrl, "orders", new
                    {
                        code = $"{codigoLancamento}-{parcela.Numero}",
                        customer = new { name = parcela.Nome, document = new string((parcela.Documento ?? "").Where(char.IsDigit).ToArray()) },
                        items = new[] { new { amount = (long)decimal.Round(parcela.Valor * 100m), description = $"Parcela {parcela.Numero} do lançamento {codigoLancamento}", quantity = 1 } },
                        payments = new[] { new { payment_method = "boleto", boleto = new { due_at = parcela.Vencimento?.ToString("yyyy-MM-dd") } } }
                    }, Chave);
                    // Only the first charge of the order is used. Without one, the UPDATE still
                    // runs and stores null as the charge id.
                    var cobranca = retorno?["charges"]?.FirstOrDefault();
                    contexto.Execute("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DS_ID_COBRANCA_PAGARME = @cobranca WHERE CD_ID = @parcela",
                        new DataParameter("cobranca", (string)cobranca?["id"]), new DataParameter("parcela", codigoParcela));
                    // The slip fields come from the charge's last transaction; Url prefers "pdf"
                    // and falls back to "url".
                    var transacao = cobranca?["last_transaction"];
                    resposta.Dados = new RetornoBoleto
                    {
                        CodigoParcela = codigoParcela,
                        Url = (string)transacao?["pdf"] ?? (string)transacao?["url"],
                        LinhaDigitavel = (string)transacao?["line"],
                        CodigoBarras = (string)transacao?["barcode"],
                        NossoNumero = (string)transacao?["nosso_numero"]
                    };
                    resposta.Sucesso = true;
                }
            }
            catch (System.InvalidOperationException ex)
            {
                // A refusal arrives here as InvalidOperationException: its text becomes the
                // message and Sucesso stays false. Other exception types propagate.
                resposta.Mensagens.Add(ex.Message);
            }
            return resposta;
        }

        /// <summary>
        /// The receivable's instalments at Pagar.me: on deleting the receivable their charges are checked and cancelled, otherwise each instalment's
        /// slip order is sent; the slips, and every message of what went wrong.
        /// </summary>
        public ResponseBase<IEnumerable<RetornoBoleto>> EnvioPedidoPagamentoContaReceber(int codigoLancamento, bool exclusao)
        {
            var resposta = new ResponseBase<IEnumerable<RetornoBoleto>> { Mensagens = new List<string>() };
            var boletos = new List<RetornoBoleto>();
            List<int> parcelas;
            // The ids are loaded first, in NR_PARCELA order, and this context is closed before any
            // API call.
            using (var contexto = new BancoContexto())
                parcelas = contexto.Query<int>("SELECT CD_ID FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = @lancamento ORDER BY NR_PARCELA",
                    new DataParameter("lancamento", codigoLancamento)).ToList();
            foreach (var parcela in parcelas)
            {
                if (exclusao)
                {
                    // Each instalment is reloaded as an entity in its own context; First throws if
                    // the row has vanished since the id list was read.
                    using (var contexto = new BancoContexto())
                        resposta.Mensagens.AddRange(VerificarECancelar(contexto.GetTable<TituloReceberParcela>().First(p => p.Codigo == parcela)));
                    // On deletion no order is sent.
                    continue;
                }
                var envio = EnvioPedidoPagamentoParcela(codigoLancamento, parcela);
                resposta.Mensagens.AddRange(envio.Mensagens);
                // Dados is null when the instalment was not found or the API refused, so only real
                // slips are collected.
                if (envio.Dados != null)
                    boletos.Add(envio.Dados);
            }
            resposta.Dados = boletos;
            // Success means no instalment produced a message. A receivable with no instalments
            // gives Sucesso true and an empty list.
            resposta.Sucesso = resposta.Mensagens.Count == 0;
            return resposta;
        }

        /// <summary>
        /// Row shape of the query in EnvioPedidoPagamentoParcela; the property names match its
        /// column aliases.
        /// </summary>
        private class ParcelaEnvio
        {
            public int Codigo { get; set; }
            public int Numero { get; set; }
            public decimal Valor { get; set; }
            public System.DateTime? Vencimento { get; set; }
            public int? CodigoEntidade { get; set; }
            public string Nome { get; set; }
            public string Documento { get; set; }
        }
    }
}
