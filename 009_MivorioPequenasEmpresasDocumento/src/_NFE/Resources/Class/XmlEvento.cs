/*
 * Maps an NFEEvento onto the schema type TEvento for an NF-e event. GetEvento wraps the inner
 * infEvento, which GetInfoEvento fills from the event's organ, type, timestamp, sequence number,
 * taxpayer document and access key. No XML is produced here, and the environment comes from the
 * base DocumentoEletronico.
 */
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Evento_Canc_PL_v1_01;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class XmlEvento : DocumentoEletronico
    {

        public XmlEvento(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {
        }

        private TEvento GetEvento(NFEEvento evento)
        {
            TEvento e = new TEvento
            {
                infEvento = GetInfoEvento(evento),
                versao = "1.00"
            };

            return e;
        }

        private TEventoInfEvento GetInfoEvento(NFEEvento evento)
        {
            TEventoInfEvento ie = new TEventoInfEvento();
            ie.cOrgao = ReflectionUtils.GetEnumMemberWithMember<TCOrgaoIBGE>((int)evento.Orgao);
            ie.tpAmb = base.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2;
            // The zzz specifier appends the signed UTC offset, such as -03:00, so the timestamp
            // carries its time zone.
            ie.dhEvento = evento.DataEvento.ToString("yyyy-MM-ddTHH:mm:sszzz");
            ie.tpEvento = ReflectionUtils.GetEnumMemberWithMember<TEventoInfEventoTpEvento>((int)evento.TipoEvento);
            ie.nSeqEvento = evento.SequencialEvento.ToString();
            // A CNPJCPF of 11 characters is tagged as CPF, and any other length as CNPJ.
            // ItemElementName decides which element the value in Item is written under.
            ie.ItemElementName = evento.CNPJCPF.Length == 11 ? ItemChoiceType.CPF : ItemChoiceType.CNPJ;
            ie.verEvento = TEventoInfEventoVerEvento.Item100;
            ie.detEvento = new TEventoInfEventoDetEvento();
            ie.Item = evento.CNPJCPF;
            ie.chNFe = evento.ChaveNFe;
            return ie;
        }
    }
}
