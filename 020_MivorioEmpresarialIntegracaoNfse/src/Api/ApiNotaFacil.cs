/*
 * Typed client for the NotaFacil NFS-e service. Each public method maps one operation (company,
 * city, certificate, parameters, invoice draft, issue, lookup, cancel) to an HTTP verb and path.
 * It sends the request through the base class's ExecutarRequisicao and deserializes the raw
 * response text into the matching return type. The constructor logs in before anything else, so
 * later calls can carry the bearer token held in the shared _token field. HTTP error bodies are
 * deserialized the same way as successes, so callers must inspect the status fields of the
 * returned object.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Cidade;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Empresa;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Login;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.ParametrosEmpresa;
using RestSharp;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Api
{
    public class ApiNotaFacil : ApiNotaFacilBase
    {
        /// <summary>
        /// The base constructor creates the REST client first. Login then runs while _token is
        /// still null, so that request authenticates with the secret-key header. If the response
        /// has no DadosToken, _token stays null and every later request also falls back to the
        /// secret-key header.
        /// </summary>
        public ApiNotaFacil(string urlBase, string codigoEmpresaNotaFacil) : base(urlBase)
        {
            _token = ObterTokenAcesso(codigoEmpresaNotaFacil).DadosToken?.Token;
        }

        private RetornoToken ObterTokenAcesso(string codigoEmpresaNotaFacil)
        {
            // Sends an empty LoginEnvio body. The company code travels only in the consumer-id
            // header.
            var retorno = ExecutarRequisicao(Method.POST, "/auth/login", new LoginEnvio(), codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<RetornoToken>(retorno);
        }

        public EmpresaRetorno CadastrarEmpresa(EmpresaEnvio empresa)
        {
            // Passing null as the company code leaves the consumer-id header off this call. Every
            // other method forwards the caller's code.
            var retorno = ExecutarRequisicao(Method.POST, "/empresa/salvar", empresa, null);

            return JsonConvert.DeserializeObject<EmpresaRetorno>(retorno);
        }

        public EmpresaRetorno BuscarEmpresa(string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.GET, "/empresa/logada", null, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<EmpresaRetorno>(retorno);
        }

        public EmpresaRetorno AtualizarEmpresa(EmpresaEnvio empresa, int? codigoEmpresa, string codigoEmpresaNotaFacil)
        {
            // The optional id is appended as a path segment: null gives "/empresa/atualizar", and
            // 15 gives "/empresa/atualizar/15".
            var retorno = ExecutarRequisicao(Method.PUT, string.Concat("/empresa/atualizar", codigoEmpresa == null ? "" : string.Format("/{0}", codigoEmpresa)),
                empresa, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<EmpresaRetorno>(retorno);
        }

        public CidadeRetorno ObterDadosCidade(string codigoIbge, string codigoEmpresaNotaFacil)
        {
            // The IBGE code is concatenated into the query string exactly as given, with no URL
            // encoding.
            var retorno = ExecutarRequisicao(Method.GET, "/cidade?codigo_ibge="+ codigoIbge, null, codigoEmpresaNotaFacil );

            return JsonConvert.DeserializeObject<CidadeRetorno>(retorno);
        }

        public CertificadoRetorno CadastrarCertificado(CertificadoEnvio certificado, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.POST, string.Format("/certificado/salvar"), certificado, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<CertificadoRetorno>(retorno);
        }

        public Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado.DeletarCertificadoRetorno DeletarCertificado(int codigoCertificado, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.DELETE, string.Format("/certificado/deletar/{0}", codigoCertificado), null, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado.DeletarCertificadoRetorno>(retorno);
        }

        public ParametrosRetorno CadastrarParametros(ParametrosEnvio parametros, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.POST, string.Format("/nfse/params/salvar"), parametros, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<ParametrosRetorno>(retorno);
        }

        public NotaFiscalRetorno CadastrarNota(NotaFiscalEnvio notaFiscal, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.POST, string.Format("/nfse/salvar"), notaFiscal, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<NotaFiscalRetorno>(retorno);
        }

        public NotaFiscalRetorno AtualizarNotaFiscal(NotaFiscalEnvio notaFiscalEmissao, int codigoLancamento, string codigoEmpresaNotaFacil)
        {
            // codigoLancamento identifies the stored invoice entry, so 42 gives
            // "/nfse/atualizar/42". DeletarNotaFiscal and BuscarNotaPorId build their paths from
            // the same id.
            var retorno = ExecutarRequisicao(Method.PUT, string.Format("/nfse/atualizar/{0}", codigoLancamento), 
                notaFiscalEmissao, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<NotaFiscalRetorno>(retorno);
        }

        public DeletarNotaFiscalRetorno DeletarNotaFiscal(int codigoLancamento, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.DELETE, string.Format("/nfse/deletar/{0}", codigoLancamento), null, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<DeletarNotaFiscalRetorno>(retorno);
        }

        public NotaFiscalEmissaoRetorno EmitirNota(NotaFiscalEmissao notaFiscalEmissao, string codigoEmpresaNotaFacil)
        {
            // Emission posts a NotaFiscalEmissao, not the NotaFiscalEnvio used for saving. It
            // returns the same type as BuscarNotaPorId, so an emission result and a later lookup
            // by id can be handled alike.
            var retorno = ExecutarRequisicao(Method.POST, "/nfse/emitir", notaFiscalEmissao, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<NotaFiscalEmissaoRetorno>(retorno);
        }

        public NotaFiscalEmissaoRetorno BuscarNotaPorId(int codigoLancamento, string codigoEmpresaNotaFacil)
        {
            var retorno = ExecutarRequisicao(Method.GET, string.Format("/nfse/id/{0}", codigoLancamento), null, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<NotaFiscalEmissaoRetorno>(retorno);
        }

        public NotaFiscalCancelamentoRetorno CancelarNota(NotaFiscalCancelamento notaFiscalCancelamento, string codigoEmpresaNotaFacil)
        {
            // Cancellation is a POST carrying a body, unlike DeletarNotaFiscal, which issues a
            // DELETE on the id.
            var retorno = ExecutarRequisicao(Method.POST, string.Format("/nfse/cancelar"), notaFiscalCancelamento, codigoEmpresaNotaFacil);

            return JsonConvert.DeserializeObject<NotaFiscalCancelamentoRetorno>(retorno);
        }
    }
}
