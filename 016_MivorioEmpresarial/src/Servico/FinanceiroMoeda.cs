/*
 * Keeps the central bank's currency list and quotes in the database, reading them as JSON from the
 * PTAX API through ClienteApiJson. CadastrarTodasMoedas adds the currencies whose symbol is not
 * yet stored. BuscarCotacaoMoeda finds the symbol linked to a program currency and looks for a
 * quote over the last days. It exposes the quote in CotacaoMoeda and records its selling value
 * both as a new quote row and as the central-bank currency's latest quote.
 */
using System;
using System.Globalization;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Common.Http;
using Newtonsoft.Json.Linq;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>A currency quote of the central bank: the selling value and its date.</summary>
    public class CotacaoMoedaBancoCentral
    {
        public decimal ValorCompra { get; set; }
        public decimal ValorVenda { get; set; }
        /// <summary>
        /// Text in dd/MM/yyyy, taken from the quote's date and hour.
        /// </summary>
        public string DataCotacao { get; set; }
    }

    /// <summary>
    /// The central bank's currencies and quotes (PTAX), read from the API at the "UrlApiBancoCentralPtax" entry of the program's
    /// appSettings: the currency list into TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL, and a currency's latest quote (through its
    /// CD_MOEDA_BANCO_CENTRAL in TBL_FINANCEIRO_MOEDAS) into TBL_FINANCEIRO_MOEDAS_COTACAO and CotacaoMoeda.
    /// </summary>
    public class FinanceiroMoeda
    {
        private const string ChaveUrl = "UrlApiBancoCentralPtax";
        /// <summary>
        /// Stored as both creator and updater of the quote rows.
        /// </summary>
        private readonly int _codigoUsuario;

        /// <summary>
        /// Null until BuscarCotacaoMoeda finds a quote; each successful call replaces it.
        /// </summary>
        public CotacaoMoedaBancoCentral CotacaoMoeda { get; private set; }

        public FinanceiroMoeda(int codigoUsuario)
        {
            _codigoUsuario = codigoUsuario;
        }

        public void CadastrarTodasMoedas()
        {
            var moedas = ClienteApiJson.Get(ChaveUrl, "Moedas?$format=json")["value"];
            using (var contexto = new BancoContexto())
                foreach (var moeda in moedas)
                {
                    var sigla = (string)moeda["simbolo"];
                    // A symbol already in DS_SIGRA is skipped, so running again only adds the
                    // currencies the API has gained.
                    if (contexto.Query<int>("SELECT COUNT(*) FROM TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL WHERE DS_SIGRA = @sigla", new DataParameter("sigla", sigla)).First() > 0)
                        continue;
                    contexto.Execute("INSERT INTO TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL (DS_SIGRA, DS_MOEDA, DS_PAIS) VALUES (@sigla, @moeda, @pais)",
                        new DataParameter("sigla", sigla), new DataParameter("moeda", (string)moeda["nomeFormatado"]), new DataParameter("pais", (string)moeda["tipoMoeda"]));
                }
        }

        public void BuscarCotacaoMoeda(int codigoMoeda, string formulario)
        {
            using (var contexto = new BancoContexto())
            {
                // Null when the currency does not exist or is not linked, which ends the call with
                // an exception before any request is made.
                var sigla = contexto.Query<string>(
                    "SELECT B.DS_SIGRA FROM TBL_FINANCEIRO_MOEDAS M INNER JOIN TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL B ON B.CD_MOEDA_BANCO_CENTRAL = M.CD_MOEDA_BANCO_CENTRAL WHERE M.CD_MOEDA = @moeda",
                    new DataParameter("moeda", codigoMoeda)).FirstOrDefault();
                if (string.IsNullOrWhiteSpace(sigla))
                    throw new InvalidOperationException("A moeda não está vinculada a uma moeda do Banco Central.");

                JToken cotacao = null;
                // Tries today and each earlier day, ten days at most (today back to nine days
                // ago), stopping at the first day whose "value" list has an entry. The last entry
                // of that day's list is taken, and the date goes into the URL as MM-dd-yyyy.
                for (var dia = DateTime.Today; cotacao == null && dia > DateTime.Today.AddDays(-10); dia = dia.AddDays(-1))
                    cotacao = ClienteApiJson.Get(ChaveUrl, $"CotacaoMoedaDia(moeda=@moeda,dataCotacao=@dataCotacao)?@moeda='{sigla}'&@dataCotacao='{dia:MM-dd-yyyy}'&$format=json")["value"]?.LastOrDefault();
                if (cotacao == null)
                    throw new InvalidOperationException("O Banco Central não retornou cotação para a moeda.");

                // Parsed with the invariant culture so the result does not depend on the machine's
                // regional format.
                var data = DateTime.Parse((string)cotacao["dataHoraCotacao"], CultureInfo.InvariantCulture);
                CotacaoMoeda = new CotacaoMoedaBancoCentral { ValorCompra = (decimal)cotacao["cotacaoCompra"], ValorVenda = (decimal)cotacao["cotacaoVenda"], DataCotacao = data.ToString("dd/MM/yyyy") };

                // The currency's next item: stored quotes 1 to 4 give 5, and none gives 1.
                var item = (contexto.Query<int?>("SELECT MAX(CD_ITEM) FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = @moeda", new DataParameter("moeda", codigoMoeda)).FirstOrDefault() ?? 0) + 1;
                // Only the selling value is stored as the quote.
                contexto.Execute("INSERT INTO TBL_FINANCEIRO_MOEDAS_COTACAO (CD_MOEDA, CD_ITEM, DT_COTACAO, VL_COTACAO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES (@moeda, @item, @data, @valor, @usuario, @usuario, GETDATE(), GETDATE())",
                    new DataParameter("moeda", codigoMoeda), new DataParameter("item", item), new DataParameter("data", data), new DataParameter("valor", CotacaoMoeda.ValorVenda), new DataParameter("usuario", _codigoUsuario));
                contexto.Execute("UPDATE TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL SET VL_ULTIMA_COTACAO = @valor, DT_ULTIMA_COTACAO = @data WHERE DS_SIGRA = @sigla",
                    new DataParameter("valor", CotacaoMoeda.ValorVenda), new DataParameter("data", data), new DataParameter("sigla", sigla));
            }
        }
    }
}
