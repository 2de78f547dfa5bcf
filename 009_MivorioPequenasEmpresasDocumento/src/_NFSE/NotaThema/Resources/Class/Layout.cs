// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Written as a child element named Pedido, after this property; the tcPedidoCancelamento
        /// type name does not appear in the XML.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// A lot query carries only the provider identification and the protocol string; a null
        /// Protocolo leaves its element out entirely.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    public partial class EnviarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// Written as a Signature element in the XML-DSig namespace rather than the message
        /// namespace; when null, no Signature element is written.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// XmlChoiceIdentifier matches members to the element names on tcCpfCnpj.Item by exact name, so
    /// these must stay spelled Cnpj and Cpf.
    /// </summary>
    public enum ItemChoiceType
    {
        /// <summary>
        /// Being the first member, this is the default, so a tcCpfCnpj whose ItemElementName is
        /// never assigned writes its Item as a Cnpj element.
        /// </summary>
        Cnpj,
        Cpf,
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// The string in Item is written under the tag that ItemElementName selects, and reading
        /// sets ItemElementName from the tag found. If Item holds an eleven-digit CPF but
        /// ItemElementName is left at its default, it is written as &lt;Cnpj&gt;.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// Not written as a node of its own; it only picks the tag used for Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// CodigoCnae and CodigoMunicipio are int, so they are always written, as 0 when
        /// unassigned; the string members beside them are left out when null.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcEndereco Endereco { get; set; }
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Held as int, so leading zeros cannot be kept: digits "01234567" parsed into it are
        /// written back as 1234567.
        /// </summary>
        public int Cep { get; set; }
    }
    public partial class tcIdentificacaoIntermediarioServico
    {
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        /// <summary>
        /// Tipo is an int and is always written, even when unassigned (0).
        /// </summary>
        public int Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        public string CodigoCancelamento { get; set; }
        /// <summary>
        /// Written as an id="..." attribute on the element rather than as a child element, and left
        /// out when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("InfRps")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// Written as xs:dateTime text; whether a zone suffix is appended follows the value's
        /// DateTimeKind.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// These five sbyte codes have no Specified flags, so each is always written, as 0 when
        /// unassigned, and is limited to -128..127.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcDadosTomador Tomador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcIdentificacaoIntermediarioServico IntermediarioServico { get; set; }
        /// <summary>
        /// Becomes an id attribute on the InfRps element; the XmlRoot name above makes a standalone
        /// tcInfRps use the same element name as tcRps.InfRps.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Stored independently of ListaRps; nothing in these classes sets it from the array
        /// length.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Written as a ListaRps wrapper holding one Rps element per array entry; null entries are
        /// skipped rather than written as nil.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcRps[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        /// <summary>
        /// Signature for the cancellation request, written in the XML-DSig namespace beside
        /// InfPedidoCancelamento and omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    public partial class tcRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema.Resources.Class.tcInfRps InfRps { get; set; }
        /// <summary>
        /// Each Rps carries its own optional Signature next to InfRps, separate from the lot-level
        /// Signature on EnviarLoteRpsEnvio.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    public partial class tcValores
    {
        /// <summary>
        /// Decimals are written with the invariant culture and keep their scale, so 10.5m and
        /// 10.50m produce different text; none of these amounts is derived from another here.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        /// <summary>
        /// A numeric code among the amounts, not a bool, so it is written as a number and 0 when
        /// unassigned.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal ValorIssRetido { get; set; }
        public decimal OutrasRetencoes { get; set; }
        /// <summary>
        /// BaseCalculo, Aliquota and ValorLiquidoNfse are plain stored values; nothing here
        /// computes them from ValorServicos or the deductions.
        /// </summary>
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        public decimal ValorLiquidoNfse { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        public decimal DescontoCondicionado { get; set; }
    }
}
