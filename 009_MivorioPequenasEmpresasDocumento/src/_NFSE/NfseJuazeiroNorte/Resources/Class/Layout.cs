// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cancelar_nfse_envio_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cancelar_nfse_envio_v1.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Elements of these root classes are qualified by the namespace of their own XmlType.
        /// Pedido therefore lands in the cancellation-request namespace, while the elements inside
        /// tcPedidoCancelamento use the shared types namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Item is typed object, so a caller reading the response tests its runtime type before
        /// casting it.
        /// </summary>
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/consultar_lote_rps_envio_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/consultar_lote_rps_envio_v1.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// The issuer here is a tcIdentificacaoPrestador with plain Cnpj and InscricaoMunicipal
        /// strings, not the CPF/CNPJ choice used for the service taker.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/enviar_lote_rps_envio_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/enviar_lote_rps_envio_v1.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// The signature is a SignatureType object written under the element name Signature in the
        /// XML-DSig namespace. Its content lives in SignatureType's raw Any and AnyAttr members, so
        /// a signature produced elsewhere is copied in through them rather than assigned as a
        /// single XmlElement.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsResposta
    {
        public object[] Items { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://ws.speedgov.com.br/cabecalho_v1.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsRespostaItems
    {
    }
    /// <summary>
    /// This enum is serialized in the shared types namespace. The lowercase member names cnpj and
    /// cpf must equal the element names on tcCpfCnpj.Item, and cnpj (value 0) is what an unset
    /// ItemElementName selects.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public enum ItemChoiceType
    {
        cnpj,
        cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Receives every child element of Signature, such as SignedInfo, SignatureValue and
        /// KeyInfo, as raw DOM nodes. They are written back out unchanged, in array order.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Holds any attributes found on the Signature element itself. A null or empty array writes
        /// none.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcCancelamentoNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcConfirmacaoCancelamento
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcContato
    {
        /// <summary>
        /// Telefone is declared before Email, so the phone element is written first. Either string
        /// is omitted when null.
        /// </summary>
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// This value is not written; it tells the serializer which tag Item gets. A CPF string in
        /// Item with this left at cnpj is written under cnpj.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// The tags here are lowercase cnpj and cpf, and only string values are mapped to them.
        /// </summary>
        [System.Xml.Serialization.XmlElement("cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcDadosServico
    {
        /// <summary>
        /// ItemListaServico is a plain string, so its code text is written exactly as assigned.
        /// CodigoCnae and CodigoMunicipio are ints that are always written, as 0 when unset.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcEndereco
    {
        /// <summary>
        /// Complemento is written between Numero and Bairro, and a null value omits it.
        /// </summary>
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Cep is an int, so it is written as the number's digits without leading zeros: a value of
        /// 1234567 prints as 1234567, not 01234567.
        /// </summary>
        public int Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        /// <summary>
        /// The NFS-e owner is given as a plain Cnpj string, so a CPF has no tag of its own in this
        /// identification.
        /// </summary>
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcIdentificacaoTomador
    {
        /// <summary>
        /// The taker is identified through the CPF/CNPJ choice plus a municipal registration, which
        /// is omitted when null.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento is a string here, so the code is sent exactly as its text.
        /// </summary>
        public string CodigoCancelamento { get; set; }
        /// <summary>
        /// Written as an Id attribute on InfPedidoCancelamento rather than as a child element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// Written as xs:dateTime. The value's Kind decides whether an offset, a Z or nothing is
        /// appended.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// NaturezaOperacao and the sbyte codes after it have no Specified flag. Each is written, 0
        /// included, in declaration order before Servico.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcDadosTomador Tomador { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcLoteRps
    {
        /// <summary>
        /// The batch carries the issuer directly as Cnpj and InscricaoMunicipal strings instead of
        /// a nested Prestador element.
        /// </summary>
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// QuantidadeRps is written as assigned and is not derived from ListaRps. Whoever fills the
        /// batch has to keep the two equal.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// ListaRps is written as a wrapper with one Rps child per entry. Null entries are skipped
        /// because IsNullable is false.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcRps[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcRps
    {
        /// <summary>
        /// Each Rps wraps exactly one InfRps and, in this layout, carries no signature of its own.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte.Resources.Class.tcInfRps InfRps { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://ws.speedgov.com.br/tipos_v1.xsd")]
    public partial class tcValores
    {
        /// <summary>
        /// Every amount is a non-nullable decimal with no Specified flag, so all of them are
        /// written, 0 included. Decimal keeps its scale, so 2.50m prints as 2.50 and 2.5m prints as
        /// 2.5.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        /// <summary>
        /// IssRetido sits between ValorCsll and ValorIss, and the element order in the output
        /// follows this declaration order.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
    }
}
