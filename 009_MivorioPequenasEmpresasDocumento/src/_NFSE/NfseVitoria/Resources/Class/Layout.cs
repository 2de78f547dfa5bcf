// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Maps the send-batch, batch-query and cancellation documents of another layout for
        /// XmlSerializer. Every type here belongs to the abrasf nfse.xsd namespace except
        /// SignatureType, which uses the XML-DSig namespace. A batch (EnviarLoteRpsEnvio →
        /// tcLoteRps) carries tcDeclaracaoPrestacaoServico entries. Each entry pairs an info block
        /// with its own signature, and that block nests the RPS identity, service values, provider
        /// and taker. Replies are read into an object-typed Item or Items; the runtime type, or the
        /// parallel choice array, tells a result from a list of messages.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("RetCancelamento", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcRetCancelamento))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Prestador uses tcCpfCnpj with InscricaoMunicipal, so the provider can be given as either
        /// Cnpj or Cpf.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsResposta
    {
        /// <summary>
        /// The three possible contents are distinct types. After reading, Item is a
        /// ListaMensagemRetorno, a ListaMensagemRetornoLote or a ConsultarLoteRpsRespostaListaNfse,
        /// and callers branch on that type. A reply holding none of the three leaves Item unset.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetornoLote", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ListaMensagemRetornoLote))]
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ConsultarLoteRpsRespostaListaNfse))]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoTomadoEnvioPeriodoCompetencia
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoTomadoEnvioPeriodoEmissao
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// A batch-level Signature sits next to LoteRps, apart from the Signature that each
        /// declaration in ListaRps can carry.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// The XML-DSig namespace here overrides the abrasf namespace set on the class, so this one
        /// element is written outside nfse.xsd.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsResposta
    {
        /// <summary>
        /// This array holds one entry per Items entry, naming that entry's element.
        /// ItemsChoiceType3 has only Protocolo, so every entry is Protocolo.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.ItemsChoiceType3[] ItemsElementName { get; set; }
        /// <summary>
        /// Protocolo is the only element mapped, and it must be a string. After reading, Items
        /// holds the protocol strings, with Items[0] paired with ItemsElementName[0] = Protocolo.
        /// Other elements in the reply are not captured by this property.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Protocolo", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemsElementName")]
        public object[] Items { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsRespostaItems
    {
    }
    /// <summary>
    /// The XmlType namespace ties this enum to nfse.xsd. Its member names must match the Cnpj and
    /// Cpf element names on tcCpfCnpj.Item.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public enum ItemChoiceType
    {
        /// <summary>
        /// Cnpj is first and so the default 0, used whenever ItemElementName is left unset.
        /// </summary>
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// Each message is a MensagemRetorno child placed directly under the list element, with no
        /// extra wrapper.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ListaMensagemRetornoMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoLote
    {
        /// <summary>
        /// This list has the same flat shape as ListaMensagemRetorno, but its items are
        /// ListaMensagemRetornoLoteMensagemRetorno, which has no Correcao.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ListaMensagemRetornoLoteMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoLoteMensagemRetorno
    {
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.abrasf.org.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoMensagemRetorno
    {
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
        public string Correcao { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Every child of Signature is kept as a raw XmlElement, so the XML-DSig content is carried
        /// and written back without a typed model.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Attributes on Signature that nothing else maps are kept here, so they also survive a
        /// read followed by a rewrite.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// XmlIgnore keeps this selector out of the XML. The serializer reads it to name the Item
        /// element on writing and sets it from the element name on reading.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Cnpj and Cpf are both strings, so only ItemElementName tells them apart. Setting
        /// ItemElementName = Cpf writes Item inside a Cpf element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// ExigibilidadeISS and IssRetido are sbyte codes in the range -128 to 127, and they are 0
        /// when unset.
        /// </summary>
        public sbyte ExigibilidadeISS { get; set; }
        public sbyte IssRetido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDadosTomador
    {
        /// <summary>
        /// Taker data nests identification (through tcCpfCnpj), address and contact. A block left
        /// null is omitted from the written XML.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Each declaration pairs its info block with a Signature of its own in the XML-DSig
        /// namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.SignatureType Signature { get; set; }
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
        /// Cep is a string here, so leading zeros and formatting are kept exactly as assigned.
        /// </summary>
        public string Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoConsulente
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoIntermediario
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Id is written as an attribute named Id on this element rather than as a child element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// Competencia is written in xs:dateTime form, with the time and a zone suffix that depends
        /// on the DateTime Kind.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// OptanteSimplesNacional, RegimeEspecialTributacao and IncentivoFiscal are sbyte codes,
        /// and they are 0 when unset.
        /// </summary>
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        /// <summary>
        /// Rps is declared after the other elements. No Order is set, so XmlSerializer writes
        /// elements in member order, and moving this property moves the Rps element in the output.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcInfRps Rps { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcInfRps
    {
        /// <summary>
        /// The RPS identity and issue date live here, while service, provider and taker sit one
        /// level up in tcInfDeclaracaoPrestacaoServico.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// Status is an sbyte code. Unlike tcInfDeclaracaoPrestacaoServico, this block has no Id
        /// attribute.
        /// </summary>
        public sbyte Status { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// QuantidadeRps is stored apart from ListaRps, and nothing in this declaration sets it
        /// from the array length. A batch of two declarations therefore relies on 2 being assigned
        /// here.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// ListaRps is written as a wrapper element holding one child per entry, and each child is
        /// named DeclaracaoPrestacaoServico.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        /// <summary>
        /// Id and versao are both attributes of the LoteRps element. versao stays lowercase in the
        /// XML because the property name is used as written.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// The batch owner is given through tcCpfCnpj rather than a Cnpj string, so its element is
        /// Cnpj or Cpf according to ItemElementName.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseVitoria.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcRetCancelamento
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.abrasf.org.br/nfse.xsd")]
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// All amounts are non-nullable decimals written with a period as the separator regardless
        /// of culture; for example, 150.75m is written as 150.75. Amounts left unset are 0.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal OutrasRetencoes { get; set; }
        public decimal ValorIss { get; set; }
        /// <summary>
        /// Aliquota is a decimal like the amounts, so the serialized text shows the rate exactly as
        /// stored, with no percent scaling applied here.
        /// </summary>
        public decimal Aliquota { get; set; }
    }
}
