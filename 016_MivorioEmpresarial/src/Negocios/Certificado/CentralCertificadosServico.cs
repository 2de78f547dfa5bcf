using System;
using System.IO;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.Empresarial.Negocios.Certificado
{
    /// <summary>
    /// The certificate store ("Central de Certificados") the program signs with: the chosen A1 certificate is
    /// imported into the user's personal store (CurrentUser\My), and for each company and branch a small file
    /// in the user's application data keeps whether the store is used and the certificate's thumbprint.
    /// </summary>
    public class CentralCertificadosServico
    {
        private int _codigoEmpresa;
        private int _codigoFilial;

        /// <summary>The company and branch whose choice is read and written from now on.</summary>
        public void ConfigurarEmpresa(int codigoEmpresa, int codigoFilial)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        private string CaminhoConfiguracao => Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
            "Mivorio", "CentralCertificados", $"{_codigoEmpresa}_{_codigoFilial}.txt");

        /// <summary>Whether the branch signs with the store; null while the choice was never made.</summary>
        public bool? ObterUsoCentralCertificados()
        {
            if (!File.Exists(CaminhoConfiguracao))
                return null;
            return File.ReadAllText(CaminhoConfiguracao).Split('|')[0] == "1";
        }

        /// <summary>
        /// Records the choice. When the store is used, the certificate file is opened with its password and
        /// imported into the user's store (its key kept), and its thumbprint recorded; the password is not kept.
        /// </summary>
        public void CadastrarCertificadoDigital(bool usarCentral, string caminhoCertificado, string senha)
        {
            var linha = "0";
            if (usarCentral)
            {
                var certificado = new X509Certificate2(caminhoCertificado, senha, X509KeyStorageFlags.PersistKeySet | X509KeyStorageFlags.UserKeySet);
                var repositorio = new X509Store(StoreName.My, StoreLocation.CurrentUser);
                repositorio.Open(OpenFlags.ReadWrite);
                try
                {
                    repositorio.Add(certificado);
                }
                finally
                {
                    repositorio.Close();
                }
                linha = "1|" + certificado.Thumbprint;
            }
            Directory.CreateDirectory(Path.GetDirectoryName(CaminhoConfiguracao));
            File.WriteAllText(CaminhoConfiguracao, linha);
        }

        /// <summary>Turns the store off for the branch (the certificate stays in the user's store).</summary>
        public void DesabilitarCentralCertificados()
        {
            CadastrarCertificadoDigital(false, null, null);
        }

        /// <summary>
        /// The recorded certificate, from the user's store. InvalidOperationException when none is recorded,
        /// it is no longer in the store, has no private key or has expired.
        /// </summary>
        public X509Certificate2 ObterCertificadoParaAssinatura()
        {
            var partes = File.Exists(CaminhoConfiguracao) ? File.ReadAllText(CaminhoConfiguracao).Split('|') : new string[0];
            if (partes.Length < 2 || partes[0] != "1")
                throw new InvalidOperationException("Nenhum certificado digital foi cadastrado na Central de Certificados.");

            var repositorio = new X509Store(StoreName.My, StoreLocation.CurrentUser);
            repositorio.Open(OpenFlags.ReadOnly);
            try
            {
                var encontrados = repositorio.Certificates.Find(X509FindType.FindByThumbprint, partes[1], false);
                if (encontrados.Count == 0 || !encontrados[0].HasPrivateKey)
                    throw new InvalidOperationException("O certificado digital da Central de Certificados não foi encontrado.");
                if (encontrados[0].NotAfter < DateTime.Now)
                    throw new InvalidOperationException($"O certificado digital da Central de Certificados venceu em {encontrados[0].NotAfter:dd/MM/yyyy}.");
                return encontrados[0];
            }
            finally
            {
                repositorio.Close();
            }
        }
    }
}
