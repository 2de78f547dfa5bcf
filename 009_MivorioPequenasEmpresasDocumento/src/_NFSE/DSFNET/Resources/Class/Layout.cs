// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class
{
    [System.Xml.Serialization.XmlRoot(Namespace = "http://localhost:8080/WsNFe2/lote", IsNullable = false)]
    public partial class ReqEnvioLoteRPS
    {
        /// <summary>
        /// Cabecalho and Lote are the two parts of the request. With no name given in XmlRoot, the
        /// root element takes the class name ReqEnvioLoteRPS.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.ReqEnvioLoteRPSCabecalho Cabecalho { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpLote Lote { get; set; }
    }
    public partial class ReqEnvioLoteRPSCabecalho
    {
        /// <summary>
        /// CodCidade is a uint, so it cannot hold a negative code. It is written as plain digits.
        /// </summary>
        public uint CodCidade { get; set; }
        public string CPFCNPJRemetente { get; set; }
        public string RazaoSocialRemetente { get; set; }
        /// <summary>
        /// transacao is a bool and is written as the lower-case text true or false.
        /// </summary>
        public bool transacao { get; set; }
        public global::System.DateTime dtInicio { get; set; }
        public global::System.DateTime dtFim { get; set; }
        /// <summary>
        /// QtdRPS is a string and is not derived from Lote.RPS here. The caller fills it alongside
        /// the list.
        /// </summary>
        public string QtdRPS { get; set; }
        public decimal ValorTotalServicos { get; set; }
        public decimal ValorTotalDeducoes { get; set; }
        /// <summary>
        /// Versao is written as an attribute of the Cabecalho element, as a plain integer.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Versao { get; set; }
        /// <summary>
        /// tpMetodoEnvio has a single member, so MetodoEnvio is always written as WS.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpMetodoEnvio MetodoEnvio { get; set; }
    }
    public partial class tpChaveNFe
    {
    }
    public partial class tpChaveRPS
    {
    }
    /// <summary>
    /// Enum members are written by their names. S is the only member, so it is also the default of
    /// Tributavel.
    /// </summary>
    public enum tpItemTributavel
    {
        S,
    }
    public partial class tpItens
    {
        public string DiscriminacaoServico { get; set; }
        public decimal Quantidade { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpItemTributavel Tributavel { get; set; }
        public decimal ValorTotal { get; set; }
        public decimal ValorUnitario { get; set; }
    }
    public partial class tpLote
    {
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// XmlElement on an array flattens it. Each tpRPS becomes a sibling RPS element directly
        /// inside Lote, with no wrapper element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("RPS")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpRPS[] RPS { get; set; }
    }
    public enum tpMetodoEnvio
    {
        WS,
    }
    /// <summary>
    /// A is both the only member and the default of tpRPS.Operacao.
    /// </summary>
    public enum tpOperacao
    {
        A,
    }
    public partial class tpRPS
    {
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// InscricaoMunicipalPrestador and NumeroRPS are long values, always written as decimal
        /// digits.
        /// </summary>
        public long InscricaoMunicipalPrestador { get; set; }
        public string RazaoSocialPrestador { get; set; }
        /// <summary>
        /// TipoRPS, SerieRPS and SituacaoRPS are single-member enums, so a new tpRPS already holds
        /// RPS, NF and N.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpTipoRPS TipoRPS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpSerieRPS SerieRPS { get; set; }
        public long NumeroRPS { get; set; }
        public global::System.DateTime DataEmissaoRPS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpSituacaoRPS SituacaoRPS { get; set; }
        public sbyte SeriePrestacao { get; set; }
        /// <summary>
        /// Tomador strings left null are omitted from the RPS element rather than written as empty
        /// elements.
        /// </summary>
        public string InscricaoMunicipalTomador { get; set; }
        public string CPFCNPJTomador { get; set; }
        public string DocTomadorEstrangeiro { get; set; }
        public string RazaoSocialTomador { get; set; }
        public string TipoLogradouroTomador { get; set; }
        public string LogradouroTomador { get; set; }
        public string NumeroEnderecoTomador { get; set; }
        public string TipoBairroTomador { get; set; }
        public string BairroTomador { get; set; }
        /// <summary>
        /// CidadeTomador and MunicipioPrestacao are uint codes. Their Descricao partners are
        /// free-text strings.
        /// </summary>
        public uint CidadeTomador { get; set; }
        public string CidadeTomadorDescricao { get; set; }
        public int CEPTomador { get; set; }
        public string EmailTomador { get; set; }
        public string CodigoAtividade { get; set; }
        public decimal AliquotaAtividade { get; set; }
        /// <summary>
        /// TipoRecolhimento defaults to A, its first member, so R must be set explicitly when
        /// needed.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpTipoRecolhimento TipoRecolhimento { get; set; }
        public uint MunicipioPrestacao { get; set; }
        public string MunicipioPrestacaoDescricao { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpOperacao Operacao { get; set; }
        /// <summary>
        /// Tributacao is written as its single letter. For example, tpTributacao.T becomes T, and
        /// an unset value writes C, the first member.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpTributacao Tributacao { get; set; }
        /// <summary>
        /// The five tax amounts and the five rates that follow are decimals with no Specified
        /// flags. Each is always written, as 0 when unset.
        /// </summary>
        public decimal ValorPIS { get; set; }
        public decimal ValorCOFINS { get; set; }
        public decimal ValorINSS { get; set; }
        public decimal ValorIR { get; set; }
        public decimal ValorCSLL { get; set; }
        public decimal AliquotaPIS { get; set; }
        public decimal AliquotaCOFINS { get; set; }
        public decimal AliquotaINSS { get; set; }
        public decimal AliquotaIR { get; set; }
        public decimal AliquotaCSLL { get; set; }
        public string DescricaoRPS { get; set; }
        public string DDDPrestador { get; set; }
        public string TelefonePrestador { get; set; }
        public string DDDTomador { get; set; }
        public string TelefoneTomador { get; set; }
        public string MotCancelamento { get; set; }
        public string CPFCNPJIntermediario { get; set; }
        /// <summary>
        /// Itens is flattened like RPS: one Itens element per tpItens, repeated inside the RPS
        /// element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Itens")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class.tpItens[] Itens { get; set; }
        /// <summary>
        /// XmlSerializer writes a byte array such as Assinatura as base64 text. A null array leaves
        /// the element out.
        /// </summary>
        public byte[] Assinatura { get; set; }
    }
    public enum tpSerieRPS
    {
        NF,
    }
    public enum tpSituacaoRPS
    {
        N,
    }
    public enum tpTipoRecolhimento
    {
        A,
        R,
    }
    public enum tpTipoRPS
    {
        RPS,
    }
    public enum tpTributacao
    {
        C,
        E,
        F,
        G,
        H,
        K,
        M,
        N,
        T,
    }
}
