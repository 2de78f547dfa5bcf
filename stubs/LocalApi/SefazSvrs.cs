// Stand-in support shared by the SEFAZ stand-ins (stubs/SefazCteApi, SefazMdfeApi, SefazNfeAutorizacaoApi):
// the WSDL the SVRS publishes for one operation, the SOAP answer, the access key's check digit and the
// enveloped-signature check.
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.Xml.Linq;

namespace LocalApi
{
    public static class SefazSvrs
    {
        private static readonly XNamespace Soap12 = "http://www.w3.org/2003/05/soap-envelope";

        /// <summary>44 digits whose last is the modulo-11 check digit of the other 43 (weights 2 to 9 from the right).</summary>
        public static bool ChaveValida(string chave)
        {
            if (chave.Length != 44 || !chave.All(char.IsDigit)) return false;
            int soma = 0, peso = 2;
            for (var i = 42; i >= 0; i--)
            {
                soma += (chave[i] - '0') * peso;
                peso = peso == 9 ? 2 : peso + 1;
            }
            var resto = soma % 11;
            return chave[43] - '0' == (resto < 2 ? 0 : 11 - resto);
        }

        /// <summary>One enveloped signature that verifies with the certificate it carries and references the given Id.</summary>
        public static bool Assinado(XmlDocument documento, string referencia)
        {
            var assinaturas = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
            return assinaturas.Count == 1 && Confere(documento, (XmlElement)assinaturas[0], referencia);
        }

        /// <summary>The signature verifies with the certificate it carries and references the given Id.</summary>
        public static bool Confere(XmlDocument documento, XmlElement assinatura, string referencia)
        {
            var signedXml = new SignedXml(documento);
            signedXml.LoadXml(assinatura);
            return signedXml.SignedInfo.References.Count == 1
                && ((Reference)signedXml.SignedInfo.References[0]).Uri == referencia
                && signedXml.CheckSignature();
        }

        /// <summary>The SOAP answer (1.1 or 1.2, as the request came) whose body holds the result element.</summary>
        public static LocalResponse Soap(XNamespace soap, XName resultado, XElement conteudo) => Soap(soap, new XElement(resultado, conteudo));

        public static LocalResponse Soap(XNamespace soap, XElement resposta)
        {
            var envelope = new XElement(soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", soap),
                new XElement(soap + "Body", resposta));
            return LocalResponse.Text(200, envelope.ToString(SaveOptions.DisableFormatting), (soap == Soap12 ? "application/soap+xml" : "text/xml") + "; charset=utf-8");
        }

        /// <summary>The WSDL of a service as the SVRS publishes it: SOAP 1.1 and 1.2 bindings of one operation
        /// whose body (&lt;documento&gt;DadosMsg) and result are mixed XML, with the &lt;documento&gt;CabecMsg header
        /// (documento: cte, mdfe or nfe).</summary>
        public static string Wsdl(string documento, string tns, string servico, string operacao, string endereco)
        {
            string Binding(string nome, string prefixo) =>
                $@"<wsdl:binding name=""{nome}"" type=""tns:{servico}Soap""><{prefixo}:binding transport=""http://schemas.xmlsoap.org/soap/http""/>
<wsdl:operation name=""{operacao}""><{prefixo}:operation soapAction=""{tns}/{operacao}"" style=""document""/>
<wsdl:input><{prefixo}:body use=""literal""/><{prefixo}:header message=""tns:{operacao}{documento}CabecMsg"" part=""{documento}CabecMsg"" use=""literal""/></wsdl:input>
<wsdl:output><{prefixo}:body use=""literal""/><{prefixo}:header message=""tns:{operacao}{documento}CabecMsg"" part=""{documento}CabecMsg"" use=""literal""/></wsdl:output>
</wsdl:operation></wsdl:binding>";
            return $@"<?xml version=""1.0"" encoding=""utf-8""?>
<wsdl:definitions xmlns:soap=""http://schemas.xmlsoap.org/wsdl/soap/"" xmlns:soap12=""http://schemas.xmlsoap.org/wsdl/soap12/"" xmlns:s=""http://www.w3.org/2001/XMLSchema"" xmlns:tns=""{tns}"" xmlns:wsdl=""http://schemas.xmlsoap.org/wsdl/"" targetNamespace=""{tns}"">
<wsdl:types><s:schema elementFormDefault=""qualified"" targetNamespace=""{tns}"">
<s:element name=""{documento}DadosMsg""><s:complexType mixed=""true""><s:sequence><s:any/></s:sequence></s:complexType></s:element>
<s:element name=""{operacao}Result""><s:complexType mixed=""true""><s:sequence><s:any/></s:sequence></s:complexType></s:element>
<s:element name=""{documento}CabecMsg"" type=""tns:{documento}CabecMsg""/>
<s:complexType name=""{documento}CabecMsg""><s:sequence><s:element minOccurs=""0"" maxOccurs=""1"" name=""cUF"" type=""s:string""/><s:element minOccurs=""0"" maxOccurs=""1"" name=""versaoDados"" type=""s:string""/></s:sequence><s:anyAttribute/></s:complexType>
</s:schema></wsdl:types>
<wsdl:message name=""{operacao}SoapIn""><wsdl:part name=""{documento}DadosMsg"" element=""tns:{documento}DadosMsg""/></wsdl:message>
<wsdl:message name=""{operacao}SoapOut""><wsdl:part name=""{operacao}Result"" element=""tns:{operacao}Result""/></wsdl:message>
<wsdl:message name=""{operacao}{documento}CabecMsg""><wsdl:part name=""{documento}CabecMsg"" element=""tns:{documento}CabecMsg""/></wsdl:message>
<wsdl:portType name=""{servico}Soap""><wsdl:operation name=""{operacao}""><wsdl:input message=""tns:{operacao}SoapIn""/><wsdl:output message=""tns:{operacao}SoapOut""/></wsdl:operation></wsdl:portType>
{Binding(servico + "Soap", "soap")}
{Binding(servico + "Soap12", "soap12")}
<wsdl:service name=""{servico}"">
<wsdl:port name=""{servico}Soap"" binding=""tns:{servico}Soap""><soap:address location=""{endereco}""/></wsdl:port>
<wsdl:port name=""{servico}Soap12"" binding=""tns:{servico}Soap12""><soap12:address location=""{endereco}""/></wsdl:port>
</wsdl:service>
</wsdl:definitions>";
        }
    }
}
