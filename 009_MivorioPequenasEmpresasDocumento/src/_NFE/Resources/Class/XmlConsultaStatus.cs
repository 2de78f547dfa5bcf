/*
 * Builds the XML for a service-status query. GetXmlConsultaStatusServico fills a TConsStatServ
 * object and serializes it, then returns the root element of the resulting document. The
 * environment used comes from the DocumentoEletronico base constructor.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
    using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
    using Mivorio.PequenasEmpresas.Utils;
    using System.Security.Cryptography.X509Certificates;
    using System.Xml;

    public class XmlConsultaStatus : DocumentoEletronico
    {
        public XmlConsultaStatus(Utils.Resources.Enums.UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        { }

        private TConsStatServ GetConsultaStatusServico()
        {
            // Production maps to TAmb.Item1 and every other Ambiente value maps to Item2. The
            // version is fixed at "3.10" and the service at STATUS.
            TConsStatServ dados = new TConsStatServ
            {
                tpAmb = (Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2),
                cUF = ReflectionUtils.GetEnumMemberWithMember<TCodUfIBGE>((int)this.da),
                versao = "3.10",
                xServ = TConsStatServXServ.STATUS
            };

            return dados;
        }

        public XmlNode GetXmlConsultaStatusServico()
        {
            // Only the root element is returned, and its OwnerDocument is the XmlDocument just
            // built by the serializer.
            return XmlUtils.SerializarToXmlDocument(GetConsultaStatusServico(), true).DocumentElement;
        }
    }
}
