using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Global;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using System;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Classe que representa a funcionalidade do processo de definição do WebService do MDF-e.
    /// </summary>
    public class WebServiceMDFe
    {
        /// <summary>
        /// Kept to sign each request sent through the built service.
        /// </summary>
        X509Certificate2 Certificado;
        /// <summary>
        /// Its numeric value becomes the cUF header field, e.g. an enum value of 35 is sent as
        /// "35".
        /// </summary>
        UnidadeFederativa UF;

        /// <summary>
        /// Construtor da Classe do WebService do MDF-e.
        /// </summary>
        /// <param name="Certificado">Certificado da Empresa.</param>
        /// <param name="UF"> UF de Emissão.</param>
        public WebServiceMDFe(X509Certificate2 Certificado, UnidadeFederativa UF)
        {
            this.Certificado = Certificado;
            this.UF = UF;
        }

        /// <summary>
        /// Gera o Webservice do MDF-e.
        /// </summary>
        /// <param name="wsdl">Definições do Wsdl.</param>
        /// <returns>Retorna um WebService do tipo do TMDFeWebService.</returns>
        IWebService WebService(Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Wsdl wsdl)
        {
            // The generated proxy type is not known at compile time, so the header is set through
            // reflection by property name.
            WebService ws = new WebService(wsdl.Url, wsdl.ServiceName, Certificado);

            // Throws if the proxy has no mdfeCabecMsgValue property; the header object is created
            // from that property's own type.
            object cabec = Activator.CreateInstance(
                            ws.WebServiceInstance.GetType()
                            .GetProperty("mdfeCabecMsgValue").PropertyType);

            cabec.GetType().GetProperty("cUF").SetValue(
                cabec, ((int)UF).ToString(), null);

            // The data version must match the "1.00" layout version the XML generators use.
            cabec.GetType().GetProperty("versaoDados").SetValue(
                cabec, "1.00", null);

            // The header is attached to the proxy so every call made through the returned service
            // carries it.
            ws.WebServiceInstance.GetType().GetProperty("mdfeCabecMsgValue").SetValue(
                ws.WebServiceInstance, cabec, null);

            return ws;
        }

        /// <summary>
        /// Seleciona a instancia do mdfe para ser enviada.
        /// </summary>
        /// <param name="wsdl">Wsdl a ser setado.</param>
        /// <returns>Retorna a instancia do mdfe pronto para ser enviada.</returns>
        public IWebService GetWebService(Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Wsdl wsdl)
        {
            return WebService(wsdl);
        }
    }
}
