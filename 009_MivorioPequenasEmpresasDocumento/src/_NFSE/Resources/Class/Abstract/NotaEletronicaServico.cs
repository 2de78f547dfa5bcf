/*
 * Base for service-note providers that call a SOAP service through IWebService. Each public
 * operation records CurrentOperation, asks the subclass for method parameters, calls the method
 * named by the matching property, and converts the raw reply with GetNFSERetorno. Transmitir also
 * passes the reply through GetReturnTrasmitir first. Subclasses fill in names and settings in
 * InitializeParameters, which both constructors run. Helpers serialize request objects, optionally
 * validate them against schemas, and set XmlSerializer Specified flags.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Constants;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utilitarios.Extensions;


namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Abstract
{
    public abstract class NotaEletronicaServico : NotaEletronica, INFSE
    {
        public NotaEletronicaServico(X509Certificate2 certificado, Ambiente ambiente)
            : base(certificado, ambiente)
        {
            // This virtual call runs from a constructor, so the override executes before any
            // derived constructor body. It sees derived field initializers but not fields that the
            // derived constructor assigns.
            InitializeParameters();
        }


        public NotaEletronicaServico(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao configuracaoNFSe) 
            : base(certificado, ambiente, configuracaoNFSe)
        {
            InitializeParameters();
        }

        protected abstract void InitializeParameters();

        protected abstract string GetWsdl();

        protected abstract object GetReturnTrasmitir(object webMethodReturn);

        /// <summary>
        /// This is the default for providers without this operation: it throws
        /// NotSupportedException naming the runtime provider type. The cancel and query variants
        /// below behave the same way.
        /// </summary>
        protected virtual object[] GetWebMethodParamsTransmitir()
            => throw new NotSupportedException("O provedor " + GetType().Name + " não oferece esta operação.");

        protected virtual object[] GetWebMethodParamsCancelar(NFSECancelar dados)
            => throw new NotSupportedException("O provedor " + GetType().Name + " não oferece esta operação.");

        protected virtual object[] GetWebMethodParamsConsultar(NFSEConsultar dados)
            => throw new NotSupportedException("O provedor " + GetType().Name + " não oferece esta operação.");

        protected abstract NFSERetorno GetNFSERetorno(object webMethodReturn);

        protected string Xml { get; set; }

        protected string ServiceName { get; set; }

        protected string TrasmitirWebServiceMethodName { get; set; }

        protected string CancelarWebServiceMethodName { get; set; }

        protected string ConsultarWebServiceMethodName { get; set; }

        protected Operation CurrentOperation { get; set; }

        protected NFSETransmitir NFSETransmitir { get; set; }

        protected XmlSerializerNamespaces Namespaces { get; set; } = null;

        /// <summary>
        /// A property counts as unset when it is null, an empty string, or a zero int, decimal or
        /// sbyte. Every other type counts as set even at its default: an int of 0 leaves its
        /// Specified flag alone, while a bool false or a zero double sets it.
        /// </summary>
        private bool IsNullOrInvalid(object value)
        {
            if (value == null)
                return true;
            if (value is string)
                return (string)value == String.Empty;
            if (value is int)
                return ((int)value) == 0;
            if (value is decimal)
                return (decimal)value == 0M;
            if (value is sbyte)
                return ((sbyte)value) == 0;

            return false;
        }

        private void DefinirProtocolosTlsSsl()
        {
            //Define os protocolos de segurança que serão usados pelas classes de comunicação da framework para acesso às URLs do webservice.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            //Aceita somente certificados de servidor válidos.
            ServicePointManager.ServerCertificateValidationCallback = delegate (Object obj, X509Certificate certificate, X509Chain chain, SslPolicyErrors errors) { return errors == SslPolicyErrors.None; };
            //Atualização para o .net 4.5 habilitando essa opção envia o certificado no request
            ServicePointManager.Expect100Continue = true;
        }

        private object GetWebMethodReturn()
        {
            try
            {
                // Reads NFSETransmitir, so Transmitir must store it first. When its Protocolo is
                // non-blank, no request is sent and null flows on to GetReturnTrasmitir, which
                // must therefore accept null.
                DefinirProtocolosTlsSsl();

                //Se já possui o protocolo não faz a chamada para não realizar uma nova NFSe.
                return !String.IsNullOrWhiteSpace(NFSETransmitir.Protocolo) ? null : GetWebService().ExecuteMethod<object>(TrasmitirWebServiceMethodName, GetWebMethodParamsTransmitir());
            }
            catch (Exception excpt)
            {
                // Any failure is rewrapped as a plain Exception whose message is the original
                // message followed by its stack trace. No inner exception is attached, so callers
                // cannot catch the original type.
                throw new Exception(excpt.Message + " - " + excpt.StackTrace);
            }

        }

        /// <summary>
        /// Walks target by reflection. For each populated property, it sets to true the bool
        /// property named after it plus Specified, when one exists; XmlSerializer reads that flag
        /// to decide whether to emit the value. Properties whose names contain "Specified" are
        /// skipped, and flags are only ever set, never cleared.
        /// </summary>
        protected void SetSpecifiedProperty(object target)
        {
            var type = target.GetType();
            foreach (var property in type.GetProperties().Where(p => !p.Name.Contains("Specified")))
            {
                var value = property.GetValue(target, null);

                if (!IsNullOrInvalid(value))
                {
                    // Values that ReflectionUtils.IsPrimaryType rejects are descended into, so
                    // nested objects get their flags too. Arrays are walked element by element,
                    // and each element becomes its own target.
                    if (!ReflectionUtils.IsPrimaryType(property.PropertyType))
                    {
                        if (value.GetType().BaseType.Equals(typeof(Array)))
                        {
                            for (int i = 0; i < ((Array)value).Length; i++)
                                SetSpecifiedProperty(((Array)value).GetValue(i));
                        }
                        else
                            SetSpecifiedProperty(value);
                    }
                    var specifiedProperty = type.GetProperty(property.Name + "Specified");
                    if (specifiedProperty != null)
                        specifiedProperty.SetValue(target, true, null);
                }
            }
        }

        /// <summary>
        /// Serializes through XmlUtils.Serializar, passing Namespaces, which is null when unset.
        /// Only when schema paths are given does it pass the XML to XmlUtils.ValidadeSchema; with
        /// no schemas the XML is returned unchecked.
        /// </summary>
        protected string GetXml(object obj, params string[] schemas)
        {
            string xml = "";
            if (this.Namespaces != null)
                xml = XmlUtils.Serializar(obj, true, this.Namespaces);
            else
                xml = XmlUtils.Serializar(obj, true, null);

            if (schemas.Length > 0)
                XmlUtils.ValidadeSchema(xml, schemas);
            return xml;
        }

        /// <summary>
        /// The cast to object makes overload resolution pick the non-generic method. Without it,
        /// this call would bind to itself and recurse.
        /// </summary>
        protected string GetXml<T>(T obj, params string[] schemas) => GetXml((object)obj, schemas);

        protected virtual IWebService GetWebService()
        {
            return new WebService(GetWsdl(), ServiceName, Certificado);
        }

        /// <summary>
        /// Order matters: NFSETransmitir is stored before GetWebMethodReturn reads it. The raw
        /// reply then goes through GetReturnTrasmitir and finally through GetNFSERetorno.
        /// </summary>
        public virtual NFSERetorno Transmitir(NFSETransmitir dados)
        { 
            CurrentOperation = Operation.Transmitir;
            this.NFSETransmitir = dados;
            return GetNFSERetorno(GetReturnTrasmitir(GetWebMethodReturn()));
        }

        /// <summary>
        /// Unlike Transmitir, cancel and query neither call DefinirProtocolosTlsSsl nor check an
        /// existing protocol. The provider's parameters go straight to the named method.
        /// </summary>
        public virtual NFSERetorno Cancelar(NFSECancelar dados)
        {
            CurrentOperation = Operation.Cancelar;
            return GetNFSERetorno(GetWebService().ExecuteMethod<object>(CancelarWebServiceMethodName, GetWebMethodParamsCancelar(dados)));
        }

        public virtual NFSERetorno Consultar(NFSEConsultar dados)
        {
            CurrentOperation = Operation.Consultar;
            return GetNFSERetorno(GetWebService().ExecuteMethod<object>(ConsultarWebServiceMethodName, GetWebMethodParamsConsultar(dados)));
        }
    }
}
