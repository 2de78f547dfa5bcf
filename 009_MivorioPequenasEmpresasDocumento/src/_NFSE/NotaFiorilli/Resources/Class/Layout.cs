// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class
{
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.issweb.fiorilli.com.br/")]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// The cancellation request body. When this class is the document root, its child is a
        /// Pedido element built from tcPedidoCancelamento.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.issweb.fiorilli.com.br/")]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Unlike the ABRASF variant, the provider here is identified through a CpfCnpj choice plus
        /// the municipal registration, and the Protocolo sits beside it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.issweb.fiorilli.com.br/")]
    public partial class EnviarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// Holds the batch signature in the XML-DSig namespace.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// Serves as the choice identifier for tcCpfCnpj.Item. The member name, Cnpj or Cpf, becomes
    /// the element name written for the value.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Holds the children of the Signature element as raw XmlElement values, so an externally
        /// produced signature passes through unchanged in structure.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcContato
    {
        public string Telefone { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// This member is never written itself; it picks whether Item goes out as Cnpj or Cpf. Its
        /// default, Cnpj (0), applies if it is not set.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Both choices are strings, so ItemElementName alone decides the element name. For
        /// example, Item set to a number with ItemElementName = Cpf writes a Cpf element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// Has no Specified companion here, so CodigoCnae is always written, as 0 when it is not
        /// set.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido and the three code fields after it are sbyte or int values that are always
        /// written as plain integers, including 0 when they are not set.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        public int MunicipioIncidencia { get; set; }
        public sbyte ResponsavelRetencao { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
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
        /// Held as a string, so leading zeros in the CEP are kept exactly as given.
        /// </summary>
        public string Cep { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// Identifies the note's issuer through the Cnpj/Cpf choice in tcCpfCnpj rather than a
        /// fixed CNPJ field.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Written as the Id attribute of InfDeclaracaoPrestacaoServico, and omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcInfRps Rps { get; set; }
        /// <summary>
        /// Serialized as xs:dateTime, so the time of day is always included.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcDadosTomador Tomador { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// An int with no Specified companion, so it is always written, as 0 when it is not set.
        /// </summary>
        public int CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        public sbyte Status { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Set independently of ListaRps; nothing in this class keeps the two in agreement.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Produces a ListaRps wrapper with one DeclaracaoPrestacaoServico child per array entry.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// Written as a versao attribute on the batch element. A null value writes no attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// Identifies the batch sender through the Cnpj/Cpf choice.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("Pedido", Namespace = "http://ws.issweb.fiorilli.com.br/")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The XmlRoot on this type, naming it Pedido, applies only when it is serialized as the
        /// document root. As CancelarNfseEnvio.Pedido, the member name gives the element name.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// None of these ten values has a Specified companion, so each is always written, zero
        /// included. For example, DescontoIncondicionado left unset goes out as 0.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
        public decimal DescontoIncondicionado { get; set; }
    }
}
