// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseEnvioPedido
    {
    }
    public partial class ConsultarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoPessoaEmpresa Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    public partial class ConsultarNfseRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoPessoaEmpresa Prestador { get; set; }
    }
    public partial class EnviarLoteRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcLoteRps LoteRps { get; set; }
        /// <summary>
        /// XmlAnyElement makes the serializer write this XmlElement as it is, after LoteRps, so a
        /// signature node built elsewhere (for example by SignedXml.GetXml) can be attached without
        /// mapping it to a class. When reading, a Signature element in the XML-DSig namespace is
        /// kept here as raw DOM. Left null, no Signature element is written.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    public partial class EnviarLoteRpsEnvioLoteRps
    {
    }
    /// <summary>
    /// The serializer matches these member names against the element names declared on
    /// tcCpfCnpj.Item, so renaming Cnpj or Cpf breaks both writing and reading. Cnpj is value 0 and
    /// is therefore the default.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    /// <summary>
    /// Its names must equal the Email and Telefone element names on tcContato.Items. Each value
    /// picks the element name for the Items entry at the same index.
    /// </summary>
    public enum ItemsChoiceType3
    {
        Email,
        Telefone,
    }
    public partial class tcContato
    {
        /// <summary>
        /// This array is not written itself; the serializer reads it to name each entry of Items.
        /// It must match Items in length and order: Items {e-mail text, phone text} with {Email,
        /// Telefone} writes an Email element and then a Telefone element.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.ItemsChoiceType3[] ItemsElementName { get; set; }
        [System.Xml.Serialization.XmlElement("Email", typeof(string))]
        [System.Xml.Serialization.XmlElement("Telefone", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemsElementName")]
        public object[] Items { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// A single string that is written as Cnpj or as Cpf, depending on ItemElementName. Only
        /// string values match these mappings.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
        /// <summary>
        /// The default is Cnpj (value 0). A CPF assigned to Item without also setting this to Cpf
        /// is written under the Cnpj tag.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.ItemChoiceType ItemElementName { get; set; }
    }
    public partial class tcDadosServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.tsItemListaServico ItemListaServico { get; set; }
        /// <summary>
        /// CodigoCnae, CodigoMunicipio and ResponsavelRetencao are value-type numbers with no
        /// Specified flag, so each is always written, as 0 when never set.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        public int ResponsavelRetencao { get; set; }
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoPessoaEmpresa IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        /// <summary>
        /// Declared as object but mapped only to tcEndereco, under the Endereco tag. Assigning any
        /// other type makes serialization fail, because no element name is mapped for it.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Endereco", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcEndereco))]
        public object Item { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        /// <summary>
        /// This is the same raw-XmlElement signature slot as in EnviarLoteRpsEnvio. Here it is
        /// placed after InfDeclaracaoPrestacaoServico inside each declaration of the batch.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServicoInfDeclaracaoPrestacaoServico
    {
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// The state uses the shared tsUf type and is written as that type serializes. Cep below is
        /// a string, so it keeps any leading zeros or punctuation exactly as assigned.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.tsUf Uf { get; set; }
        public string Cep { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPessoaEmpresa
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        public int Tipo { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Serialized as an Id attribute on InfDeclaracaoPrestacaoServico instead of as a child
        /// element. A null value leaves the attribute out.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcInfRps Rps { get; set; }
        /// <summary>
        /// Competencia and DataEmissao are written as xs:dateTime. A Local value gets a UTC offset,
        /// a Utc value gets Z and an Unspecified value gets none, so the Kind set by the caller
        /// shows in the output.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoPessoaEmpresa Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcDadosTomador TomadorServico { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// The cancellation code is an sbyte here, so it is written as a number.
        /// </summary>
        public sbyte CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        public sbyte Status { get; set; }
    }
    public partial class tcLoteRps
    {
        public string NumeroLote { get; set; }
        /// <summary>
        /// This count is written as given and is not computed from ListaRps. Filling two
        /// declarations also requires setting this to 2.
        /// </summary>
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// The list is written as a ListaRps wrapper holding one DeclaracaoPrestacaoServico element
        /// per entry. Because IsNullable is false, a null entry produces no element rather than an
        /// xsi:nil one.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
        /// <summary>
        /// The lowercase property name becomes the attribute name versao, which sits next to Id on
        /// the LoteRps element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcIdentificacaoPessoaEmpresa Prestador { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAnyElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::System.Xml.XmlElement Signature { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// ValorServicos has no Specified companion, so it is always written. Each of the other
        /// amounts below is written only when its flag is set.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        /// <summary>
        /// This follows the XmlSerializer Specified pattern: ValorDeducoes is written only when
        /// this flag is true, and reading sets it to true when the element is present. Setting
        /// ValorDeducoes = 10m while leaving this false sends no ValorDeducoes element.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorDeducoesSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorPisSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCofinsSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorInssSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIrSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCsllSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIssSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoIncondicionadoSpecified { get; set; }
    }
}
