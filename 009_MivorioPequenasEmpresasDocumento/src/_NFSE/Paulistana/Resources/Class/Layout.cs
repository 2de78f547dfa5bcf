// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class
{
    /// <summary>
    /// Members are upper case because the choice mapping matches them by exact name against the
    /// CNPJ and CPF tags on tpCPFCNPJ.Item.
    /// </summary>
    public enum ItemChoiceType
    {
        /// <summary>
        /// The first member is the default, so an unassigned ItemElementName writes Item under a
        /// CNPJ tag.
        /// </summary>
        CNPJ,
        CPF,
    }
    /// <summary>Mensagem no namespace da prefeitura, com os elementos filhos sem namespace (não qualificados).</summary>
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.prefeitura.sp.gov.br/nfe")]
    [System.Xml.Serialization.XmlType(Namespace = "")]
    public partial class PedidoCancelamentoNFe
    {
        /// <summary>
        /// Cabecalho and the Detalhe elements are siblings directly under the root element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.PedidoCancelamentoNFeCabecalho Cabecalho { get; set; }
        /// <summary>
        /// Each array entry becomes its own Detalhe element with no wrapper; a null or empty array
        /// writes no Detalhe at all.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Detalhe")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.PedidoCancelamentoNFeDetalhe[] Detalhe { get; set; }
    }
    public partial class PedidoCancelamentoNFeCabecalho
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpCPFCNPJ CPFCNPJRemetente { get; set; }
        /// <summary>
        /// Written as the text true or false.
        /// </summary>
        public bool transacao { get; set; }
        /// <summary>
        /// An int attribute is always written, so an unassigned header still carries Versao="0".
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Versao { get; set; }
    }
    public partial class PedidoCancelamentoNFeDetalhe
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpChaveNFe ChaveNFe { get; set; }
        /// <summary>
        /// byte[] is written as base64 text; the bytes themselves are produced outside these
        /// classes.
        /// </summary>
        public byte[] AssinaturaCancelamento { get; set; }
    }
    /// <summary>Mensagem no namespace da prefeitura, com os elementos filhos sem namespace (não qualificados).</summary>
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.prefeitura.sp.gov.br/nfe")]
    [System.Xml.Serialization.XmlType(Namespace = "")]
    public partial class PedidoConsultaLote
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.PedidoConsultaLoteCabecalho Cabecalho { get; set; }
    }
    public partial class PedidoConsultaLoteCabecalho
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpCPFCNPJ CPFCNPJRemetente { get; set; }
        /// <summary>
        /// NumeroLote is a long here, unlike the string lot numbers in the other layouts.
        /// </summary>
        public long NumeroLote { get; set; }
        /// <summary>
        /// Always written as an attribute, 0 when unassigned.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Versao { get; set; }
    }
    /// <summary>Mensagem no namespace da prefeitura, com os elementos filhos sem namespace (não qualificados).</summary>
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.prefeitura.sp.gov.br/nfe")]
    [System.Xml.Serialization.XmlType(Namespace = "")]
    public partial class PedidoEnvioLoteRPS
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.PedidoEnvioLoteRPSCabecalho Cabecalho { get; set; }
        /// <summary>
        /// Each RPS entry is written as a repeated RPS element directly under the root, without a
        /// list wrapper.
        /// </summary>
        [System.Xml.Serialization.XmlElement("RPS")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpRPS[] RPS { get; set; }
    }
    public partial class PedidoEnvioLoteRPSCabecalho
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpCPFCNPJ CPFCNPJRemetente { get; set; }
        public bool transacao { get; set; }
        /// <summary>
        /// With no DataType on these members, dtInicio and dtFim are written as full date-and-time
        /// values, not dates alone.
        /// </summary>
        public global::System.DateTime dtInicio { get; set; }
        public global::System.DateTime dtFim { get; set; }
        /// <summary>
        /// QtdRPS and both totals are stored values; nothing here counts the RPS array or sums its
        /// ValorServicos and ValorDeducoes.
        /// </summary>
        public int QtdRPS { get; set; }
        public decimal ValorTotalServicos { get; set; }
        public decimal ValorTotalDeducoes { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public int Versao { get; set; }
    }
    /// <summary>Mensagem no namespace da prefeitura, com os elementos filhos sem namespace (não qualificados).</summary>
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.prefeitura.sp.gov.br/nfe")]
    [System.Xml.Serialization.XmlType(Namespace = "")]
    public partial class RetornoEnvioLoteRPS
    {
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.RetornoEnvioLoteRPSCabecalho Cabecalho { get; set; }
    }
    public partial class RetornoEnvioLoteRPSCabecalho
    {
        /// <summary>
        /// When the element is absent from a response, Sucesso keeps its default of false.
        /// </summary>
        public bool Sucesso { get; set; }
    }
    public partial class tpChaveNFe
    {
        /// <summary>
        /// Both keys are int and always written, as 0 when unassigned.
        /// </summary>
        public int InscricaoPrestador { get; set; }
        public int NumeroNFe { get; set; }
    }
    public partial class tpChaveRPS
    {
        /// <summary>
        /// NumeroRPS is a long while InscricaoPrestador is an int; SerieRPS is omitted when null.
        /// </summary>
        public long NumeroRPS { get; set; }
        public string SerieRPS { get; set; }
        public int InscricaoPrestador { get; set; }
    }
    public partial class tpCPFCNPJ
    {
        /// <summary>
        /// The tag written for Item, CNPJ or CPF, is chosen by ItemElementName, and reading sets
        /// ItemElementName from the tag found.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tpEndereco
    {
        public string TipoLogradouro { get; set; }
        public string Logradouro { get; set; }
        public string NumeroEndereco { get; set; }
        public string ComplementoEndereco { get; set; }
        public string Bairro { get; set; }
        public int Cidade { get; set; }
        public string UF { get; set; }
        /// <summary>
        /// Cidade and CEP are int, so both are always written and cannot keep leading zeros.
        /// </summary>
        public int CEP { get; set; }
    }
    public partial class tpRPS
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpChaveRPS ChaveRPS { get; set; }
        /// <summary>
        /// Written as base64 text inside each RPS element.
        /// </summary>
        public byte[] Assinatura { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpTipoRPS TipoRPS { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// Enum values are written by member name; an unassigned StatusRPS takes the first member,
        /// C.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpStatusNFe StatusRPS { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpTributacaoNFe TributacaoRPS { get; set; }
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPIS { get; set; }
        public decimal ValorCOFINS { get; set; }
        public decimal ValorINSS { get; set; }
        public decimal ValorIR { get; set; }
        public decimal ValorCSLL { get; set; }
        public int CodigoServico { get; set; }
        public decimal AliquotaServicos { get; set; }
        /// <summary>
        /// Written as true or false, unlike the sbyte codes used for the same idea in the other
        /// layouts.
        /// </summary>
        public bool ISSRetido { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpCPFCNPJ CPFCNPJTomador { get; set; }
        public string RazaoSocialTomador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana.Resources.Class.tpEndereco EnderecoTomador { get; set; }
        public string Discriminacao { get; set; }
        /// <summary>
        /// Both are int, so they are always written, as 0 when the customer has no registration
        /// set.
        /// </summary>
        public int InscricaoEstadualTomador { get; set; }
        public int InscricaoMunicipalTomador { get; set; }
    }
    /// <summary>
    /// The serialized text is the member name, so tpStatusNFe.N is written as "N".
    /// </summary>
    public enum tpStatusNFe
    {
        /// <summary>
        /// First member, so it is the value of any StatusRPS left unassigned.
        /// </summary>
        C,
        N,
    }
    public enum tpTipoRPS
    {
        /// <summary>
        /// The only member, so every TipoRPS is written as "RPS".
        /// </summary>
        RPS,
    }
    public enum tpTributacaoNFe
    {
        /// <summary>
        /// First member, so an unassigned TributacaoRPS is written as "F".
        /// </summary>
        F,
        I,
        J,
        T,
    }
}
