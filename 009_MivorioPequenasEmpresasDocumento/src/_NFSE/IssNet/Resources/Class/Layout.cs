// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_cancelar_nfse_envio.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_cancelar_nfse_envio.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Only the cancellation request is nested here; this root has no Signature member of its
        /// own.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_lote_rps_envio.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_lote_rps_envio.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Here Prestador carries a CpfCnpj choice and InscricaoMunicipal instead of a plain Cnpj
        /// string.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        /// <summary>
        /// A null Protocolo leaves the element out.
        /// </summary>
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd", IsNullable = false)]
    public partial class ConsultarNfseRespostaListaMensagemRetorno
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd", IsNullable = false)]
    public partial class ConsultarNfseRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_situacao_lote_rps_envio.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_situacao_lote_rps_envio.xsd", IsNullable = false)]
    public partial class ConsultarSituacaoLoteRpsEnvio
    {
        public string Protocolo { get; set; }
        /// <summary>
        /// The same identification type as the lot query, so the same Cnpj or Cpf choice applies.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_enviar_lote_rps_envio.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_enviar_lote_rps_envio.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// The lot with its Rps list goes under this element, with Signature beside it rather than
        /// inside it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// A typed SignatureType element named Signature in the XML-DSig namespace rather than a
        /// raw XmlElement; all of its content travels through Any and AnyAttr.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/servico_consultar_nfse_resposta.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// Member names are used as the element names for tcCpfCnpj.Item, so they must match Cnpj and
    /// Cpf exactly. They differ in case from the CNPJ and CPF used in the Ginfes layout.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public enum ItemChoiceType
    {
        /// <summary>
        /// Has the value 0, so an ItemElementName that was never set writes Item as Cnpj.
        /// </summary>
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// An unnamed XmlAnyElement collects every child element of Signature in document order and
        /// writes them back unchanged, so no typed model of the signature is needed.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Collects every attribute on the Signature element, since no other member maps one.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Both choices are strings, so ItemElementName alone picks the name. For example, Item =
        /// "123" with ItemElementName = Cpf is written as &lt;Cpf&gt;123&lt;/Cpf&gt;; reading it
        /// back sets Cpf.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// XmlIgnore keeps the selector out of the XML; it only steers the element name used for
        /// Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// An int value type, always written and 0 when unset.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        /// <summary>
        /// Named MunicipioPrestacaoServico here rather than CodigoMunicipio as in Ginfes, and the
        /// property name is the element name that gets written.
        /// </summary>
        public int MunicipioPrestacaoServico { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        /// <summary>
        /// Cep and Cidade are ints, written as plain digits with no leading zeros and as 0 when
        /// unset; Estado stays a string.
        /// </summary>
        public int Cep { get; set; }
        public int Cidade { get; set; }
        public string Estado { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcIdentificacaoNfse
    {
        /// <summary>
        /// Identifies the NFS-e being cancelled: the number and provider fields are strings, and
        /// CodigoMunicipio is an int that is always written.
        /// </summary>
        public string Numero { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        /// <summary>
        /// A choice object rather than a string, so both Item and ItemElementName have to be set.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcIdentificacaoTomador
    {
        /// <summary>
        /// A null CpfCnpj or InscricaoMunicipal leaves that element out.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcInfPedidoCancelamento
    {
        /// <summary>
        /// The identification of the note, followed by the cancellation code, both nested inside
        /// InfPedidoCancelamento.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        public string CodigoCancelamento { get; set; }
        /// <summary>
        /// The lower-case property writes an attribute named id. Ginfes types write Id, and XML
        /// attribute names are case-sensitive.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// Written as xs:dateTime, with the value's DateTimeKind deciding whether an offset is
        /// appended.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// These flags are sbyte, so each must fit between -128 and 127.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// Lower-case id again, written on the InfRps start tag.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Set on its own; nothing here ties it to the length of ListaRps.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Written as a ListaRps wrapper with one Rps child per non-null entry.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcRps[] ListaRps { get; set; }
        /// <summary>
        /// Written as the lot's id attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        /// <summary>
        /// The lot carries a CpfCnpj choice object rather than the Cnpj string used in the Ginfes
        /// lot; a null value leaves the element out.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The only child of the cancellation request; its id attribute lives on
        /// InfPedidoCancelamento.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcRps
    {
        /// <summary>
        /// InfRps and Signature are siblings inside each Rps element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.tcInfRps InfRps { get; set; }
        /// <summary>
        /// Each Rps carries its own typed Signature, in the XML-DSig namespace, next to InfRps.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.issnetonline.com.br/webserviceabrasf/vsd/tipos_complexos.xsd")]
    public partial class tcValores
    {
        /// <summary>
        /// Every member is a value type, so all twelve are always written and default to 0; no
        /// amount is derived from another in this class.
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
