/*
 * Produces the signed request that voids a range of NF-e numbers. GetXmlInutilizacao calls
 * GetInutilizacaoNFe, which fills infInut from an NFEInutilizar and takes its Id from
 * GetIdInutilizacao. It then serializes the unsigned object and signs that document with the base
 * class certificate through GetSignature. The signature is attached, and the whole TInutNFe is
 * serialized again before its root element is returned.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class XmlInutilizar : DocumentoEletronico
    {
        public XmlInutilizar(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
        }

        private TInutNFe GetInutilizacaoNFe(NFEInutilizar inutilizar)
        {

            TInutNFe ti = new TInutNFe();

            ti.infInut = new TInutNFeInfInut
            {
                ano = inutilizar.Ano.ToString(),
                CNPJ = inutilizar.CNPJ,
                cUF = ReflectionUtils.GetEnumMemberWithMember<TCodUfIBGE>((int)inutilizar.UF),
                mod = ReflectionUtils.GetEnumMemberWithMember<TMod>((int)inutilizar.Modelo),
                serie = inutilizar.Serie,
                nNFIni = inutilizar.NumeroNotaInicial.ToString(),
                nNFFin = inutilizar.NumeroNotaFinal.ToString(),
                tpAmb = base.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                xJust = inutilizar.Justificativa,
                xServ = TInutNFeInfInutXServ.INUTILIZAR,
                Id = GetIdInutilizacao(inutilizar)
            };
            ti.versao = "3.10";
            // Id must already be set because the signature reference points to it. Signature is
            // still unassigned when the document is serialized, so the signature covers only the
            // unsigned content.
            ti.Signature = GetSignature(XmlUtils.SerializarToXmlDocument(ti, true), ti.infInut.Id, Certificado);
            return ti;
        }

        private string GetIdInutilizacao(NFEInutilizar inutilizar)
        {
            // After a literal ID prefix, writes the UF and model as integers and the year and CNPJ
            // as they are. The series, first number and last number are each passed through
            // SetZerosEsquerda, with widths 3, 9 and 9.
            return string.Format(
                "ID{0}{1}{2}{3}{4}{5}{6}",
                (int)inutilizar.UF,
                inutilizar.Ano,
                inutilizar.CNPJ,
                (int)inutilizar.Modelo,
                inutilizar.Serie.ToString().SetZerosEsquerda(3),
                inutilizar.NumeroNotaInicial.ToString().SetZerosEsquerda(9),
                inutilizar.NumeroNotaFinal.ToString().SetZerosEsquerda(9)
                );
        }


        private SignatureType GetSignature(XmlDocument xmlAssinar, string idRefence, X509Certificate2 certificadoDigital)
        {

            SignedXml SignedXml = new SignedXml(xmlAssinar);
            SignedXml.SigningKey = certificadoDigital.PrivateKey;

            Reference reference = new Reference("#" + idRefence);

            // The enveloped transform leaves the Signature element out of the digest, and C14N
            // canonicalizes the referenced element before it is hashed.
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            reference.AddTransform(new XmlDsigC14NTransform());

            KeyInfo KeyInfo = new KeyInfo();
            KeyInfo.AddClause(new KeyInfoX509Data(certificadoDigital));

            SignedXml.AddReference(reference);
            SignedXml.KeyInfo = KeyInfo;
            SignedXml.ComputeSignature();

            // The generated Signature element is turned back into the schema's SignatureType so it
            // can be stored on TInutNFe and serialized with it.
            return (SignatureType)XmlUtils.Deserializar(SignedXml.GetXml().OuterXml, typeof(SignatureType));
        }

        public XmlNode GetXmlInutilizacao(NFEInutilizar inutilizar)
        {
            return XmlUtils.SerializarToXmlDocument(GetInutilizacaoNFe(inutilizar), true).DocumentElement;
        }
    }
}
