// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Serialized as the child element Pedido, the property name, in the same namespace as the
        /// root element; the request carries nothing besides this pedido.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// The property is typed object, but only an element named ListaMensagemRetorno is mapped
        /// to it, so after deserialization Item is either a ListaMensagemRetorno or null; callers
        /// must type-check before casting.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Prestador and Protocolo have no XmlElement Order, so their element sequence follows the
        /// order in which reflection reports the properties.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsResposta
    {
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarSituacaoLoteRpsEnvio
    {
        /// <summary>
        /// Same shape as ConsultarLoteRpsEnvio: the provider identification plus the protocol
        /// string of the lote being queried.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarSituacaoLoteRpsResposta
    {
        /// <summary>
        /// Each child element named NumeroLote, Situacao or ListaMensagemRetorno is appended to
        /// Items in document order, as a string, an sbyte or a ListaMensagemRetorno, so readers
        /// tell entries apart by runtime type; for example NumeroLote then Situacao gives a
        /// two-entry array of a string followed by an sbyte. A Situacao outside -128..127 cannot be
        /// read into sbyte.
        /// </summary>
        [System.Xml.Serialization.XmlElement("NumeroLote", typeof(string))]
        [System.Xml.Serialization.XmlElement("Situacao", typeof(sbyte))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.ListaMensagemRetorno))]
        public object[] Items { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarSituacaoLoteRpsRespostaItems
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// LoteRps is written first and Signature after it; null members are left out of the
        /// output.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// This override puts Signature in the XML digital signature namespace, so it is written as
        /// a Signature element in that namespace rather than in the namespace of the lote.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// XmlChoiceIdentifier in tcCpfCnpj matches these member names to element names, so Cnpj and
    /// Cpf must stay spelled exactly like the elements they choose.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public enum ItemChoiceType
    {
        /// <summary>
        /// Cnpj is the first member and so the enum default, 0; a tcCpfCnpj whose ItemElementName
        /// is never set writes its value as a Cnpj element.
        /// </summary>
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// XmlElement on an array gives flat, repeated MensagemRetorno elements directly under
        /// ListaMensagemRetorno, with no extra wrapper element around them.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http:/www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoMensagemRetorno
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// With no typed members, every child element of Signature is kept as a raw XmlElement, so
        /// the signature content passes through serialization unchanged and unchecked by this
        /// class.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Attributes of the Signature element, such as an Id, are kept the same way as raw
        /// XmlAttribute objects.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcContato
    {
        /// <summary>
        /// Both are plain strings; a null value writes no element.
        /// </summary>
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Both choices carry a string, so the serializer cannot pick the element by type; the
        /// ItemElementName value decides it. For example, Item holding the digits with
        /// ItemElementName = Cpf writes a Cpf element containing those digits.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// XmlIgnore keeps the selector itself out of the XML; on reading, it is filled from the
        /// name of the element that was found.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.ItemChoiceType ItemElementName { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosServico
    {
        /// <summary>
        /// Valores is a nested element; strings that are null are omitted, while the int members
        /// below have no null state.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// An unset int holds 0, so it cannot be told apart from a real 0 by its value, and as an
        /// int it is written without leading zeros.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosTomador
    {
        /// <summary>
        /// Each nested part (identification, address, contact) is a separate child element; leaving
        /// one null drops that element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcEndereco
    {
        /// <summary>
        /// Cep and CodigoMunicipio are ints, so they are written as plain decimal digits; the
        /// remaining members are strings.
        /// </summary>
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        public int Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoNfse
    {
        /// <summary>
        /// Identifies an issued note by its number, the Cnpj and InscricaoMunicipal of the issuer,
        /// and the municipality code.
        /// </summary>
        public string Numero { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        /// <summary>
        /// Both identifiers are strings, so leading zeros in either are kept as given.
        /// </summary>
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoRps
    {
        /// <summary>
        /// Numero and Serie are strings; Tipo is an int, so an unset Tipo holds 0.
        /// </summary>
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoTomador
    {
        /// <summary>
        /// The document number of the tomador goes through tcCpfCnpj, which writes it as either
        /// Cnpj or Cpf.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// XmlSerializer writes DateTime as xs:dateTime; whether an offset or Z is appended depends
        /// on the Kind of the value that was set.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// These sbyte codes are written as signed numbers in -128..127; unset ones hold 0.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// Written as an Id attribute on the InfRps element rather than as a child; null omits it.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcLoteRps
    {
        /// <summary>
        /// QuantidadeRps is not derived from ListaRps: whatever value is set is written, so three
        /// entries with QuantidadeRps left at 0 serialize as 0.
        /// </summary>
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Produces a ListaRps wrapper element with one Rps child per entry; IsNullable = false
        /// means null entries are skipped rather than written as nil elements.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcRps[] ListaRps { get; set; }
        /// <summary>
        /// Id and versao are attributes of the LoteRps element, not children.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcMensagemRetorno
    {
        /// <summary>
        /// One return message: its code and its text.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The cancellation data comes first, and the signature, in the digital signature
        /// namespace, follows it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcRps
    {
        /// <summary>
        /// InfRps is followed by its Signature; both are children of each Rps element inside
        /// ListaRps.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.tcInfRps InfRps { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http:/www.abrasf.org.br/nfse.xsd")]
    public partial class tcValores
    {
        /// <summary>
        /// Decimal output keeps the scale of the value: 100m * 0.05m gives 5.00m and is written as
        /// 5.00, so any rounding has to happen before the value is assigned.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        /// <summary>
        /// IssRetido is an sbyte code among decimal amounts, written as a plain integer.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        /// <summary>
        /// ValorLiquidoNfse is not calculated from the other values; it is written exactly as set.
        /// </summary>
        public decimal ValorLiquidoNfse { get; set; }
    }
}
