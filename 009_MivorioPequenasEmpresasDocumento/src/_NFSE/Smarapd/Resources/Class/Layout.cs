// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class
{
    public partial class tc_nfd
    {
        /// <summary>
        /// Every field of tc_nfd is a string, so numbers, dates and codes are written exactly as
        /// the caller formats them.
        /// </summary>
        public string numeronfd { get; set; }
        public string codseriedocumento { get; set; }
        public string codnaturezaoperacao { get; set; }
        /// <summary>
        /// An int code such as CodigoCidade.SemCodigoIBGE (9999999) has to be turned into text
        /// before it is assigned here.
        /// </summary>
        public string codigocidade { get; set; }
        public string inscricaomunicipalemissor { get; set; }
        public string dataemissao { get; set; }
        public string razaotomador { get; set; }
        public string nomefantasiatomador { get; set; }
        public string enderecotomador { get; set; }
        public string numeroendereco { get; set; }
        public string cidadetomador { get; set; }
        public string estadotomador { get; set; }
        public string paistomador { get; set; }
        public string fonetomador { get; set; }
        public string faxtomador { get; set; }
        public string ceptomador { get; set; }
        public string bairrotomador { get; set; }
        public string emailtomador { get; set; }
        public string cpfcnpjtomador { get; set; }
        public string tppessoa { get; set; }
        public string inscricaoestadualtomador { get; set; }
        public string inscricaomunicipaltomador { get; set; }
        public string observacao { get; set; }
        /// <summary>
        /// Each array item becomes a tbservico element directly inside nfd, with no wrapping
        /// element; a null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("tbservico")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class.tc_servico[] tbservico { get; set; }
        public string pis { get; set; }
        public string cofins { get; set; }
        public string csll { get; set; }
        public string irrf { get; set; }
        public string inss { get; set; }
        public string tributadonomunicipio { get; set; }
        /// <summary>
        /// These three are separate from numeronfd, codseriedocumento and dataemissao and are not
        /// derived from them.
        /// </summary>
        public string numerort { get; set; }
        public string codigoseriert { get; set; }
        public string dataemissaort { get; set; }
    }
    public partial class tc_nfd_consulta
    {
        /// <summary>
        /// A null recibo is left out of the serialized query.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Class.tc_recibo recibo { get; set; }
    }
    public partial class tc_recibo
    {
        /// <summary>
        /// All receipt fields are strings, so the code, timestamp and count keep the exact text
        /// they are given.
        /// </summary>
        public string codrecibo { get; set; }
        public string datahora { get; set; }
        public string numeronotas { get; set; }
        public string codmunicipio { get; set; }
    }
    public partial class tc_servico
    {
        /// <summary>
        /// Quantity, unit value and rate are strings, so their text format, such as the decimal
        /// separator, is set by whoever fills the object.
        /// </summary>
        public string quantidade { get; set; }
        public string descricao { get; set; }
        public string codatividade { get; set; }
        public string valorunitario { get; set; }
        public string aliquota { get; set; }
        public string impostoretido { get; set; }
    }
}
