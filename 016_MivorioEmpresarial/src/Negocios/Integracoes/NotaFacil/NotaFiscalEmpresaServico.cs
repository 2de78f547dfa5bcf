using System;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;

namespace Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
{
    /// <summary>
    /// The branch's company at the Nota Fácil NFS-e API ("UrlApiNotaFacil" of the program's appSettings), by the CNPJ and
    /// token of the branch's NFS-e settings (TBL_NFSE_CONFIGURACOES): whether its digital certificate stands registered
    /// there, and the removal of that registration.
    /// </summary>
    public class NotaFiscalEmpresaServico
    {
        private const string ChaveUrl = "UrlApiNotaFacil";
        private readonly IRepositorioBase _repositorio;
        private readonly long _codigoEmpresa;
        private readonly long _codigoFilial;

        public NotaFiscalEmpresaServico(IRepositorioBase repositorio, long codigoEmpresa, long codigoFilial)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>True when the API holds the company's certificate; False when it refuses or is not reached.</summary>
        public bool ValidaCadastroCertificado()
        {
            try
            {
                var configuracao = Configuracao();
                ClienteApiJson.Get(ChaveUrl, $"empresas/{Documento(configuracao)}/certificado", configuracao?.TokenTransmissao);
                return true;
            }
            catch (InvalidOperationException)
            {
                return false;
            }
        }

        /// <summary>Removes the company's certificate at the API; the API's message, or why it failed.</summary>
        public string DeletarCertificado()
        {
            try
            {
                var configuracao = Configuracao();
                var retorno = ClienteApiJson.Post(ChaveUrl, $"empresas/{Documento(configuracao)}/certificado/excluir",
                    new { empresa = _codigoEmpresa, filial = _codigoFilial }, configuracao?.TokenTransmissao);
                var mensagem = retorno is Newtonsoft.Json.Linq.JObject objeto ? (string)objeto["mensagem"] : retorno?.ToString();
                return string.IsNullOrWhiteSpace(mensagem) ? "Certificado removido da Api Nota Fácil." : mensagem;
            }
            catch (InvalidOperationException ex)
            {
                return ex.Message;
            }
        }

        private ConfiguracaoNfse Configuracao()
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoNfse>().FirstOrDefault(c => c.CodigoEmpresa == _codigoEmpresa && c.CodigoFilial == _codigoFilial);
        }

        private static string Documento(ConfiguracaoNfse configuracao) =>
            new string((configuracao?.NumeroCpfCnpj ?? "").Where(char.IsDigit).ToArray());
    }
}
