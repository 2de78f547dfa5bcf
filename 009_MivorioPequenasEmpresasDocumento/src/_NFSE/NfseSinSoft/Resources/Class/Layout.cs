// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Maps a second request family for XmlSerializer. GerarNfseEnvio carries one
        /// tcDeclaracaoPrestacaoServico, whose tcInfDeclaracaoPrestacaoServico wraps the RPS
        /// identity, service, provider and taker. The other requests query by RPS or by batch
        /// protocol, or cancel through tcPedidoCancelamento and tcInfPedidoCancelamento. Every
        /// party is identified through tcCpfCnpj, whose single Item is written as Cnpj or Cpf
        /// according to ItemElementName. The three response classes declare no members here and
        /// take their content from the Output base type.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseResposta : global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Output
    {
    }
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Here the provider is identified through tcCpfCnpj plus InscricaoMunicipal rather than
        /// through a bare Cnpj string.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
    }
    public partial class ConsultarNfseRpsEnvio
    {
        /// <summary>
        /// The RPS is identified by Numero, Serie and Tipo, together with the provider.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
    }
    public partial class ConsultarNfseRpsResposta : global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Output
    {
    }
    public partial class GerarNfseEnvio
    {
        /// <summary>
        /// The declaration is written under an element named Rps, taken from the property name,
        /// even though its type is tcDeclaracaoPrestacaoServico.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcDeclaracaoPrestacaoServico Rps { get; set; }
    }
    public partial class GerarNfseResposta : global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft.Output
    {
    }
    /// <summary>
    /// The member names must equal the Cnpj and Cpf element names on tcCpfCnpj.Item. Cnpj comes
    /// first, so it is the default whenever ItemElementName is not set.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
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
        /// XmlIgnore keeps this selector out of the XML. The serializer only reads it to name the
        /// Item element on writing and sets it from the element name on reading.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Both choices are strings: a digit string in Item with ItemElementName = Cpf is written
        /// as a Cpf element. A non-string Item makes serialization throw.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    public partial class tcDadosIntermediario
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoIntermediario IdentificacaoIntermediario { get; set; }
        public string RazaoSocial { get; set; }
    }
    public partial class tcDadosServico
    {
        /// <summary>
        /// Valores uses tcValoresDeclaracaoServico, which holds deductions, retentions and both
        /// kinds of discount besides the service amount.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido, ExigibilidadeISS and the other sbyte fields are codes limited to -128 to 127,
        /// and they are 0 when unset.
        /// </summary>
        public sbyte IssRetido { get; set; }
        public string CodigoPais { get; set; }
        public string NumeroProcesso { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        /// <summary>
        /// MunicipioIncidencia is an int kept apart from CodigoMunicipio, so the two can hold
        /// different values.
        /// </summary>
        public int MunicipioIncidencia { get; set; }
    }
    public partial class tcDadosTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcContato Contato { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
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
        /// Unlike the int Cep in the first layout, this Cep is a string, so leading zeros and any
        /// formatting are kept as given.
        /// </summary>
        public string Cep { get; set; }
        public string CodigoPais { get; set; }
    }
    public partial class tcIdentificacaoIntermediario
    {
        /// <summary>
        /// The intermediary reuses tcCpfCnpj, so it is written with the same Cnpj-or-Cpf choice as
        /// the provider and the taker.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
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
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcInfRps Rps { get; set; }
        /// <summary>
        /// Competencia is written in xs:dateTime form. The RPS issue date is sent separately in
        /// Rps.DataEmissao.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcDadosTomador Tomador { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public sbyte IncentivoFiscal { get; set; }
        /// <summary>
        /// Id is written as an attribute with a capital I, so this layout emits Id where the first
        /// layout emits id.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento is an int here, so it is written as a plain number with no leading
        /// zeros.
        /// </summary>
        public int CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// Status is an sbyte code, and DataEmissao, like Competencia, is written in xs:dateTime
        /// form.
        /// </summary>
        public sbyte Status { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSinSoft.Resources.Class.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// Each amount is a non-nullable decimal, written with a period as the separator whatever
        /// the current culture. An amount left unset is 0.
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
        public decimal Aliquota { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        public decimal DescontoCondicionado { get; set; }
    }
    public partial class tcValoresNfse
    {
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        public decimal ValorIss { get; set; }
        public decimal ValorLiquidoNfse { get; set; }
    }
}
