// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Holds the cancellation request. Its tcPedidoCancelamento carries the signature beside
        /// InfPedidoCancelamento.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Reading fills Item with whichever child appears. A ListaMensagemRetorno element becomes
        /// a ListaMensagemRetorno, and a Cancelamento element becomes a tcCancelamentoNfse. Callers
        /// tell the two apart by the runtime type. When writing, the instance's type picks the
        /// element name.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("Cancelamento", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcCancelamentoNfse))]
        public object Item { get; set; }
    }
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// The provider identification for the batch query. The Signature below sits beside
        /// Prestador and Protocolo in the request.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
        /// <summary>
        /// Written as Signature in the xmldsig namespace. Its contents pass through as raw nodes in
        /// SignatureType.Any.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class ConsultarLoteRpsResposta
    {
        /// <summary>
        /// Holds either a ListaMensagemRetorno or a ConsultarLoteRpsRespostaListaNfse, chosen by
        /// the element name that is read. Callers check the runtime type of Item.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ConsultarLoteRpsRespostaListaNfse))]
        public object Item { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    public partial class ConsultarSituacaoLoteRpsEnvio
    {
        /// <summary>
        /// The situation query carries Protocolo, the provider and an optional xmldsig Signature,
        /// in the same way as ConsultarLoteRpsEnvio.
        /// </summary>
        public string Protocolo { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// The batch being sent. Signatures sit on each tcRps entry.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcLoteRps LoteRps { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    public partial class EnviarLoteRpsResposta
    {
        /// <summary>
        /// Parallel to Items: each entry names the element of the Items entry at the same index.
        /// For example, Items = { "123", list } needs ItemsElementName = { Protocolo,
        /// ListaMensagemRetorno }. The two arrays are read and written together.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ItemsChoiceType3[] ItemsElementName { get; set; }
        /// <summary>
        /// Each Items entry is a string for a Protocolo element or a ListaMensagemRetorno object.
        /// Which one it is comes from ItemsElementName at the same index, not from the type alone.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Protocolo", typeof(string))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemsElementName")]
        public object[] Items { get; set; }
    }
    public partial class EnviarLoteRpsRespostaItems
    {
    }
    /// <summary>
    /// The member names must spell the Cnpj and Cpf element names of tcCpfCnpj.Item exactly,
    /// because XmlSerializer matches them by name.
    /// </summary>
    public enum ItemChoiceType
    {
        /// <summary>
        /// This is the first member, so it is the default: an ItemElementName that is never set
        /// writes Item as Cnpj.
        /// </summary>
        Cnpj,
        Cpf,
    }
    /// <summary>
    /// Its names must match the Protocolo and ListaMensagemRetorno elements of
    /// EnviarLoteRpsResposta.Items.
    /// </summary>
    public enum ItemsChoiceType3
    {
        /// <summary>
        /// Protocolo marks an Items entry that holds a string.
        /// </summary>
        Protocolo,
        /// <summary>
        /// ListaMensagemRetorno marks an Items entry that holds a ListaMensagemRetorno object.
        /// </summary>
        ListaMensagemRetorno,
    }
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// XmlElement on an array adds no wrapper. Each tcMensagemRetorno is written directly as a
        /// repeated MensagemRetorno child of ListaMensagemRetorno, and an empty array writes no
        /// children.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// Takes all of the signature's child elements as raw XmlElement nodes, so the signature is
        /// carried without a typed model.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// Takes the Signature element's attributes as raw XmlAttribute nodes.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcCancelamentoNfse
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
        /// The element is Cnpj or Cpf, depending on ItemElementName. For example, ItemElementName =
        /// Cnpj writes Item's string inside one Cnpj element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcValores Valores { get; set; }
        public string ItemListaServico { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// InformacoesComplementares is a string. A null value leaves the element out.
        /// </summary>
        public string InformacoesComplementares { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        /// <summary>
        /// Cep is a string, so its digits are written exactly as set, including leading zeros.
        /// </summary>
        public string Cep { get; set; }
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
        /// <summary>
        /// The provider element can carry an attribute named id in lower case. A null value writes
        /// none.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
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
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        /// <summary>
        /// In this layout the taker has InscricaoMunicipal beside the tcCpfCnpj choice.
        /// </summary>
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento and MotivoCancelamento are strings, written as given and left out
        /// while null.
        /// </summary>
        public string CodigoCancelamento { get; set; }
        /// <summary>
        /// Written as the attribute id in lower case, on InfPedidoCancelamento.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        public string MotivoCancelamento { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// NaturezaOperacao is an int in this layout, where ProninV2 uses an sbyte, so it is
        /// written as a plain number.
        /// </summary>
        public int NaturezaOperacao { get; set; }
        /// <summary>
        /// These sbyte codes are written as plain numbers between -128 and 127.
        /// </summary>
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivadorCultural { get; set; }
        public sbyte Status { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// The attribute is named id in lower case, taken from the property name. A null value
        /// writes no attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        /// <summary>
        /// Each tcParcelas is written as its own repeated CondicaoPagamento element directly inside
        /// InfRps, with no wrapper. ListaRps, by contrast, uses a wrapper.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CondicaoPagamento")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcParcelas[] CondicaoPagamento { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Written as a ListaRps wrapper with one Rps child per entry. Because IsNullable is false,
        /// a null entry writes no Rps element.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("Rps", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcRps[] ListaRps { get; set; }
        /// <summary>
        /// versao is written as a lower-case attribute on the batch element, with the text the
        /// caller sets.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
    }
    public partial class tcMensagemRetorno
    {
        /// <summary>
        /// Codigo, Mensagem and Correcao are plain strings read from the service's reply. Any of
        /// them may be missing and then stays null.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
        public string Correcao { get; set; }
    }
    public partial class tcParcelas
    {
        /// <summary>
        /// Condicao and Parcela are ints, and Valor is a decimal that keeps its scale. For example,
        /// 99.90m is written as 99.90.
        /// </summary>
        public int Condicao { get; set; }
        public int Parcela { get; set; }
        public decimal Valor { get; set; }
        /// <summary>
        /// DataVencimento is written as an xs:dateTime. Its Kind decides whether Z, an offset or
        /// nothing follows the time.
        /// </summary>
        public global::System.DateTime DataVencimento { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.tcInfRps InfRps { get; set; }
        /// <summary>
        /// Each RPS can carry its own signature in the xmldsig namespace, beside InfRps.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica.Resources.Class.SignatureType Signature { get; set; }
    }
    public partial class tcValores
    {
        /// <summary>
        /// Every amount is written in the invariant culture with the scale it was given. For
        /// example, 1000m is written as 1000 and 1000.00m as 1000.00.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        /// <summary>
        /// IssRetido is an sbyte code among the decimals, written as a whole number.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public decimal ValorIss { get; set; }
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        /// <summary>
        /// ValorLiquidoNfse is written as set. Nothing in this class derives it from the other
        /// amounts.
        /// </summary>
        public decimal ValorLiquidoNfse { get; set; }
        /// <summary>
        /// DescontoIncondicionado is a decimal with no Specified flag here, so 0 is written as 0.
        /// </summary>
        public decimal DescontoIncondicionado { get; set; }
    }
}
