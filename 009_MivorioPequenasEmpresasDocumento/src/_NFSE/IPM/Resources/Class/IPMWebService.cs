/*
 * Sends an NFS-e request as a multipart file upload. ExecuteMethod writes parameters[4] to
 * ipm_request.xml in the application base directory, posts it as field f1 with login, password and
 * city form values, and adds headers built from the CPFCNPJ and password. NotaIPM fixes the slot
 * order: user, password, city, CPFCNPJ, XML.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Text;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class
{
    public class IPMWebService : IWebService
    {
        #region Global
        #region Declarações
        private string url;
        #endregion
        #region Construtores
        public IPMWebService(string url)
        {
            this.url = url;
        }
        #endregion
        #region Métodos
        #region Métodos estáticos
        public T ExecuteMethod<T>(string methodName, params object[] parameters)
        {
            string arquivo = AppDomain.CurrentDomain.BaseDirectory + "ipm_request.xml";
            File.WriteAllText(arquivo, parameters[4].ToString());

            var parametros = new NameValueCollection();
            parametros.Add("login", parameters[0].ToString());
            parametros.Add("senha", parameters[1].ToString());
            parametros.Add("cidade", parameters[2].ToString());

            var upload = new NfseUploadArquivo
            {
                Url = url,
                FileToUpload = arquivo,
                FileParameter = "f1",
                ContentType = "application/xml",
                Nvc = parametros,
                Header = ObterHeader(parameters)
            };
            object retorno = upload.HttpUploadFile();

            // The upload result is cast directly to T, so callers must ask for the type
            // HttpUploadFile returns.
            return (T)retorno;
        }

        private NameValueCollection ObterHeader(params object[] parameters)
        {
            var header = new NameValueCollection();
            header.Add("username", parameters[3].ToString());
            header.Add("password", parameters[1].ToString());
            // The header user is the CPFCNPJ in slot 3, not the login in slot 0. For example,
            // "123:abc" encodes to MTIzOmFiYw==.
            header.Add("Authorization", "Basic " + Convert.ToBase64String(UTF8Encoding.UTF8.GetBytes(string.Format("{0}:{1}", parameters[3], parameters[1]))));
            return header;
        }
        #endregion
        #endregion
        #endregion
    }
}
