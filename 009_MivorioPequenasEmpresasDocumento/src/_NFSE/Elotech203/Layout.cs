// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203
{
    public partial class CancelarNfseEnvio
    {
        /// <summary>
        /// IdentificacaoRequerente is written first, then Pedido, following declaration order.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoRequerente IdentificacaoRequerente { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcPedidoCancelamento Pedido { get; set; }
    }
    public partial class ConsultarLoteRpsEnvio
    {
        /// <summary>
        /// The lot is looked up by NumeroLote together with the requester identification.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoRequerente IdentificacaoRequerente { get; set; }
        public string NumeroLote { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfse
    {
        /// <summary>
        /// Declaring XmlElement on the array flattens it: each CompNfse is a direct child, with no
        /// wrapper element.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CompNfse")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ConsultarLoteRpsRespostaListaNfseCompNfse[] CompNfse { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfseCompNfse
    {
        /// <summary>
        /// Xml is declared before Nfse here, so on output the Xml element precedes Nfse. In
        /// EnviarLoteRpsSincronoRespostaListaNfseCompNfse the order is reversed.
        /// </summary>
        public string Xml { get; set; }
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ConsultarLoteRpsRespostaListaNfseCompNfseNfse Nfse { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfseCompNfseNfse
    {
        /// <summary>
        /// To reach ChaveAcesso, go through Nfse then InfNfse. Each link is null when its element
        /// is missing from the response.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ConsultarLoteRpsRespostaListaNfseCompNfseNfseInfNfse InfNfse { get; set; }
    }
    public partial class ConsultarLoteRpsRespostaListaNfseCompNfseNfseInfNfse
    {
        /// <summary>
        /// ChaveAcesso is the only member of InfNfse that is read.
        /// </summary>
        public string ChaveAcesso { get; set; }
    }
    public partial class EnviarLoteRpsSincronoEnvio
    {
        /// <summary>
        /// The synchronous send pairs the requester identification with the lot, in that element
        /// order.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoRequerente IdentificacaoRequerente { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcLoteRps LoteRps { get; set; }
    }
    public partial class EnviarLoteRpsSincronoResposta
    {
        /// <summary>
        /// No choice identifier is present, so the element name found on read decides the object's
        /// runtime type. ListaNfse, ListaMensagemRetorno or ListaMensagemRetornoLote becomes the
        /// matching class, and callers must test the type of Item. Item stays null if none of these
        /// elements appears.
        /// </summary>
        [System.Xml.Serialization.XmlElement("ListaNfse", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoRespostaListaNfse))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetorno", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ListaMensagemRetorno))]
        [System.Xml.Serialization.XmlElement("ListaMensagemRetornoLote", typeof(global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ListaMensagemRetornoLote))]
        public object Item { get; set; }
    }
    public partial class EnviarLoteRpsSincronoRespostaListaNfse
    {
        /// <summary>
        /// Flattened array: each CompNfse element is a direct child of ListaNfse.
        /// </summary>
        [System.Xml.Serialization.XmlElement("CompNfse")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoRespostaListaNfseCompNfse[] CompNfse { get; set; }
    }
    public partial class EnviarLoteRpsSincronoRespostaListaNfseCompNfse
    {
        /// <summary>
        /// The path is Nfse, then InfNfse, then ChaveAcesso, and any link can be null.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoRespostaListaNfseCompNfseNfse Nfse { get; set; }
        public string Xml { get; set; }
    }
    public partial class EnviarLoteRpsSincronoRespostaListaNfseCompNfseNfse
    {
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.EnviarLoteRpsSincronoRespostaListaNfseCompNfseNfseInfNfse InfNfse { get; set; }
    }
    public partial class EnviarLoteRpsSincronoRespostaListaNfseCompNfseNfseInfNfse
    {
        /// <summary>
        /// ChaveAcesso holds the same information as in the lot-query response, but in a separate
        /// class.
        /// </summary>
        public string ChaveAcesso { get; set; }
    }
    /// <summary>
    /// Member names must match the Cnpj and Cpf element names used by tcCpfCnpj. The default is
    /// Cnpj.
    /// </summary>
    public enum ItemChoiceType
    {
        Cnpj,
        Cpf,
    }
    public partial class ListaMensagemRetorno
    {
        /// <summary>
        /// Holds the repeated MensagemRetorno elements directly, typed as tcMensagemRetorno.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcMensagemRetorno[] MensagemRetorno { get; set; }
    }
    public partial class ListaMensagemRetornoLote
    {
        /// <summary>
        /// MensagemRetorno entries here use their own item class. It has the same Codigo and
        /// Mensagem members as tcMensagemRetorno.
        /// </summary>
        [System.Xml.Serialization.XmlElement("MensagemRetorno")]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ListaMensagemRetornoLoteMensagemRetorno[] MensagemRetorno { get; set; }
    }
    public partial class ListaMensagemRetornoLoteMensagemRetorno
    {
        /// <summary>
        /// Both strings are read from child elements. A missing element leaves the string null.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
    }
    public partial class ListaMensagemRetornoMensagemRetorno
    {
    }
    public partial class tcContato
    {
        /// <summary>
        /// Null contact strings are left out of the output.
        /// </summary>
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
    public partial class tcCpfCnpj
    {
        /// <summary>
        /// ItemElementName is not serialized. It selects whether Item is emitted as Cnpj or Cpf,
        /// and reading fills it from the element name found.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.ItemChoiceType ItemElementName { get; set; }
        /// <summary>
        /// Both alternatives are declared as string.
        /// </summary>
        [System.Xml.Serialization.XmlElement("Cnpj", typeof(string))]
        [System.Xml.Serialization.XmlElement("Cpf", typeof(string))]
        [System.Xml.Serialization.XmlChoiceIdentifier("ItemElementName")]
        public object Item { get; set; }
    }
    public partial class tcDadosServico
    {
        /// <summary>
        /// Valores comes first, followed by the municipal codes and description, then the item
        /// list.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcValoresDeclaracaoServico Valores { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public string Discriminacao { get; set; }
        public int CodigoMunicipio { get; set; }
        public sbyte IssRetido { get; set; }
        public sbyte ExigibilidadeISS { get; set; }
        public int MunicipioIncidencia { get; set; }
        /// <summary>
        /// Written as a ListaItensServico wrapper with one ItemServico child per entry. No xsi:nil
        /// is emitted for null entries.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("ItemServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcItemServico[] ListaItensServico { get; set; }
        /// <summary>
        /// ResponsavelRetencao is emitted only when ResponsavelRetencaoSpecified is true. Example:
        /// a value of 1 with the flag false writes nothing.
        /// </summary>
        public int ResponsavelRetencao { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ResponsavelRetencaoSpecified { get; set; }
    }
    public partial class tcDadosTomador
    {
        /// <summary>
        /// InscricaoEstadual is written after Contato and is omitted when null.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoTomador IdentificacaoTomador { get; set; }
        public string RazaoSocial { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcEndereco Endereco { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcContato Contato { get; set; }
        public string InscricaoEstadual { get; set; }
    }
    public partial class tcDeclaracaoPrestacaoServico
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcInfDeclaracaoPrestacaoServico InfDeclaracaoPrestacaoServico { get; set; }
    }
    public partial class tcEndereco
    {
        /// <summary>
        /// String parts are omitted when null. CodigoMunicipio depends on CodigoMunicipioSpecified.
        /// </summary>
        public string Endereco { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public int CodigoMunicipio { get; set; }
        public string Uf { get; set; }
        public string Cep { get; set; }
        /// <summary>
        /// The flag is paired by name, not position. With it false, CodigoMunicipio is dropped even
        /// when non-zero.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool CodigoMunicipioSpecified { get; set; }
    }
    public partial class tcIdentificacaoNfse
    {
        public string Numero { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int CodigoMunicipio { get; set; }
        /// <summary>
        /// CpfCnpj follows Numero, InscricaoMunicipal and CodigoMunicipio in the output.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcIdentificacaoPrestador
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
    }
    public partial class tcIdentificacaoRequerente
    {
        /// <summary>
        /// The requester block carries CpfCnpj, Senha, InscricaoMunicipal and Homologa, in that
        /// element order.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcCpfCnpj CpfCnpj { get; set; }
        public string Senha { get; set; }
        public string InscricaoMunicipal { get; set; }
        /// <summary>
        /// Homologa is a bool and is always written, as true or false.
        /// </summary>
        public bool Homologa { get; set; }
    }
    public partial class tcIdentificacaoRps
    {
        public string Numero { get; set; }
        public string Serie { get; set; }
        /// <summary>
        /// Tipo is always written as an int.
        /// </summary>
        public int Tipo { get; set; }
    }
    public partial class tcIdentificacaoTomador
    {
        /// <summary>
        /// The taker's InscricaoMunicipal is written only when InscricaoMunicipalSpecified is true.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcCpfCnpj CpfCnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool InscricaoMunicipalSpecified { get; set; }
    }
    public partial class tcInfDeclaracaoPrestacaoServico
    {
        /// <summary>
        /// Competencia is written in xs:dateTime form. The elements after it follow member order:
        /// Prestador, Tomador, Servico, Rps, IncentivoFiscal.
        /// </summary>
        public global::System.DateTime Competencia { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoPrestador Prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcDadosTomador Tomador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcDadosServico Servico { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcInfRps Rps { get; set; }
        /// <summary>
        /// IncentivoFiscal is an int with no flag, so it is always emitted.
        /// </summary>
        public int IncentivoFiscal { get; set; }
    }
    public partial class tcInfPedidoCancelamento
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoNfse IdentificacaoNfse { get; set; }
        /// <summary>
        /// CodigoCancelamento is always written. ChaveAcesso is omitted when null.
        /// </summary>
        public int CodigoCancelamento { get; set; }
        public string ChaveAcesso { get; set; }
    }
    public partial class tcInfRps
    {
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcIdentificacaoRps IdentificacaoRps { get; set; }
        public global::System.DateTime DataEmissao { get; set; }
        /// <summary>
        /// Status is an int here, not an sbyte.
        /// </summary>
        public int Status { get; set; }
    }
    public partial class tcItemServico
    {
        /// <summary>
        /// CodigoCnae and Tributavel have no Specified flags and are always written.
        /// </summary>
        public int CodigoCnae { get; set; }
        public string Descricao { get; set; }
        public int Tributavel { get; set; }
        /// <summary>
        /// The decimal amounts and Quantidade are always written. Nothing here derives ValorLiquido
        /// from the other values.
        /// </summary>
        public decimal ValorLiquido { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal Quantidade { get; set; }
        /// <summary>
        /// Written as the enum member name. Default 0 is UN.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tsUnidade Unidade { get; set; }
        public string ItemListaServico { get; set; }
    }
    public partial class tcLoteRps
    {
        /// <summary>
        /// This lot declares no Id attribute. versao is its only attribute.
        /// </summary>
        public string NumeroLote { get; set; }
        public string InscricaoMunicipal { get; set; }
        public int QuantidadeRps { get; set; }
        /// <summary>
        /// ListaRps is written as a wrapper with DeclaracaoPrestacaoServico children. These carry
        /// no Signature in this layout.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItem("DeclaracaoPrestacaoServico", IsNullable = false)]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcDeclaracaoPrestacaoServico[] ListaRps { get; set; }
        /// <summary>
        /// The attribute is named lowercase versao, exactly as the member.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string versao { get; set; }
        /// <summary>
        /// CpfCnpj is written after ListaRps, because it is declared later.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcCpfCnpj CpfCnpj { get; set; }
    }
    public partial class tcMensagemRetorno
    {
        /// <summary>
        /// Codigo and Mensagem are null when their elements are absent.
        /// </summary>
        public string Codigo { get; set; }
        public string Mensagem { get; set; }
    }
    public partial class tcPedidoCancelamento
    {
        /// <summary>
        /// The request holds only InfPedidoCancelamento and no signature.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcInfPedidoCancelamento InfPedidoCancelamento { get; set; }
    }
    public partial class tcRetCancelamento
    {
        /// <summary>
        /// To reach ChaveAcesso, go NfseCancelamento, ConfirmacaoCancelamento, Pedido,
        /// InfPedidoCancelamento. Any level may be null.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcRetCancelamentoNfseCancelamento NfseCancelamento { get; set; }
    }
    public partial class tcRetCancelamentoNfseCancelamento
    {
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamento ConfirmacaoCancelamento { get; set; }
    }
    public partial class tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamento
    {
        /// <summary>
        /// Pedido mirrors the request shape and is nested inside the confirmation.
        /// </summary>
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamentoPedido Pedido { get; set; }
    }
    public partial class tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamentoPedido
    {
        public Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203.tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamentoPedidoInfPedidoCancelamento InfPedidoCancelamento { get; set; }
    }
    public partial class tcRetCancelamentoNfseCancelamentoConfirmacaoCancelamentoPedidoInfPedidoCancelamento
    {
        /// <summary>
        /// This is the ChaveAcesso returned for the cancelled note.
        /// </summary>
        public string ChaveAcesso { get; set; }
    }
    public partial class tcValoresDeclaracaoServico
    {
        /// <summary>
        /// ValorServicos has no flag and is always written.
        /// </summary>
        public decimal ValorServicos { get; set; }
        /// <summary>
        /// Most amounts here pair with a Specified flag, matched by name wherever the flag is
        /// declared. A value goes out only when its flag is true.
        /// </summary>
        public decimal Aliquota { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaSpecified { get; set; }
        /// <summary>
        /// Emitted only if AliquotaCofinsSpecified is true.
        /// </summary>
        public decimal AliquotaCofins { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaCofinsSpecified { get; set; }
        /// <summary>
        /// AliquotaInss and AliquotaIr pair with flags declared near the end of the class.
        /// </summary>
        public decimal AliquotaInss { get; set; }
        public decimal AliquotaIr { get; set; }
        public decimal AliquotaPis { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaPisSpecified { get; set; }
        /// <summary>
        /// AliquotaCsll's flag, AliquotaCsllSpecified, is also declared further down.
        /// </summary>
        public decimal AliquotaCsll { get; set; }
        public decimal ValorDeducoes { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorDeducoesSpecified { get; set; }
        /// <summary>
        /// OutrasRetencoes and DescontoCondicionado depend on flags declared near the end.
        /// </summary>
        public decimal OutrasRetencoes { get; set; }
        public decimal DescontoCondicionado { get; set; }
        /// <summary>
        /// These int members have no Specified flag, so each is always written, 0 included.
        /// </summary>
        public int AliquotaCpp { get; set; }
        public int AliquotaTotTributos { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        /// <summary>
        /// RetidoCofins is an sbyte code, written only when RetidoCofinsSpecified is set.
        /// </summary>
        public sbyte RetidoCofins { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoCofinsSpecified { get; set; }
        /// <summary>
        /// RetidoCpp has no flag and is always emitted.
        /// </summary>
        public int RetidoCpp { get; set; }
        /// <summary>
        /// This flag controls RetidoOutrasRetencoes, declared further down. Pairing is by name, not
        /// position.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoOutrasRetencoesSpecified { get; set; }
        public sbyte RetidoPis { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoPisSpecified { get; set; }
        public decimal ValorCofins { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCofinsSpecified { get; set; }
        public decimal ValorPis { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorPisSpecified { get; set; }
        public sbyte RetidoCsll { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoCsllSpecified { get; set; }
        /// <summary>
        /// ValorCsllSpecified is declared before ValorCsll but still controls it.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorCsllSpecified { get; set; }
        public decimal ValorCsll { get; set; }
        public sbyte RetidoInss { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoInssSpecified { get; set; }
        public decimal ValorInss { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorInssSpecified { get; set; }
        public sbyte RetidoIr { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool RetidoIrSpecified { get; set; }
        public decimal ValorIr { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIrSpecified { get; set; }
        /// <summary>
        /// RetidoOutrasRetencoes is written only when RetidoOutrasRetencoesSpecified is true.
        /// </summary>
        public sbyte RetidoOutrasRetencoes { get; set; }
        /// <summary>
        /// ValorCpp and ValTotTributos are ints with no flag, so they are always written.
        /// </summary>
        public int ValorCpp { get; set; }
        public decimal ValorIss { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool ValorIssSpecified { get; set; }
        public int ValTotTributos { get; set; }
        /// <summary>
        /// These flags govern the Aliquota, OutrasRetencoes and Desconto members above. Those are
        /// written only when the matching flag is true.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaCsllSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaInssSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool AliquotaIrSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool OutrasRetencoesSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoCondicionadoSpecified { get; set; }
        [System.Xml.Serialization.XmlIgnore]
        public bool DescontoIncondicionadoSpecified { get; set; }
    }
    /// <summary>
    /// The only unit code; its member name is written as the element text.
    /// </summary>
    public enum tsUnidade
    {
        UN,
    }
}
