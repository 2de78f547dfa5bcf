// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// The child element is named PedidoCancelamento after this property. The class's XmlRoot
        /// places the CancelarNfseEnvio root in the layout's namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcPedidoCancelamento PedidoCancelamento { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Protocolo is declared first, so it comes before IdentificacaoPrestador in the output.
        /// </summary>
        public string Protocolo { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcIdentificacaoPrestador IdentificacaoPrestador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// Only the batch is written inside this envelope. A null LoteRps leaves the root empty.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcLoteRps LoteRps { get; set; }
    }
    /// <summary>
    /// The names must match the Cnpj and Cpf element names on tcCpfCnpj.Item. Cnpj, with value 0,
    /// is the default choice.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// The repeated MensagemRetorno elements sit directly under ListaMensagemRetorno, with no
        /// extra wrapper element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.ListaMensagemRetornoMensagemRetorno[] MensagemRetorno { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetornoMensagemRetorno
    {
        public string Codigo { get; set; }
        /// <summary>
        /// Mensagem and Correcao are typed object, not string like Codigo. The deserialized value
        /// has to be handled through its runtime type rather than assumed to be text.
        /// </summary>
        public object Mensagem { get; set; }
        public object Correcao { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://www.agili.com.br/nfse.xsd", IsNullable = false)]
    public partial class ListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// This member is declared before Item, but the serializer ignores it, so its position has
        /// no effect on the XML. It only selects, or records, the element name for Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// To write a Cpf, ItemElementName must be set to Cpf. Left at its default, the same string
        /// is written as a Cnpj element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// The amounts sit directly on the declaration, with no separate values type. Each decimal
        /// is written even when it is 0.
        /// </summary>
        public decimal Aliquota { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorIss { get; set; }
        public decimal ValorServicos { get; set; }
        /// <summary>
        /// ValorLiquido is written as set. Nothing in this class derives it from ValorServicos or
        /// the other amounts.
        /// </summary>
        public decimal ValorLiquido { get; set; }
        /// <summary>
        /// CodigoCnae is a string here, so leading zeros are kept.
        /// </summary>
        public string CodigoCnae { get; set; }
        /// <summary>
        /// The Rps element comes after all the amounts in element order, and a null Rps is omitted.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcRps Rps { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        /// <summary>
        /// The note is identified by its Numero plus a nested provider identification, not by a
        /// municipality code.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcIdentificacaoPrestador IdentificacaoPrestador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// Each entry becomes a DeclaracaoPrestacaoServico element inside the ListaRps wrapper.
        /// QuantidadeRps is not derived from its length.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        /// <summary>
        /// The batch names its provider after the list, using the same tcIdentificacaoPrestador
        /// shape as the lot query.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcIdentificacaoPrestador IdentificacaoPrestador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The cancellation code is a string here, and it comes before IdentificacaoNfse.
        /// </summary>
        public string CodigoCancelamento { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.agili.com.br/nfse.xsd")]
    public partial class tcRps
    {
        /// <summary>
        /// DataEmissao comes before IdentificacaoRps. An unset DateTime is written as
        /// DateTime.MinValue rather than omitted.
        /// </summary>
        public global::System.DateTime DataEmissao { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.AgiliBlue.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
    }
}
