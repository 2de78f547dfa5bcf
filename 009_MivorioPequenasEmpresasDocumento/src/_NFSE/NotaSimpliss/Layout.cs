// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// Pedido is the whole cancellation request; NfseService.CancelarNfse sends this object as
        /// its only argument.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class CancelarNfseResposta
    {
        /// <summary>
        /// Two XmlElement mappings on one object property make Item a choice. A
        /// ListaMensagemRetorno element is read as CancelarNfseRespostaListaMensagemRetorno and a
        /// RetCancelamento element as tcRetCancelamento, so a caller tells errors from a confirmed
        /// cancellation by testing Item's type.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.CancelarNfseRespostaListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("RetCancelamento", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcRetCancelamento))]
        public object Item { get; set; }
    }
    public partial class CancelarNfseRespostaListaMensagemRetorno
    {
        /// <summary>
        /// XmlElement on the array puts each MensagemRetorno element straight under its parent with
        /// no extra wrapper, one array entry per element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcMensagemRetorno[] MensagemRetorno { get; set; }
    }
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// Prestador names the issuer by CPF or CNPJ and municipal registration, through
        /// tcIdentificacaoPrestador.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoPrestador Prestador { get; set; }
        public string Protocolo { get; set; }
        /// <summary>
        /// The XmlElement namespace puts Signature in the xmldsig namespace; every Signature
        /// property in this file carries the same mapping.
        /// </summary>
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.SignatureType Signature { get; set; }
    }
    public partial class ConsultarNfseRpsEnvio
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoPrestador Prestador { get; set; }
        /// <summary>
        /// IdentificacaoRps gives the Numero, Serie and Tipo of the RPS to look up.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoRps IdentificacaoRps { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.SignatureType Signature { get; set; }
    }
    public partial class ConsultarNfseRpsResposta
    {
        /// <summary>
        /// Only CompNfse is mapped, so Item is either a tcCompNfse or stays null when the reply has
        /// no such element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CompNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCompNfse))]
        public object Item { get; set; }
    }
    public partial class GerarNfseEnvio
    {
        /// <summary>
        /// Rps wraps the declaration and its signature; NfseService.GerarNfse sends this object.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcDeclaracaoPrestacaoServico Rps { get; set; }
    }
    public partial class GerarNfseResposta
    {
        /// <summary>
        /// Item is again a choice. ListaNfse yields GerarNfseRespostaListaNfse and
        /// ListaMensagemRetorno yields the error list, so check the runtime type before casting.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.GerarNfseRespostaListaNfse))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.GerarNfseRespostaListaMensagemRetorno))]
        public object Item { get; set; }
    }
    public partial class GerarNfseRespostaListaMensagemRetorno
    {
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcMensagemRetorno[] MensagemRetorno { get; set; }
    }
    public partial class GerarNfseRespostaListaNfse
    {
        /// <summary>
        /// CompNfse is mapped as a single object here, not as an array.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCompNfse CompNfse { get; set; }
    }
    /// <summary>
    /// The member names must match the element names in tcCpfCnpj's XmlElement attributes exactly.
    /// XmlChoiceIdentifier maps Cnpj and Cpf to those elements by name, so renaming a member breaks
    /// serialization.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    /// <summary>Cliente SOAP do serviço (proxy), com os métodos que o código chama; o endereço vem de Url.</summary>
    [System.Web.Services.WebServiceBinding(Name = "NfseService", Namespace = "http://tempuri.org/")]
    public partial class NfseService : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>
        /// This proxy's consult action is ConsultarNfseRps, while the Sinsoft proxy uses
        /// ConsultarNfsePorRps. Each method name and SOAPAction must match the service it targets.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CancelarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.CancelarNfseResposta CancelarNfse(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.CancelarNfseEnvio p0)
        {
            // Invoke posts p0 to Url inside a CancelarNfse wrapper, and on a SOAP fault it throws
            // instead of returning.
            var results = Invoke("CancelarNfse", new object[] { p0 });
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.CancelarNfseResposta)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ConsultarNfseRps", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.ConsultarNfseRpsResposta ConsultarNfseRps(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.ConsultarNfseRpsEnvio p0)
        {
            var results = Invoke("ConsultarNfseRps", new object[] { p0 });
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.ConsultarNfseRpsResposta)results[0];
        }
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GerarNfse", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.GerarNfseResposta GerarNfse(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.GerarNfseEnvio p0)
        {
            // The request holds the signed declaration in Rps. The reply's Item is read as
            // described on GerarNfseResposta.
            var results = Invoke("GerarNfse", new object[] { p0 });
            return (global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.GerarNfseResposta)results[0];
        }
    }
    [System.Xml.Serialization.XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    [System.Xml.Serialization.XmlRoot("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#", IsNullable = false)]
    public partial class SignatureType
    {
        /// <summary>
        /// XmlAnyElement keeps every child of Signature as a raw XmlElement. The signature is
        /// therefore carried as ready-made XML nodes and is never modelled field by field here.
        /// </summary>
        [System.Xml.Serialization.XmlAnyElement]
        public global::System.Xml.XmlElement[] Any { get; set; }
        /// <summary>
        /// XmlAnyAttribute does the same for attributes on the Signature element itself.
        /// </summary>
        [System.Xml.Serialization.XmlAnyAttribute]
        public global::System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }
    public partial class tcCompNfse
    {
        /// <summary>
        /// Nfse leads down to InfNfse.Numero, the issued note's number.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCompNfseNfse Nfse { get; set; }
        /// <summary>
        /// NfseCancelamento is typed as object, so this layout fixes no element shape for it.
        /// </summary>
        public object NfseCancelamento { get; set; }
    }
    public partial class tcCompNfseNfse
    {
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCompNfseNfseInfNfse InfNfse { get; set; }
    }
    public partial class tcCompNfseNfseInfNfse
    {
        /// <summary>
        /// Numero is a string, so leading zeros in the number are kept exactly as sent.
        /// </summary>
        public string Numero { get; set; }
    }
    public partial class tcContato
    {
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// ItemElementName is not written itself. It tells the serializer which element name to use
        /// for Item, so it must be set together with Item.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Both mapped types are string, so the serializer cannot choose by type and needs the
        /// choice identifier. For example, Item set to a document string with ItemElementName = Cpf
        /// is written as a Cpf element; with Cnpj it is written as a Cnpj element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    public partial class tcDadosServico
    {
        /// <summary>
        /// Valores holds the amounts; when it is null, no Valores element is written, since null
        /// references are left out.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcValoresDeclaracaoServico Valores { get; set; }
        public string ItemListaServico { get; set; }
        /// <summary>
        /// CodigoCnae is written only when CodigoCnaeSpecified is true. With the flag false, a
        /// value of 0 or any other value is left out of the XML.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// IssRetido and ExigibilidadeISS have no Specified flag, so they are always written, a
        /// default of 0 included.
        /// </summary>
        public int IssRetido { get; set; }
        public int ExigibilidadeISS { get; set; }
        public int MunicipioIncidencia { get; set; }
        /// <summary>
        /// NumeroProcesso is left out when null, like the other unset string elements.
        /// </summary>
        public string NumeroProcesso { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoCnaeSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoMunicipioSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool MunicipioIncidenciaSpecified { get; set; }
        /// <summary>
        /// CodigoPais is declared after the Specified flags but pairs with CodigoPaisSpecified by
        /// name, not by position.
        /// </summary>
        public int CodigoPais { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoPaisSpecified { get; set; }
    }
    public partial class tcDadosTomador
    {
        /// <summary>
        /// Each part of the tomador (identification, name, address, contact) is written only when
        /// it is not null.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcContato Contato { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Signature is a sibling of InfDeclaracaoPrestacaoServico, not a child of it.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.SignatureType Signature { get; set; }
    }
    public partial class tcEndereco
    {
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        /// <summary>
        /// CodigoMunicipio and CodigoPais are written only when their Specified flags are true. Uf
        /// and Cep are plain strings and are omitted only when null.
        /// </summary>
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        public string Cep { get; set; }
        public int CodigoPais { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoMunicipioSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoPaisSpecified { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// CodigoMunicipio here has no Specified flag and is always written, even as 0.
        /// </summary>
        public int CodigoMunicipio { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        /// <summary>
        /// Tipo is an int with no Specified flag, so it is always written.
        /// </summary>
        public int Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("InfDeclaracaoPrestacaoServico", Namespace = "http://tempuri.org/")]
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// The XmlRoot on this class takes effect only when the type is serialized on its own; then
        /// the element is InfDeclaracaoPrestacaoServico in the tempuri namespace. Nested in
        /// tcDeclaracaoPrestacaoServico, the property name and mapping are used instead.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcInfRps Rps { get; set; }
        /// <summary>
        /// Competencia is a DateTime, so the serializer writes it in xsd:dateTime form with the
        /// time part included.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcDadosTomador Tomador { get; set; }
        /// <summary>
        /// RegimeEspecialTributacao and OptanteSimplesNacional are sbyte codes without Specified
        /// flags, so they are always written.
        /// </summary>
        public sbyte RegimeEspecialTributacao { get; set; }
        public sbyte OptanteSimplesNacional { get; set; }
        public int IncentivoFiscal { get; set; }
        /// <summary>
        /// Id is written as an attribute of the element and left out when null.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    [System.Xml.Serialization.XmlRoot("InfPedidoCancelamento", Namespace = "http://tempuri.org/")]
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento is a string in this layout, whereas NotaSimpliss2_03 types it as int.
        /// </summary>
        public string CodigoCancelamento { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// Status is an sbyte code that is always written; DataEmissao is a DateTime written with
        /// its time part.
        /// </summary>
        public sbyte Status { get; set; }
        [System.Xml.Serialization.XmlAttribute]
        public string Id { get; set; }
    }
    public partial class tcMensagemRetorno
    {
        /// <summary>
        /// Codigo, Mensagem and Correcao are strings; any of them absent from a reply stays null
        /// after reading.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
        public string Correcao { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// Signature follows InfPedidoCancelamento as a sibling, in the xmldsig namespace.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
        [System.Xml.Serialization.XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss.SignatureType Signature { get; set; }
    }
    public partial class tcRetCancelamento
    {
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// ValorServicos has no Specified flag and is always written. Every other amount here is
        /// gated by its own flag, so setting a value without its flag drops it: ValorPis = 10.50m
        /// with ValorPisSpecified false writes no ValorPis.
        /// </summary>
        public decimal ValorServicos { get; set; }
        public decimal ValorDeducoes { get; set; }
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
        public decimal ValorIr { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIrSpecified { get; set; }
        public decimal ValorCsll { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCsllSpecified { get; set; }
        public decimal OutrasRetencoes { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool OutrasRetencoesSpecified { get; set; }
        public decimal DescontoCondicionado { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoCondicionadoSpecified { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoIncondicionadoSpecified { get; set; }
        /// <summary>
        /// Decimals are written through XmlConvert, which uses a dot as the separator in any
        /// culture; for example, 1500.5m becomes 1500.5.
        /// </summary>
        public decimal ValTotTributos { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValTotTributosSpecified { get; set; }
        /// <summary>
        /// ValorIss pairs with ValorIssSpecified, which is declared after Aliquota. The link is by
        /// name, so moving either property keeps it.
        /// </summary>
        public decimal ValorIss { get; set; }
        public decimal Aliquota { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIssSpecified { get; set; }
    }
}
