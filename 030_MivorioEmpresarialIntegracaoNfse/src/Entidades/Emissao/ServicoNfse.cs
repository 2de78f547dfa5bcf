/*
 * Holds one service item of a service invoice as a plain property bag with no behavior of its own.
 * Two attribute systems sit on the same properties. Newtonsoft.Json attributes decide which
 * members reach the JSON and under which key. DescricaoCampoRegra attributes give members
 * @-prefixed names and mark the string members that hold rule text, each naming a target through
 * ReceberRegra. Nothing in the class computes, rounds or validates amounts, so every tax value,
 * rate and flag must already be filled in by the caller before serialization.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.LeitorRegra.Entidades.Atributos;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    /// <summary>
    /// The class has no constructor, so every member starts at its type default: 0 for numbers,
    /// false for flags, and null for strings and nullable decimals. Under default settings
    /// Newtonsoft still writes those defaults, except on members that set NullValueHandling.Ignore.
    /// </summary>
    public class ServicoNfse
    {
        /// <summary>
        /// JsonIgnore works in both directions. The value never appears in output, and a payload
        /// key with the same name never fills it when reading.
        /// </summary>
        [JsonIgnore]
        public int CodigoLancamento { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_BASE_ISS", CampoRegra = true, ReceberRegra ="BaseCalculo")]
        public string RegraBaseIss { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_BASE_INSS", CampoRegra = true, ReceberRegra ="ValorBaseInss")]
        public string RegraBaseInss { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_ISS", CampoRegra = true, ReceberRegra = "ValorIss")]
        public string RegraValorIss { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_INSS", CampoRegra = true, ReceberRegra = "ValorInss")]
        public string RegraValorInss { get; set; }

        /// <summary>
        /// The ReceberRegra target is "ValorIr", the property serialized as valorIr, not a name
        /// spelled with Irrf. A search for the Irrf spelling will not lead from this rule to its
        /// value.
        /// </summary>
        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_IRRF", CampoRegra = true, ReceberRegra ="ValorIr")]
        public string RegraValorIrrf { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_BASE_IRRF", CampoRegra = true, ReceberRegra = "ValorBaseIrrf")]
        public string RegraBaseIrrf { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_COFINS_RETIDO", CampoRegra = true, ReceberRegra = "ValorCofinsRetido")]
        public string RegraValorCofinsRetido { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_PIS_RETIDO", CampoRegra = true, ReceberRegra = "ValorPisRetido")]
        public string RegraValorPisRetido { get; set; }

        /// <summary>
        /// Its target ValorIssRetido is a non-nullable decimal. The other retained targets (PIS,
        /// COFINS, CSLL, INSS, IR) are nullable and can be left out of the JSON.
        /// </summary>
        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_ISS_RETIDO", CampoRegra = true, ReceberRegra = "ValorIssRetido")]
        public string RegraValorIssRetido { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_INSS_RETIDO", CampoRegra = true, ReceberRegra ="ValorInssRetido")]
        public string RegraValorInssRetido { get; set; }

        /// <summary>
        /// This rule string and the three after it carry no JsonIgnore. Unlike the Regra members
        /// above, they are written to the JSON under their C# names, unless the serializer settings
        /// rename members.
        /// </summary>
        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_IRRF_RETIDO", CampoRegra = true, ReceberRegra ="ValorIrRetido")]
        public string RegraValorIrrfRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@DS_REGRA_BASE_CALCULO_CSLL", CampoRegra = true, ReceberRegra ="ValorBaseCsll")]
        public string RegraBaseCsll { get; set; }

        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_CSLL", CampoRegra = true, ReceberRegra = "ValorCsll")]
        public string RegraValorCsll { get; set; }

        [DescricaoCampoRegra(Nome = "@DS_REGRA_VALOR_CSLL_RETIDO", CampoRegra = true, ReceberRegra = "ValorCsllRetido")]
        public string RegraValorCsllRetido { get; set; }

        /// <summary>
        /// Excluded from the JSON in both directions, like CodigoLancamento, so it can only be set
        /// in code.
        /// </summary>
        [JsonIgnore]
        public int CodigoId { get; set; }

        /// <summary>
        /// From here on the wire key comes from JsonProperty and is written exactly as given,
        /// mixing camelCase (itemListaServico) with PascalCase (CodigoNBS). When reading,
        /// Newtonsoft falls back to a case-insensitive match by default.
        /// </summary>
        [JsonProperty("itemListaServico")]
        public string ItemListaServico { get; set; }

        /// <summary>
        /// Nothing in this class ties this flag to ValorIssRetido. A true flag with a zero retained
        /// amount, or the reverse, is serialized as set.
        /// </summary>
        [JsonProperty("issRetido")]
        public bool IssRetido { get; set; }

        [JsonProperty("tipoTributacao")]
        public string TipoTributacao { get; set; }

        /// <summary>
        /// An int kept out of the JSON, separate from the serialized string TipoTributacao. Setting
        /// one does not change the other.
        /// </summary>
        [JsonIgnore]
        public int SituacaoTributacao { get; set; }

        [JsonProperty("exigibilidadeIss")]
        public int ExigibilidadeIss { get; set; }

        [JsonProperty("CodigoNBS")]
        public string CodigoNBS { get; set; }

        [JsonProperty("discriminacao")]
        public string Discriminacao { get; set; }

        /// <summary>
        /// The municipality and fiscal codes are long. If a code is never set, it goes out as 0,
        /// not as an absent key.
        /// </summary>
        [JsonProperty("codigoMunicipioPrestacaoServico")]
        public long CodigoMunicipioPrestacaoServico { get; set; }

        [JsonProperty("codigoFiscalPrestacaoServico")]
        public long CodigoFiscalPrestacaoServico { get; set; }

        [JsonProperty("codigoTributacaoMunicipio")]
        public string CodigoTributacaoMunicipio { get; set; }

        [JsonProperty("CodigoTributacaoNacional")]
        public string CodigoTributacaoNacional { get; set; }

        [JsonProperty("DescricaoTributacaoNfse")]
        public string DescricaoTributacaoNfse { get; set; }

        [JsonProperty("codigoCnae")]
        public string CodigoCnae { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_BASE_ISS")]
        [JsonProperty("baseCalculo")]
        public decimal BaseCalculo { get; set; }

        [JsonProperty("valorServico")]
        [DescricaoCampoRegra(Nome = "@VL_TOTAL")]
        public decimal ValorServico { get; set; }

        [JsonProperty("valorDeducoes")]
        [DescricaoCampoRegra(Nome = "@VL_DEDUCOES")]
        public decimal ValorDeducoes { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_REDUCAO_ALIMENTACAO")]
        [JsonProperty("ValorReducaoAlimentacao")]
        public decimal ValorReducaoAlimentacao { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@NR_PERCENTUAL_RED_ISS")]
        public decimal ValorReducaoIss { get; set; }

        /// <summary>
        /// The food, transport and subcontractor reductions each carry both a wire key and a
        /// DescricaoCampoRegra name. The medical-assistance and materials reductions below carry
        /// only a wire key.
        /// </summary>
        [DescricaoCampoRegra(Nome = "@VL_REDUCAO_TRANSPORTE")]
        [JsonProperty("ValorReducaoTransporte")]
        public decimal ValorReducaoTransporte { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_REDUCAO_SUBCONTRATADO")]
        [JsonProperty("ValorReducaoSubContratado")]
        public decimal ValorReducaoSubContratado { get; set; }

        /// <summary>
        /// The wire name is used as written. The receiving side must match this exact string.
        /// </summary>
        [JsonProperty("ValorReducaoAssistenciaMedica")]
        public decimal ValorReducaoAssistenciaMedica { get; set; }

        /// <summary>
        /// Like ValorReducaoAssistenciaMedica, this reduction has no DescricaoCampoRegra name, so
        /// only its JSON key identifies it.
        /// </summary>
        [JsonProperty("ValorReducaoMateriais")]
        public decimal ValorReducaoMateriais { get; set; }

        /// <summary>
        /// Quantity is a decimal, so fractional amounts such as 2.5 units pass through without
        /// truncation.
        /// </summary>
        [DescricaoCampoRegra(Nome = "@NR_QUANTIDADE")]
        [JsonProperty("quantidade")]
        public decimal Quantidade { get; set; }

        /// <summary>
        /// The plain tax amounts from here to ValorCsll are non-nullable. If a payload sends JSON
        /// null for one of them, default Newtonsoft settings raise an error instead of reading 0.
        /// </summary>
        [DescricaoCampoRegra(Nome = "@VL_IRRF")]
        [JsonProperty("valorIr")]
        public decimal ValorIr { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_ISS")]
        [JsonProperty("valorIss")]
        public decimal ValorIss { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_ISS_RETIDO")]
        [JsonProperty("valorIssRetido")]
        public decimal ValorIssRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_PIS")]
        [JsonProperty("valorPis")]
        public decimal ValorPis { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_COFINS")]
        [JsonProperty("valorCofins")]
        public decimal ValorCofins { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_INSS")]
        [JsonProperty("valorInss")]
        public decimal ValorInss { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_CSLL")]
        [JsonProperty("valorCsll")]
        public decimal ValorCsll { get; set; }

        /// <summary>
        /// Nullable with NullValueHandling.Ignore. When null, the valorCofinsRetido key is left out
        /// of the JSON entirely. When set to 0m, it is written as "valorCofinsRetido": 0. The same
        /// holds for the PIS, CSLL, INSS and IR retained amounts that follow.
        /// </summary>
        [DescricaoCampoRegra(Nome = "@VL_COFINS_RETIDO")]
        [JsonProperty("valorCofinsRetido", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? ValorCofinsRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_PIS_RETIDO")]
        [JsonProperty("valorPisRetido", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? ValorPisRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_CSLL_RETIDO")]
        [JsonProperty("valorCsllRetido", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? ValorCsllRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_INSS_RETIDO")]
        [JsonProperty("valorInssRetido", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? ValorInssRetido { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_IRRF_RETIDO")]
        [JsonProperty("valorIrRetido", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? ValorIrRetido { get; set; }

        [JsonProperty("aliquotaPis")]
        public decimal AliquotaPis { get; set; }

        [JsonProperty("aliquotaCofins")]
        public decimal AliquotaCofins { get; set; }

        [DescricaoCampoRegra(Nome = "@AL_INSS")]
        [JsonProperty("aliquotaInss")]
        public decimal AliquotaInss { get; set; }

        [JsonProperty("aliquotaIr")]
        public decimal AliquotaIr { get; set; }

        [DescricaoCampoRegra(Nome = "@AL_CSLL")]
        [JsonProperty("aliquotaCsll")]
        public decimal AliquotaCsll { get; set; }

        [DescricaoCampoRegra(Nome = "@AL_ISS")]
        [JsonProperty("aliquota")]
        public decimal Aliquota { get; set; }

        /// <summary>
        /// A single aggregate amount with no breakdown and no rule name. This class does not relate
        /// it to the individual retained values.
        /// </summary>
        [JsonProperty("outrasRetencoes")]
        public decimal OutrasRetencoes { get; set; }

        [JsonProperty("unidade")]
        public string Unidade { get; set; }

        [JsonProperty("descricaoServico")]
        public string DescricaoServico { get; set; }

        /// <summary>
        /// A separate key from codigoMunicipioPrestacaoServico above. Both are serialized, each
        /// with its own value, and neither is copied from the other here.
        /// </summary>
        [JsonProperty("codigoMunicipio")]
        public long CodigoMunicipio { get; set; }

        [JsonProperty("observacoes")]
        public string Observacoes { get; set; }

        /// <summary>
        /// An int, unlike the long municipality codes above. A code that needs more than the int
        /// range cannot be held here.
        /// </summary>
        [JsonProperty("CodigoMunicipioTributacaoServico")]
        public int CodigoMunicipioTributacaoServico { get; set; }

        [JsonProperty("EnviarCalculoIssTransmissaoNfse")]
        public bool EnviarCalculoIssTransmissaoNfse { get; set; }

        /// <summary>
        /// These retained amounts are separate non-nullable members, distinct from the nullable
        /// ValorCsllRetido and ValorIrRetido above. Nothing in the class keeps the pairs equal, and
        /// these are always written, even when 0.
        /// </summary>
        [JsonProperty("ValorRetidoCSLL")]
        public decimal ValorRetidoCSLL { get; set; }

        [JsonProperty("ValorRetidoIRRF")]
        public decimal ValorRetidoIRRF { get; set; }

        [JsonProperty("ValorRetidoCP")]
        public decimal ValorRetidoCP { get; set; }

        [JsonProperty("CodigoSituacaoTributariaPisCofins")]
        public int CodigoSituacaoTributariaPisCofins { get; set; }

        [JsonProperty("RetemPisCofins")]
        public bool RetemPisCofins { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_BASE_PIS;@VL_BASE_COFINS")]
        [JsonProperty("ValorBasePisCofins")]
        public decimal ValorBasePisCofins { get; set; }

        /// <summary>
        /// Numeric ISSQN retention and taxation codes, serialized independently of the
        /// TributacaoIssqn int further down.
        /// </summary>
        [JsonProperty("NumeroTipoRetencaoISSQN")]
        public int NumeroTipoRetencaoISSQN { get; set; }

        [JsonProperty("NumeroTributacaoISSQN")]
        public int NumeroTributacaoISSQN { get; set; }

        [JsonProperty("PercentualAliquotaISSQN")]
        public decimal PercentualAliquotaISSQN { get; set; }

        [JsonProperty("ValorCofinsNaoRetido")]
        public decimal ValorCofinsNaoRetido { get; set; }

        [JsonProperty("ValorPisNaoRetido")]
        public decimal ValorPisNaoRetido { get; set; }

        /// <summary>
        /// The work-site (Obra) members have no Json attributes. Newtonsoft writes and reads them
        /// under their C# names, and null strings go out as null.
        /// </summary>
        public string ArtObra { get; set; }

        public int CodigoObra { get; set; }

        public string CodigoNrObra { get; set; }

        public string CeiObra { get; set; }

        public int ObraEnderecoCodigoCidade { get; set; }

        public string ObraEnderecoBairro { get; set; }

        public int ObraEnderecoTipoBairro { get; set; }

        public string ObraEnderecoLogradouro { get; set; }

        public int ObraEnderecoTipoLogradouro { get; set; }

        public string ObraEnderecoLetraEndereco { get; set; }

        public string ObraEnderecoCep { get; set; }

        public int ObraEnderecoNumero { get; set; }

        public string ObraEnderecoComplemento { get; set; }

        public string ObraEnderecoUF { get; set; }

        public string ObraEnderecoDescricaoCidade { get; set; }

        public int ObraEnderecoCodigoRais { get; set; }

        public string ObraEnderecoCodigoPais { get; set; }

        public string ObraEnderecoDescricaoPais { get; set; }

        /// <summary>
        /// These members also lack Json attributes, so they serialize under their C# names.
        /// TributacaoIssqn is a separate member from NumeroTributacaoISSQN above.
        /// </summary>
        public int TributacaoIssqn { get; set; }

        public int CodigoServico { get; set; }

        public string DescricaoAtividade { get; set; }

        /// <summary>
        /// The discount and deduction totals here are separate from valorDeducoes above. The class
        /// does not sum or compare them.
        /// </summary>
        public decimal DescontoIncondicionado { get; set; }

        public decimal ValorDescontoItem { get; set; }

        public decimal ValorDescontoRateado { get; set; }

        public decimal ValorTotalDeducoes { get; set; }

        [DescricaoCampoRegra(Nome = "@VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }

        [JsonIgnore]
        [DescricaoCampoRegra(Nome = "@AL_IRRF")]
        public decimal AliquotaIrrf { get; set; }

        /// <summary>
        /// The CNAE identifier is a string here, serialized next to, and independent of, the
        /// lowercase-keyed codigoCnae.
        /// </summary>
        [JsonProperty("IdCnae")]
        public string IdCnae { get; set; }

        [JsonProperty("CodigoLocalidadePrestacaoServico")]
        public long CodigoLocalidadePrestacaoServico { get; set; }

        [JsonProperty("CodigoPaisPrestacaoServico")]
        public long CodigoPaisPrestacaoServico { get; set; }

        /// <summary>
        /// Locality, country and property-registry codes are long and default to 0 when unset.
        /// Because they are non-nullable, they are always present in the output.
        /// </summary>
        [JsonProperty("CodigoCadastroImoveis")]
        public long CodigoCadastroImoveis { get; set; }

        /// <summary>
        /// The tax-classification codes from here on are strings. A code with leading zeros
        /// therefore passes through exactly as the caller supplied it.
        /// </summary>
        [JsonProperty("CodigoCSTImpostoSeletivo")]
        public string CodigoCSTImpostoSeletivo { get; set; }

        [JsonProperty("CodigoSituacaoTributaria")]
        public string CodigoSituacaoTributaria { get; set; }

        [JsonProperty("CodigoClassificacaoTributariaImpostoSeletivo")]
        public string CodigoClassificacaoTributariaImpostoSeletivo { get; set; }

        [JsonProperty("CodigoClassificacaoTributariaIbsCb")]
        public string CodigoClassificacaoTributariaIbsCbs { get; set; }

        /// <summary>
        /// The state IBS percentages, rates and amounts are plain decimals. This class applies no
        /// range or rounding, so a value such as 0.1 or 10 goes out exactly as set.
        /// </summary>
        [JsonProperty("PercentualCreditoPresumidoIbsEstadual")]
        public decimal PercentualCreditoPresumidoIbsEstadual { get; set; }

        [JsonProperty("PercentualDiferimentoIbsEstadual")]
        public decimal PercentualDiferimentoIbsEstadual { get; set; }

        [JsonProperty("PercentualDevolucaoIbsEstadual")]
        public decimal PercentualDevolucaoIbsEstadual { get; set; }

        [JsonProperty("PercentualReducaoIbsEstadual")]
        public decimal PercentualReducaoIbsEstadual { get; set; }

        /// <summary>
        /// The exoneration CST and classification codes are strings, left null when not set. With
        /// default settings they are then written as JSON null rather than omitted.
        /// </summary>
        [JsonProperty("CodigoCstDesoneracaoIbsEstadual")]
        public string CodigoCstDesoneracaoIbsEstadual { get; set; }

        [JsonProperty("CodigoClassificacaoTributariaDesoneracaoIbsEstadual")]
        public string CodigoClassificacaoTributariaDesoneracaoIbsEstadual { get; set; }

        [JsonProperty("PercentualDesoneracaoIbsEstadual")]
        public decimal PercentualDesoneracaoIbsEstadual { get; set; }

        [JsonProperty("PercentualRedutorIbsCbs")]
        public decimal PercentualRedutorIbsCbs { get; set; }

        [JsonProperty("AliquotaIbsEstadual")]
        public decimal AliquotaIbsEstadual { get; set; }

        [JsonProperty("AliquotaEfetivaIbsEstadual")]
        public decimal AliquotaEfetivaIbsEstadual { get; set; }

        [JsonProperty("ValorIbsEstadual")]
        public decimal ValorIbsEstadual { get; set; }

        [JsonProperty("ValorDiferimentoIbsEstadual")]
        public decimal ValorDiferimentoIbsEstadual { get; set; }

        [JsonProperty("ValorDiferimentoIbsMunicipal")]
        public decimal ValorDiferimentoIbsMunicipal { get; set; }

        [JsonProperty("ValorTributoOperacaoIbsEstadual")]
        public decimal ValorTributoOperacaoIbsEstadual { get; set; }

        /// <summary>
        /// The municipal IBS block mirrors the state block above member for member. Each side is
        /// filled independently.
        /// </summary>
        [JsonProperty("PercentualCreditoPresumidoIbsMunicipal")]
        public decimal PercentualCreditoPresumidoIbsMunicipal { get; set; }

        [JsonProperty("PercentualDiferimentoIbsMunicipal")]
        public decimal PercentualDiferimentoIbsMunicipal { get; set; }

        [JsonProperty("PercentualDevolucaoIbsMunicipal")]
        public decimal PercentualDevolucaoIbsMunicipal { get; set; }

        [JsonProperty("PercentualReducaoIbsMunicipal")]
        public decimal PercentualReducaoIbsMunicipal { get; set; }

        [JsonProperty("CodigoCstDesoneracaoIbsMunicipal")]
        public string CodigoCstDesoneracaoIbsMunicipal { get; set; }

        [JsonProperty("CodigoClassificacaoTributariaDesoneracaoIbsMunicipal")]
        public string CodigoClassificacaoTributariaDesoneracaoIbsMunicipal { get; set; }

        [JsonProperty("PercentualDesoneracaoIbsMunicipal")]
        public decimal PercentualDesoneracaoIbsMunicipal { get; set; }

        [JsonProperty("AliquotaIbsMunicipal")]
        public decimal AliquotaIbsMunicipal { get; set; }

        [JsonProperty("AliquotaEfetivaIbsMunicipal")]
        public decimal AliquotaEfetivaIbsMunicipal { get; set; }

        [JsonProperty("ValorIbsMunicipal")]
        public decimal ValorIbsMunicipal { get; set; }

        [JsonProperty("ValorTributoOperacaoIbsMunicipal")]
        public decimal ValorTributoOperacaoIbsMunicipal { get; set; }

        /// <summary>
        /// The CBS block follows the same layout as the IBS blocks, with percentages, CST codes,
        /// rates and amounts.
        /// </summary>
        [JsonProperty("PercentualCreditoPresumidoCbs")]
        public decimal PercentualCreditoPresumidoCbs { get; set; }

        [JsonProperty("PercentualDiferimentoCbs")]
        public decimal PercentualDiferimentoCbs { get; set; }

        [JsonProperty("ValorDIferimentoCbs")]
        public decimal ValorDIferimentoCbs { get; set; }

        [JsonProperty("PercentualDevolucaoCbs")]
        public decimal PercentualDevolucaoCbs { get; set; }

        [JsonProperty("PercentualReducaoCbs")]
        public decimal PercentualReducaoCbs { get; set; }

        [JsonProperty("CodigoCstDesoneracaoCbs")]
        public string CodigoCstDesoneracaoCbs { get; set; }

        [JsonProperty("CodigoClassificacaoTributariaDesoneracaoCbs")]
        public string CodigoClassificacaoTributariaDesoneracaoCbs { get; set; }

        /// <summary>
        /// The municipality description sits inside the CBS run but is a plain string. It does not
        /// depend on the CBS values around it.
        /// </summary>
        [JsonProperty("DescricaoMunicipioPrestacaoServico")]
        public string DescricaoMunicipioPrestacaoServico { get; set; }

        [JsonProperty("PercentualDesoneracaoCbs")]
        public decimal PercentualDesoneracaoCbs { get; set; }

        [JsonProperty("AliquotaCbs")]
        public decimal AliquotaCbs { get; set; }

        [JsonProperty("AliquotaEfetivaCbs")]
        public decimal AliquotaEfetivaCbs { get; set; }

        [JsonProperty("ValorCbs")]
        public decimal ValorCbs { get; set; }

        [JsonProperty("ValorTributoOperacaoCbs")]
        public decimal ValorTributoOperacaoCbs { get; set; }

        /// <summary>
        /// A single IBS/CBS base shared by all three tax blocks. The class does not derive it from
        /// ValorServico or the deductions.
        /// </summary>
        [JsonProperty("ValorBaseCalculoIbsCbs")]
        public decimal ValorBaseCalculoIbsCbs { get; set; }

        /// <summary>
        /// The Gerar* flags default to false. This class never sets them from the tax values, so a
        /// group with non-zero amounts is flagged only if the caller sets its flag.
        /// </summary>
        [JsonProperty("GerarGrupoTributarioRegular")]
        public bool GerarGrupoTributarioRegular { get; set; }

        [JsonProperty("GerarGrupoDiferimento")]
        public bool GerarGrupoDiferimento { get; set; }

        [JsonProperty("GerarGrupoEstadual")]
        public bool GerarGrupoEstadual { get; set; }

        [JsonProperty("GerarGrupoMunicipal")]
        public bool GerarGrupoMunicipal { get; set; }

        [JsonProperty("GerarGrupoTributarioComprasGovernamentais")]
        public bool GerarGrupoTributarioComprasGovernamentais { get; set; }

        [JsonProperty("GerarGrupoFederal")]
        public bool GerarGrupoFederal { get; set; }

        [JsonProperty("CodigoIndicadorOperacao")]
        public string CodigoIndicadorOperacao { get; set; }

        [JsonProperty("DescricaoNbs")]
        public string DescricaoNbs { get; set; }

        /// <summary>
        /// The reduction percentages and effective rates per sphere (municipal, state, federal) are
        /// stored as given. Nothing here computes an effective rate from a base rate and a
        /// reduction.
        /// </summary>
        [JsonProperty("PercentualReducaoMunicipal")]
        public decimal PercentualReducaoMunicipal { get; set; }

        [JsonProperty("AliquotaEfetivaMunicipal")]
        public decimal AliquotaEfetivaMunicipal { get; set; }

        [JsonProperty("PercentualReducaoEstadual")]
        public decimal PercentualReducaoEstadual { get; set; }

        [JsonProperty("AliquotaEfetivaEstadual")]
        public decimal AliquotaEfetivaEstadual { get; set; }

        [JsonProperty("PercentualReducaoFederal")]
        public decimal PercentualReducaoFederal { get; set; }

        [JsonProperty("AliquotaEfetivaFederal")]
        public decimal AliquotaEfetivaFederal { get; set; }

        [JsonProperty("PercentualCreditoPresumido")]
        public decimal PercentualCreditoPresumido { get; set; }

        /// <summary>
        /// The "Regular" keys start with a lowercase letter, unlike most of the IBS/CBS keys above.
        /// The output carries both casings side by side.
        /// </summary>
        [JsonProperty("aliquotaEfetivaEstadualRegular")]
        public decimal AliquotaEfetivaEstadualRegular { get; set; }

        [JsonProperty("aliquotaEfetivaMunicipalRegular")]
        public decimal AliquotaEfetivaMunicipalRegular { get; set; }

        [JsonProperty("valorIbsMunicipalRegular")]
        public decimal ValorIbsMunicipalRegular { get; set; }

        [JsonProperty("valorIbsEstadualRegular")]
        public decimal ValorIbsEstadualRegular { get; set; }

        [JsonProperty("aliquotaEfetivaCbsRegular")]
        public decimal AliquotaEfetivaCbsRegular { get; set; }

        [JsonProperty("valorCbsRegular")]
        public decimal ValorCbsRegular { get; set; }

        /// <summary>
        /// A benefit number held as a string, with no format checks in this class.
        /// </summary>
        [JsonProperty("numeroBeneficioMunicipal")]
        public string NumeroBeneficioMunicipal { get; set; }

        /// <summary>
        /// The retention indicators for the service and for the client are strings, not bools.
        /// Whatever text the caller puts here is written to the JSON as-is.
        /// </summary>
        [JsonProperty("RetemCsllServico")]
        public string RetemCsllServico { get; set; }

        [JsonProperty("RetemPisServico")]
        public string RetemPisServico { get; set; }

        [JsonProperty("RetemCofinsServico")]
        public string RetemCofinsServico { get; set; }

        [JsonProperty("RetemCsllCliente")]
        public string RetemCsllCliente { get; set; }

        [JsonProperty("RetemPisCliente")]
        public string RetemPisCliente { get; set; }

        [JsonProperty("RetemCofinsCliente")]
        public string RetemCofinsCliente { get; set; }

        /// <summary>
        /// Also a string, unlike the int CodigoSituacaoTributariaPisCofins above. The two are
        /// separate keys.
        /// </summary>
        [JsonProperty("CodigoSituacaoTributariaPisCofinsSaida")]
        public string CodigoSituacaoTributariaPisCofinsSaida { get; set; }

        /// <summary>
        /// Excluded from the JSON in both directions, so the adjustment type is only available to
        /// in-process code.
        /// </summary>
        [JsonIgnore]
        public int TipoAjuste { get; set; }

        /// <summary>
        /// The PIS and COFINS retention rates are strings, so they reach the JSON as quoted text
        /// rather than as numbers.
        /// </summary>
        [JsonProperty("AliquotaRetencaoPis")]
        public string AliquotaRetencaoPis { get; set; }

        [JsonProperty("AliquotaRetencaoCofins")]
        public string AliquotaRetencaoCofins { get; set; }

        /// <summary>
        /// Excluded from the JSON. This class does not apply it to BaseCalculo, so any adjustment
        /// must be made by the code that fills the base.
        /// </summary>
        [JsonIgnore]
        public decimal ValorAjusteBaseIss { get; set; }
    }
}
