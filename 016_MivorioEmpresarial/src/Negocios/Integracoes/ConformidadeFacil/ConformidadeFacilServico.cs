/*
 * Downloads the IBS/CBS tax classification list from the Conformidade Fácil API and upserts it
 * into TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS. ImportarClassificacaoTributaria checks the
 * configured address, makes one GET (optionally with a client certificate), filters the CSTs
 * locally, and passes each classification to Gravar. Gravar tries an UPDATE first and inserts when
 * no row was changed.
 */
using System;
using System.Configuration;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace Mivorio.Empresarial.Negocios.Integracoes.ConformidadeFacil
{
    /// <summary>
    /// Imports the IBS/CBS tax classifications of the "Conformidade Fácil" API (at the "UrlApiConformidadeFacil"
    /// entry of the program's appSettings, authenticated by the company's certificate) into
    /// TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS: the API lists each CST with its classifications (code,
    /// description and IBS/CBS rates); an existing CST and classification is updated, a new one inserted.
    /// </summary>
    public class ConformidadeFacilServico
    {
        /// <summary>
        /// Read from appSettings once, when the type is first used; because the setter is public,
        /// the address can be replaced for all instances.
        /// </summary>
        public static string UrlApi { get; set; } = ConfigurationManager.AppSettings["UrlApiConformidadeFacil"];

        private readonly X509Certificate2 _certificado;
        private readonly int _codigoUsuario;

        public ConformidadeFacilServico(X509Certificate2 certificado, int codigoUsuario)
        {
            _certificado = certificado;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>Imports the classifications of the CST given, or of every CST when none is given.</summary>
        public async Task ImportarClassificacaoTributaria(string codigoCst)
        {
            // Fails before any request when no address is set.
            if (string.IsNullOrWhiteSpace(UrlApi))
                throw new InvalidOperationException("Endereço da api Conformidade Fácil não configurado (UrlApiConformidadeFacil).");

            var cliente = new RestClient(UrlApi);
            // The certificate is attached only when one was given; otherwise the request goes out
            // without client authentication.
            if (_certificado != null)
                cliente.ClientCertificates = new X509CertificateCollection { _certificado };
            // The whole list is always requested; selecting a single CST happens only in the
            // filter below.
            var resposta = await cliente.ExecuteAsync(new RestRequest("classificacoes-tributarias", Method.GET)).ConfigureAwait(false);
            var corpo = resposta.Content ?? "";
            // Includes the HTTP status and the response body in the message; nothing is written in
            // this case.
            if (!resposta.IsSuccessful)
                throw new InvalidOperationException($"A api Conformidade Fácil recusou a consulta ({(int)resposta.StatusCode}): {corpo}");

            // The body must be a JSON array; entries that are not objects are ignored. The CST is
            // compared exactly after trimming only the argument, so "01 " matches a CST of "01". A
            // blank codigoCst keeps every entry.
            var csts = JArray.Parse(corpo).OfType<JObject>()
                .Where(c => string.IsNullOrWhiteSpace(codigoCst) || (string)c["CST"] == codigoCst.Trim());
            // One context is shared by all writes. A CST without a classificacoesTributarias array
            // contributes nothing.
            using (var contexto = new BancoContexto())
                foreach (var cst in csts)
                    foreach (var classificacao in (cst["classificacoesTributarias"] as JArray ?? new JArray()).OfType<JObject>())
                        Gravar(contexto, (string)cst["CST"], classificacao);
        }

        private void Gravar(BancoContextoBase contexto, string cst, JObject classificacao)
        {
            // A missing rate is stored as 0. The same parameter array serves both the UPDATE and
            // the INSERT.
            var parametros = new[]
            {
                new DataParameter("cst", cst),
                new DataParameter("classificacao", (string)classificacao["cClassTrib"]),
                new DataParameter("descricao", (string)classificacao["DescricaoClassTrib"]),
                new DataParameter("ibs", (decimal?)classificacao["pAliqIBS"] ?? 0m),
                new DataParameter("cbs", (decimal?)classificacao["pAliqCBS"] ?? 0m),
                new DataParameter("usuario", _codigoUsuario),
            };
            // The UPDATE's affected-row count decides the path: 0 means the CST and classification
            // pair is new, so it is inserted with both the creation and update user and dates set.
            if (contexto.Executar("UPDATE TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS SET DS_CLASSIFICACAO_TRIBUTARIA = @descricao, NR_ALIQUOTA_IBS = @ibs, NR_ALIQUOTA_CBS = @cbs, " +
                                  "CD_USUARIOAT = @usuario, DT_ATUALIZACAO = GETDATE() WHERE CD_CST_IBS_CBS = @cst AND CD_CLASSIFICACAO_TRIBUTARIA = @classificacao", parametros) == 0)
                contexto.Executar("INSERT INTO TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS (CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA, DS_CLASSIFICACAO_TRIBUTARIA, NR_ALIQUOTA_IBS, " +
                                  "NR_ALIQUOTA_CBS, CD_USUARIO, DT_CADASTRO, CD_USUARIOAT, DT_ATUALIZACAO) VALUES (@cst, @classificacao, @descricao, @ibs, @cbs, @usuario, GETDATE(), @usuario, GETDATE())",
                    parametros);
        }
    }
}
