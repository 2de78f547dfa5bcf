// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class
{
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Written as a Pedido element; the XmlRoot on tcPedidoCancelamento uses the same name, so
        /// a standalone request matches the nested one.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Only ListaMensagemRetorno children are mapped into Item, each as a ListaMensagemRetorno
        /// object; any other child of the response is skipped when reading, so Item can come back
        /// null or empty.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ListaMensagemRetorno))]
        public object[] Item { get; set; }
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class ConsultarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class ConsultarLoteRpsResposta
    {
        /// <summary>
        /// Same mapping as CancelarNfseResposta: only ListaMensagemRetorno children land in Item.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ListaMensagemRetorno))]
        public object[] Item { get; set; }
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class ConsultarNfseRpsResposta
    {
        /// <summary>
        /// Again only ListaMensagemRetorno is mapped; any other child is left out of Item.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ListaMensagemRetorno))]
        public object[] Item { get; set; }
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// The lot travels together with an optional envelope-level Signature.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// Written as Signature in the XML-DSig namespace using this namespace's SignatureType, and
        /// omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
        /// <summary>
        /// Written as a ListaRps wrapper whose children carry the type name
        /// EnviarLoteRpsEnvioLoteRpsListaRps; since that type has no members, each child is an
        /// empty element.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("EnviarLoteRpsEnvioLoteRpsListaRps", IsNullable = false)]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.EnviarLoteRpsEnvioLoteRpsListaRps[] ListaRps { get; set; }
        /// <summary>
        /// Capital-I Id attribute, omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRpsListaRps
    {
    }
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class EnviarLoteRpsResposta
    {
        /// <summary>
        /// The member is Items here, while the other responses name it Item; the mapping is the
        /// same.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ListaMensagemRetorno))]
        public object[] Items { get; set; }
    }
    /// <summary>
    /// Matched by exact name against the Cnpj and Cpf tags of tcCpfCnpj.Item; Cnpj, listed first,
    /// is the default.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// Repeated MensagemRetorno elements with no wrapper: a list with three MensagemRetorno
        /// children reads back as an array of length 3.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ListaMensagemRetornoMensagemRetorno[] MensagemRetorno { get; set; }
    }
    public partial class ListaMensagemRetornoMensagemRetorno
    {
        /// <summary>
        /// Each of the three strings is null when its element is absent from the returned message.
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
        /// Every child element of Signature is kept as a raw XmlElement and written back unchanged,
        /// so the signature content is built outside these typed classes and attached as nodes.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Attributes on the Signature element are kept the same raw way.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Declared before Item here, which makes no difference: it is still not written and only
        /// chooses Item's tag.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// The string is written as a Cnpj or Cpf element according to ItemElementName.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    public partial class tcDadosServico
    {
        /// <summary>
        /// Uses tcValoresDeclaracaoServico, where most amounts are written only when their
        /// Specified flag is set.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido and ExigibilidadeISS are sbyte codes with no Specified flag, so each is always
        /// written, 0 when unassigned.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        /// <summary>
        /// Always written, even when unassigned (0).
        /// </summary>
        public int MunicipioIncidencia { get; set; }
        /// <summary>
        /// A string, so it is left out when null.
        /// </summary>
        public string NumeroProcesso { get; set; }
        /// <summary>
        /// An int, so it is always written, as 0 when unassigned.
        /// </summary>
        public int ResponsavelRetencao { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcEndereco Endereco { get; set; }
        /// <summary>
        /// Left out entirely when null; Telefone and Email are each left out when null.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("DeclaracaoPrestacaoServico", Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// The XmlRoot name DeclaracaoPrestacaoServico matches the XmlArrayItem name in tcLoteRps,
        /// so the element name is the same standalone and inside ListaRps.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        /// <summary>
        /// Each declaration has its own optional XML-DSig Signature next to
        /// InfDeclaracaoPrestacaoServico.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.SignatureType Signature { get; set; }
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
        /// A string here, so leading zeros are kept as given, unlike the int Cep in the other
        /// layouts.
        /// </summary>
        public string Cep { get; set; }
        public string CodigoPais { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// The document number sits inside a Cnpj or Cpf choice rather than in a flat Cnpj string.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        /// <summary>
        /// Prestador also uses the CNPJ/CPF choice, so its tag follows ItemElementName.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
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
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Written as a full xs:dateTime; the zone suffix follows the value's DateTimeKind.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// These three sbyte codes are always written, 0 when unassigned.
        /// </summary>
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        /// <summary>
        /// Written as an Rps element holding the identification, emission date and status of
        /// tcInfRps.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcInfRps Rps { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// An int here, always written and 0 when unassigned, where the other layouts use a string.
        /// </summary>
        public int CodigoCancelamento { get; set; }
        /// <summary>
        /// Id attribute on InfPedidoCancelamento, omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// An sbyte code, always written.
        /// </summary>
        public sbyte Status { get; set; }
        /// <summary>
        /// Id attribute on the Rps element, omitted when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Not derived from ListaRps; the count and the array are filled separately.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Written as a ListaRps wrapper with one DeclaracaoPrestacaoServico element per entry;
        /// null entries are skipped.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// A second attribute on the LoteRps element, lower-case versao, left out when null like
        /// Id.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// Lot-level CPF/CNPJ choice.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("Pedido", Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// Carries the cancellation data and an optional XML-DSig Signature.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// ValorServicos has no Specified flag, so it is always written. Each amount below is
        /// written only when its Specified flag is true, and reading sets that flag when the
        /// element is present: ValorPis = 12.30m with ValorPisSpecified false writes no ValorPis.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        /// <summary>
        /// XmlIgnore keeps the flag itself out of the XML; it only gates ValorDeducoes.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorDeducoesSpecified { get; set; }
        public decimal ValorPis { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorPisSpecified { get; set; }
        public decimal ValorCofins { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCofinsSpecified { get; set; }
        public decimal ValorInss { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorInssSpecified { get; set; }
        public decimal ValorCsll { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCsllSpecified { get; set; }
        public decimal OutrasRetencoes { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool OutrasRetencoesSpecified { get; set; }
        public decimal ValorIss { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIssSpecified { get; set; }
        /// <summary>
        /// Assigning Aliquota does not set AliquotaSpecified; without it, the rate is not written.
        /// </summary>
        public decimal Aliquota { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaSpecified { get; set; }
        public decimal DescontoCondicionado { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoCondicionadoSpecified { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoIncondicionadoSpecified { get; set; }
        /// <summary>
        /// ValorIr follows the same flag rule: unwritten until ValorIrSpecified is true.
        /// </summary>
        public decimal ValorIr { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIrSpecified { get; set; }
    }
}
