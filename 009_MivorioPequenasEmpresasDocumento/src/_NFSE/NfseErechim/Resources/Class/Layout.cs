// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// XmlType and XmlRoot put CancelarNfseEnvio and its nested elements in the ABRASF NFS-e
        /// namespace, so serializing it directly gives a root element in that namespace. Pedido
        /// holds the request together with its signature.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Item is mapped only to ListaMensagemRetorno, so when that element is present it reads
        /// back as a ListaMensagemRetorno and can be found by testing for that type.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseFaixaEnvio
    {
        /// <summary>
        /// The range query names the provider through tcIdentificacaoPrestador, which carries the
        /// document through tcCpfCnpj rather than a plain Cnpj string.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        /// <summary>
        /// Faixa holds the first and last note numbers of the range as a nested element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ConsultarNfseFaixaEnvioFaixa Faixa { get; set; }
        /// <summary>
        /// Pagina is a string written as given; nothing here checks that it is numeric.
        /// </summary>
        public string Pagina { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseFaixaEnvioFaixa
    {
        /// <summary>
        /// NumeroNfseInicial and NumeroNfseFinal are strings, so nothing here checks that either is
        /// numeric or that the start does not come after the end.
        /// </summary>
        public string NumeroNfseInicial { get; set; }
        public string NumeroNfseFinal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseFaixaResposta
    {
        /// <summary>
        /// This Item has the same single mapping, so return messages come back in Item as a
        /// ListaMensagemRetorno.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsSincronoEnvio
    {
        /// <summary>
        /// LoteRps is written before Signature because members are written in declaration order
        /// when no Order is set.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// The Namespace on XmlElement puts Signature in the XML Signature namespace, overriding
        /// the ABRASF namespace that the rest of this class uses.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsSincronoEnvioLoteRps
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsSincronoResposta
    {
        /// <summary>
        /// Item again maps only ListaMensagemRetorno, so a response carrying messages reads back
        /// with Item of that type.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ListaMensagemRetorno))]
        public object Item { get; set; }
    }
    /// <summary>
    /// XmlType places the enum in the ABRASF namespace. Its member names must match the Cnpj and
    /// Cpf elements of tcCpfCnpj.Item, and Cnpj, value 0, is the default.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// MensagemRetorno is written as repeated MensagemRetorno elements directly under
        /// ListaMensagemRetorno, with no wrapper.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ListaMensagemRetornoMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoMensagemRetorno
    {
        /// <summary>
        /// Codigo, Mensagem and Correcao are strings; any element missing from the XML leaves its
        /// member null.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
        public string Correcao { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Any holds the signature's child elements as raw XmlElement nodes, so the signature is
        /// carried without typed members.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// AnyAttr holds each attribute of the Signature element that no other member maps.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcCancelamentoNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcContato
    {
        /// <summary>
        /// Telefone and Email are strings, and a null one is left out of the XML.
        /// </summary>
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Item holds a document number as a string, written as Cnpj or Cpf according to
        /// ItemElementName. Prestador, Tomador, IdentificacaoNfse and the lot all use tcCpfCnpj, so
        /// every document number in this layout passes through this choice.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// ItemElementName is never written itself. Left unset it is Cnpj, so a CPF number needs it
        /// set to ItemChoiceType.Cpf, or the number is written under a Cnpj element.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosServico
    {
        /// <summary>
        /// Valores uses tcValoresDeclaracaoServico, which has no IssRetido; in this layout
        /// IssRetido is a member of the service itself, just below.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido and ExigibilidadeISS are sbyte codes, and MunicipioIncidencia is an int; with
        /// no Specified flags declared, all three are written even at 0.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        public int MunicipioIncidencia { get; set; }
        /// <summary>
        /// ResponsavelRetencao is written only when ResponsavelRetencaoSpecified is true, so a
        /// value of 1 with the flag false is dropped from the XML.
        /// </summary>
        public sbyte ResponsavelRetencao { get; set; }
        /// <summary>
        /// XmlSerializer sets this flag to true when it reads a ResponsavelRetencao element, so
        /// after reading, a false flag means the element was absent.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool ResponsavelRetencaoSpecified { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosTomador
    {
        /// <summary>
        /// IdentificacaoTomador, Endereco and Contato are nested elements, and any of them left
        /// null is omitted.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// tcDeclaracaoPrestacaoServico wraps one InfDeclaracaoPrestacaoServico; it is the type of
        /// each ListaRps entry in tcLoteRps.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Cep is a string in this layout, so leading zeros are kept as written, unlike the int Cep
        /// of the other layouts.
        /// </summary>
        public string Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// CpfCnpj is declared after CodigoMunicipio, so it is written last, following declaration
        /// order.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        /// <summary>
        /// The provider is identified through tcCpfCnpj, so its element name depends on
        /// ItemElementName.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoRpi
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        /// <summary>
        /// Tipo is an int and always written; Numero and Serie are strings written as given.
        /// </summary>
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Id is an attribute of the InfDeclaracaoPrestacaoServico element, with its name
        /// capitalised as the property is.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// Rpi holds the identification, Status and DataEmissao as a nested tcInfRpi element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcInfRpi Rpi { get; set; }
        /// <summary>
        /// Competencia is a DateTime, written in xsd:dateTime form with a suffix depending on its
        /// DateTimeKind.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        /// <summary>
        /// OptanteSimplesNacional, IncentivoFiscal and RegimeEspecialTributacao are sbyte codes,
        /// always written and unchecked here.
        /// </summary>
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        /// <summary>
        /// Servico is an array written as repeated Servico elements directly under this element,
        /// each with its own Valores and ISS fields; a null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Servico")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcDadosServico[] Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcDadosTomador Tomador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento is an int here, not a string as in the other layouts, and is written
        /// only when CodigoCancelamentoSpecified is true.
        /// </summary>
        public int CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// The flag is set to true on reading when a CodigoCancelamento element is present; if it
        /// is false, CodigoCancelamento holds 0.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoCancelamentoSpecified { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfRpi
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcIdentificacaoRpi IdentificacaoRpi { get; set; }
        /// <summary>
        /// Status is an sbyte code, written as a number.
        /// </summary>
        public sbyte Status { get; set; }
        /// <summary>
        /// DataEmissao is written in xsd:dateTime form after Status, following declaration order.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// QuantidadeRps is set separately, and nothing here keeps it equal to the length of
        /// ListaRps.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// ListaRps is written as one ListaRps element holding a DeclaracaoPrestacaoServico element
        /// per entry, with no xsi:nil for an entry.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// CpfCnpj is declared after ListaRps, so it is written after the list. Id, being an
        /// attribute, is not part of that element order.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// InfPedidoCancelamento is written first, then Signature in the XML Signature namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// Each decimal is written with a dot and keeps its scale: 100m is written as 100 and
        /// 100.00m as 100.00. No Specified flags are declared in this class, so all seven amounts
        /// are written, 0 included.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
    }
}
