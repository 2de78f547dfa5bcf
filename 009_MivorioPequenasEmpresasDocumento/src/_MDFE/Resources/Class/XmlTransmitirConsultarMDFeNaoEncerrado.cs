/*
 * Builds the XML request for the documents still not closed under one CNPJ, using the CNPJ passed
 * to the constructor. Being internal, it can be used only inside its assembly. GetXmlConsultar
 * serializes a freshly built TConsMDFeNaoEnc on each call and returns that document's root
 * element.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    internal class XmlTransmitirConsultarMDFeNaoEncerrado
    {
        private readonly Ambiente ambiente;
        private readonly string versaoLayout;
        private readonly string cnpj;
        public XmlTransmitirConsultarMDFeNaoEncerrado(Ambiente ambiente, string versaoLayout, string cnpj)
        {
            this.ambiente = ambiente;
            this.versaoLayout = versaoLayout;
            this.cnpj = cnpj;
        }

        public XmlNode GetXmlConsultar()
        {
            return XmlUtils.SerializarToXmlDocument(CreateXmlConsular(), true).DocumentElement;
        }


        private TConsMDFeNaoEnc CreateXmlConsular()
        {
            // The environment rule matches the sibling builders, Producao to Item1 and anything
            // else to Item2. xServ is a fixed text that includes an accented character.
            return new TConsMDFeNaoEnc
                {
                    versao = versaoLayout,
                    tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                    xServ = "CONSULTAR NÃO ENCERRADOS",
                    CNPJ = cnpj
                };
        }
    }
}
