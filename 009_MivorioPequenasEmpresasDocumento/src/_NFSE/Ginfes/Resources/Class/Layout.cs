// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Typed as the cabecalho_v03 variant of the provider identification. Its Cnpj and
        /// InscricaoMunicipal children are therefore written in that namespace, while the lot
        /// requests use tcIdentificacaoPrestador1 and write them in tipos_v03.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        /// <summary>
        /// A long value type with no Specified companion, so it is always written; when it is never
        /// set it goes out as 0.
        /// </summary>
        public long NumeroNfse { get; set; }
        /// <summary>
        /// XmlAnyElement holds the signature as a ready-built XmlElement. On write it is emitted
        /// unchanged, and nothing is emitted when it is null; on read, only an element named
        /// Signature in the XML-DSig namespace lands here.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/servico_consultar_lote_rps_envio_v03.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ginfes.com.br/servico_consultar_lote_rps_envio_v03.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Uses tcIdentificacaoPrestador1, whose children belong to tipos_v03, while the root and
        /// this Prestador element stay in this request's own namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoPrestador1 Prestador { get; set; }
        /// <summary>
        /// A null Protocolo leaves the element out of the XML instead of writing it empty.
        /// </summary>
        public string Protocolo { get; set; }
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
        /// <summary>
        /// XmlAttribute puts Id on the root's start tag instead of making it a child element; a
        /// null Id writes no attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/servico_consultar_situacao_lote_rps_envio_v03.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ginfes.com.br/servico_consultar_situacao_lote_rps_envio_v03.xsd", IsNullable = false)]
    public partial class ConsultarSituacaoLoteRpsEnvio
    {
        /// <summary>
        /// Declaring the attribute ahead of the elements does not change the output, because
        /// attributes are always written on the start tag.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        public string Protocolo { get; set; }
        /// <summary>
        /// The same identification type as the lot query, so the provider's fields also come out in
        /// tipos_v03.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoPrestador1 Prestador { get; set; }
        /// <summary>
        /// The same Signature slot as the other requests: an XmlElement built elsewhere and written
        /// under the root unchanged.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/servico_enviar_lote_rps_envio_v03.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ginfes.com.br/servico_enviar_lote_rps_envio_v03.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// The whole lot, with its Rps list, is nested under this one element; the Signature that
        /// follows sits beside LoteRps, not inside it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcLoteRps LoteRps { get; set; }
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// The member names of this enum are used as element names for tcCpfCnpj.Item, so each one must
    /// match an XmlElement name there exactly, letter case included.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public enum ItemChoiceType
    {
        /// <summary>
        /// As the first member it has the value 0, so a tcCpfCnpj whose ItemElementName was never
        /// set writes its Item as CNPJ.
        /// </summary>
        CNPJ,
        CPF,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Both choices hold a string, so the value's type cannot tell them apart, and
        /// XmlChoiceIdentifier takes the element name from ItemElementName instead. For example,
        /// Item = "123" with ItemElementName = CPF is written as &lt;CPF&gt;123&lt;/CPF&gt;, and
        /// reading &lt;CPF&gt; back sets ItemElementName to CPF.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CNPJ", typeof(string))]
        [System.Xml.Serialization.XmlElement("CPF", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// XmlIgnore keeps the selector itself out of the XML; its only job is to choose the
        /// element name used for Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// An int value type, so it is always written and goes out as 0 when unset; the same holds
        /// for CodigoMunicipio.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Held as an int, so it is written as plain decimal digits with no leading zeros, and as 0
        /// when unset.
        /// </summary>
        public int Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/cabecalho_v03.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcIdentificacaoPrestador1
    {
        /// <summary>
        /// Has the same two members as tcIdentificacaoPrestador; only the XmlType namespace
        /// differs, and that namespace decides where these children are written.
        /// </summary>
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// Written as xs:dateTime; the value's DateTimeKind decides whether an offset, a Z or
        /// nothing follows the time.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// These flags are sbyte, so each must fit between -128 and 127 and is written as a plain
        /// number.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcIdentificacaoPrestador1 Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// Id is written on the InfRps start tag; a null Id leaves the attribute out.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Set separately: nothing in this class derives it from ListaRps. For a lot of three Rps,
        /// this field and the array length are each set to 3 on their own.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Written as a ListaRps wrapper holding one Rps child per entry; with IsNullable = false,
        /// null entries are skipped rather than written as nil elements.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcRps[] ListaRps { get; set; }
        /// <summary>
        /// The lot's Id attribute, written on the LoteRps start tag.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcRps
    {
        /// <summary>
        /// InfRps and the Signature that follows are siblings inside each Rps element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes.Resources.Class.tcInfRps InfRps { get; set; }
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.ginfes.com.br/tipos_v03.xsd")]
    public partial class tcValores
    {
        /// <summary>
        /// Every member here is a value type, so all twelve are always written, each as 0 when
        /// unset; nothing in this class computes one amount from the others.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        /// <summary>
        /// The only sbyte among the decimals, so it is written as a whole number.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal ValorIssRetido { get; set; }
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        public decimal ValorLiquidoNfse { get; set; }
    }
}
