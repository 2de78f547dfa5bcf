// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class
{
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// The property name, not the type name, sets the child element's name, so this is written
        /// as a Pedido element. A null Pedido is left out of the output, which leaves the
        /// cancellation root with no request inside.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class CancelarNfseEnvioPedido
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// XmlSerializer writes elements in member declaration order, so Prestador comes before
        /// Protocolo. Swapping these two properties swaps the two elements in the XML.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        /// <summary>
        /// Because Protocolo is a string, the value is sent exactly as it was set, and any leading
        /// zeros are kept.
        /// </summary>
        public string Protocolo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseFaixaRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseRpsEnvio
    {
        /// <summary>
        /// Both members are reference types. If either is null, the serializer omits that element
        /// instead of writing an empty one.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoPrestadoEnvioPeriodoCompetencia
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoPrestadoEnvioPeriodoEmissao
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoPrestadoRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoTomadoEnvioPeriodoCompetencia
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoTomadoEnvioPeriodoEmissao
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ConsultarNfseServicoTomadoRespostaListaNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvio
    {
        /// <summary>
        /// The batch element takes its name, LoteRps, from this property. The batch's own Id and
        /// versao attributes are declared on tcLoteRps.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// This attribute puts the Signature element in the XML-DSig namespace while the rest of
        /// the envelope stays in the class namespace. Without it, Signature would take the class
        /// namespace. A null Signature is simply not written.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// XmlChoiceIdentifier matches each enum member to the XmlElement name of the same spelling on
    /// tcCpfCnpj.Item. Renaming Cnpj or Cpf here therefore breaks that link.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public enum ItemChoiceType
    {
        /// <summary>
        /// Cnpj is the first member, so its value is 0. A tcCpfCnpj whose ItemElementName was never
        /// assigned therefore writes its Item as a Cnpj element.
        /// </summary>
        Cnpj,
        Cpf,
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    [System.Xml.Serialization.XmlRoot(Namespace = "http://nfse.abase.com.br/nfse.xsd", IsNullable = false)]
    public partial class ListaMensagemRetorno
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcCompNfse
    {
        /// <summary>
        /// A null Nfse is omitted, which leaves the composite element with no child.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcCompNfseNfse Nfse { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcCompNfseNfse
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcContato
    {
        /// <summary>
        /// A null contact value drops its element. An empty string writes an empty element such as
        /// &lt;Telefone /&gt; instead.
        /// </summary>
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// Both element names map to string, so Item's runtime type cannot tell the serializer
        /// which name to use, and XmlChoiceIdentifier makes it read ItemElementName. For example, a
        /// digit string with ItemElementName = Cpf is written as &lt;Cpf&gt;, and the same value
        /// with the default Cnpj is written as &lt;Cnpj&gt;. When reading, the serializer sets
        /// ItemElementName from the element it found.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// XmlIgnore keeps the choice selector from becoming an element of its own. It still has to
        /// be set before serializing a Cpf, because its default selects Cnpj.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcDadosServico
    {
        /// <summary>
        /// Values holds the amounts and is written first. The service codes and description follow
        /// in the order declared below.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// CodigoCnae, CodigoTributacaoMunicipio and CodigoMunicipio are ints. Leading zeros are
        /// not kept, and an unset value is written as 0 rather than omitted.
        /// </summary>
        public int CodigoCnae { get; set; }
        public int CodigoTributacaoMunicipio { get; set; }
        /// <summary>
        /// A null Discriminacao drops the element. The text otherwise goes out as given, with XML
        /// special characters escaped by the serializer.
        /// </summary>
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido and ExigibilidadeISS are sbyte codes, limited to -128..127. As value types
        /// they are always written, as 0 when unset.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcDadosTomador
    {
        /// <summary>
        /// The taker's identification, name, address and contact are separate references. Any one
        /// of them left null is dropped on its own without affecting the others.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcContato Contato { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// The information block comes first, then the Signature element beside it rather than
        /// inside it. A null signature is omitted.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcDeclaracaoPrestacaoServicoInfDeclaracaoPrestacaoServico
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcEndereco
    {
        /// <summary>
        /// Cep is a string here, so a postal code keeps any leading zero. CodigoMunicipio is an
        /// int, so it does not.
        /// </summary>
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        public string Cep { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoConsulente
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoIntermediario
    {
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoNfse
    {
        /// <summary>
        /// Numero and InscricaoMunicipal are strings sent verbatim. The CpfCnpj choice is written
        /// last in this element.
        /// </summary>
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoPrestador
    {
        /// <summary>
        /// The provider is identified through tcCpfCnpj, so the Cnpj/Cpf choice rules apply here as
        /// well. InscricaoMunicipal follows it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoRps
    {
        /// <summary>
        /// Numero and Serie are strings sent verbatim. Tipo is an sbyte code that is always
        /// written, as 0 when unset.
        /// </summary>
        public string Numero { get; set; }
        public string Serie { get; set; }
        public sbyte Tipo { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Written as an Id attribute on the start tag rather than as a child element. A null Id
        /// leaves the attribute out.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcInfRps Rps { get; set; }
        /// <summary>
        /// DateTime is written in xs:dateTime form with a time part, and any offset depends on the
        /// value's Kind. An unset value writes DateTime.MinValue rather than being omitted.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        /// <summary>
        /// The three sbyte flags are always written, in this order: RegimeEspecialTributacao,
        /// OptanteSimplesNacional, IncentivoFiscal.
        /// </summary>
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcDadosServico Servico { get; set; }
        /// <summary>
        /// Prestador and Tomador follow Servico in the output. A null Tomador removes the whole
        /// taker block.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcDadosTomador Tomador { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// The serializer writes this element only when CodigoCancelamentoSpecified is true. A code
        /// that is set while that flag stays false is left out.
        /// </summary>
        public sbyte CodigoCancelamento { get; set; }
        /// <summary>
        /// It is declared after the elements but still written on the start tag, because attributes
        /// go there regardless of member order.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// XmlIgnore keeps the flag out of the XML. On reading, the serializer sets it to true only
        /// when a CodigoCancelamento element was present, so false means the code was absent, not
        /// that it was 0.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoCancelamentoSpecified { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        public sbyte Status { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcLoteRps
    {
        /// <summary>
        /// NumeroLote is a string, so the batch number is sent exactly as set.
        /// </summary>
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// QuantidadeRps is stored on its own and not computed from ListaRps. The code that fills
        /// the batch keeps them in step, for example three declarations with QuantidadeRps 3.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// The array is written as a ListaRps wrapper with one DeclaracaoPrestacaoServico child per
        /// entry. IsNullable=false means no xsi:nil items are written, and a null array omits the
        /// wrapper.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// The attribute takes the property's lowercase name as spelled, so renaming the property
        /// changes the attribute name in the XML.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// CpfCnpj is declared after ListaRps, so its element is written after the whole list.
        /// Moving the property moves the element.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The cancellation information comes first, then its Signature element. Either one left
        /// null is omitted.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Abase.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Xmldsig.SignatureType Signature { get; set; }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://nfse.abase.com.br/nfse.xsd")]
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// Each amount is written with a dot separator whatever the culture, and keeps its decimal
        /// scale: 150.5m becomes 150.5 and 150.50m becomes 150.50. All ten amounts are value types,
        /// so each is written even when it is 0.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorIss { get; set; }
        /// <summary>
        /// Aliquota is written exactly as set. Nothing here converts between a fraction and a
        /// percentage, so 5 and 0.05 go out as given.
        /// </summary>
        public decimal Aliquota { get; set; }
        public decimal DescontoIncondicionado { get; set; }
    }
}
