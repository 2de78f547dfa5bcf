using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Certificado
{
    /// <summary>
    /// The NFS-e settings' certificate: it is put in the certificate store of the branch (CentralCertificadosServico)
    /// and its holder's tax number read from it.
    /// </summary>
    public class CertificadoServico
    {
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public CertificadoServico(BancoContextoBase contexto, int codigoUsuario, int codigoEmpresa, int codigoFilial)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>
        /// Records the certificate (with its private key, exported under the password) as the branch's certificate in the
        /// store; "" when done, else the reason: the branch already has this certificate, or the certificate could not be
        /// exported with its key.
        /// </summary>
        public Task<string> CadastrarCentralCertificados(X509Certificate2 certificado, string senha)
        {
            return Task.Run(() =>
            {
                var central = new CentralCertificadosServico();
                central.ConfigurarEmpresa(_codigoEmpresa, _codigoFilial);
                if (central.ObterUsoCentralCertificados() == true)
                {
                    try
                    {
                        if (string.Equals(central.ObterCertificadoParaAssinatura().Thumbprint, certificado.Thumbprint, StringComparison.OrdinalIgnoreCase))
                            return "A filial já possui certificado cadastrado na Central de Certificados.";
                    }
                    catch (InvalidOperationException)
                    {
                        // The recorded certificate is gone or expired: the new one replaces it.
                    }
                }

                var arquivo = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".pfx");
                try
                {
                    File.WriteAllBytes(arquivo, certificado.Export(X509ContentType.Pkcs12, senha));
                    central.CadastrarCertificadoDigital(true, arquivo, senha);
                    return "";
                }
                catch (Exception ex)
                {
                    return ex.Message;
                }
                finally
                {
                    if (File.Exists(arquivo))
                        File.Delete(arquivo);
                }
            });
        }

        /// <summary>The branch's signing certificate from the certificates central (it raises when the branch has none or it expired).</summary>
        public Task<X509Certificate2> ObterCertificado()
        {
            return Task.Run(() =>
            {
                var central = new CentralCertificadosServico();
                central.ConfigurarEmpresa(_codigoEmpresa, _codigoFilial);
                return central.ObterCertificadoParaAssinatura();
            });
        }

        /// <summary>
        /// The holder's CNPJ or CPF (digits only): the ICP-Brasil certificates name it after the holder's name in the subject's
        /// common name ("NAME:12345678000190"); "" when the certificate carries none.
        /// </summary>
        public string ObterInscricaoFederal(X509Certificate2 certificado)
        {
            var nome = certificado?.GetNameInfo(X509NameType.SimpleName, false) ?? "";
            var posicao = nome.LastIndexOf(':');
            var digitos = new string((posicao >= 0 ? nome.Substring(posicao + 1) : nome).Where(char.IsDigit).ToArray());
            return digitos.Length == 14 || digitos.Length == 11 ? digitos : "";
        }
    }
}
