// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Maps the documents of a send-batch, batch-query and cancellation exchange for
        /// XmlSerializer. EnviarLoteRpsEnvio nests tcLoteRps, its tcRps entries and their tcInfRps
        /// data, and CancelarNfseEnvio nests tcPedidoCancelamento and tcInfPedidoCancelamento.
        /// Property names become element names, and signatures travel as raw XML-DSig nodes in
        /// SignatureType. Each response keeps either a result or a ListaMensagemRetorno in an
        /// object-typed member. The reader tells the two apart by runtime type or, in
        /// EnviarLoteRpsResposta, by a parallel choice array.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
        /// <summary>
        /// The explicit namespace puts the Signature element in the XML-DSig namespace instead of
        /// the one its parent uses. Its content is whatever raw nodes SignatureType holds.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// XmlSerializer picks the element name from the runtime type of Item: a
        /// ListaMensagemRetorno is written as ListaMensagemRetorno and a tcCancelamentoNfse as
        /// Cancelamento. Reading works the other way, so callers test Item with is or as to see
        /// which one came back. An Item of any other type makes serialization throw.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("Cancelamento", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcCancelamentoNfse))]
        public object Item { get; set; }
    }
    public partial class ConsultarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    public partial class ConsultarLoteRpsResposta
    {
        /// <summary>
        /// Same either-or pattern: after reading, Item is a ListaMensagemRetorno for a list of
        /// messages or a ConsultarLoteRpsRespostaListaNfse for a list of invoices.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ConsultarLoteRpsRespostaListaNfse))]
        public object Item { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    public partial class EnviarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcLoteRps LoteRps { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    public partial class EnviarLoteRpsResposta
    {
        /// <summary>
        /// XmlIgnore keeps this array out of the XML. Entry i names the element used for Items[i],
        /// so it needs one entry per Items entry. For example, Items = { "123" } pairs with
        /// ItemsElementName = { ItemsChoiceType3.Protocolo }.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ItemsChoiceType3[] ItemsElementName { get; set; }
        /// <summary>
        /// With the choice identifier set, a string must pair with Protocolo and a
        /// ListaMensagemRetorno with ListaMensagemRetorno. A mismatch between type and name makes
        /// serialization throw.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Protocolo", typeof(string))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemsElementName")]
        public object[] Items { get; set; }
    }
    public partial class EnviarLoteRpsRespostaItems
    {
    }
    /// <summary>
    /// XmlSerializer matches these member names to the Cnpj and Cpf element names on
    /// tcCpfCnpj.Item, so they must stay identical.
    /// </summary>
    public enum ItemChoiceType
    {
        /// <summary>
        /// As the first member, Cnpj is the default value 0, so a tcCpfCnpj whose ItemElementName
        /// is never set writes its string as Cnpj.
        /// </summary>
        Cnpj,
        Cpf,
    }
    public enum ItemsChoiceType3
    {
        Protocolo,
        ListaMensagemRetorno,
    }
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// XmlElement on an array writes each entry as a MensagemRetorno element directly under
        /// ListaMensagemRetorno, with no extra wrapper. Two messages give two sibling
        /// MensagemRetorno elements.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ListaMensagemRetornoMensagemRetorno[] MensagemRetorno { get; set; }
    }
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
        /// XmlAnyElement keeps every child of Signature as a raw XmlElement, so the XML-DSig
        /// content is carried without a typed model.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcCancelamentoNfse
    {
    }
    public partial class tcConfirmacaoCancelamento
    {
    }
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Both choices are strings, so the runtime type cannot tell Cnpj from Cpf. The serializer
        /// reads ItemElementName to name the element when writing and sets it when reading.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// An int cannot be null, so a CodigoCnae left unset is 0 rather than absent.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Cep is held as an int, so only its numeric value survives: a code typed as 01234567 is
        /// stored and written as 1234567.
        /// </summary>
        public int Cep { get; set; }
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
        public int Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        public string CodigoCancelamento { get; set; }
        /// <summary>
        /// This is written as an attribute named exactly id, in lowercase, on the element rather
        /// than as a child element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        /// <summary>
        /// A DateTime with no data type given is written in xs:dateTime form, with date and time
        /// together. The zone suffix depends on its Kind.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// NaturezaOperacao and the flags below are sbyte codes, so each must fit in -128 to 127;
        /// when unset they are 0.
        /// </summary>
        public sbyte NaturezaOperacao { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcDadosTomador Tomador { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// QuantidadeRps is stored on its own and is not derived from ListaRps.Length in this
        /// declaration. A batch of three Rps entries therefore relies on 3 being assigned here as
        /// well.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// XmlArrayItem writes ListaRps as a wrapper element that holds one Rps child per array
        /// entry.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcRps[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
    }
    public partial class tcRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.tcInfRps InfRps { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoLeopoldo.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcValores
    {
        /// <summary>
        /// Decimal amounts are written with a period as the separator whatever the current culture;
        /// for example, 1234.5m is written as 1234.5.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorIr { get; set; }
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        public decimal ValorLiquidoNfse { get; set; }
    }
}
