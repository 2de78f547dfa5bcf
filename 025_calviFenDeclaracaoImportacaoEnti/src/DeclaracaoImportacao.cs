/*
 * Maps one declaracaoImportacao element and its nested blocks for XmlSerializer. Dates, weights
 * and decimal amounts arrive as compact digit strings with no separators. Each of them is a pair:
 * a string property bound to the XML element, and an XmlIgnore'd typed property that holds the
 * parsed value. Reading XML goes through the string setter and writing goes through the string
 * getter, while other code uses the typed side. Dates use yyyyMMdd, weights use five implied
 * decimals and the other amounts use two. ID, FornecedorNome, Fornecedor and IsImportada never
 * appear in the XML.
 */
using System;
using System.Globalization;
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "declaracaoImportacao")]
    public class DeclaracaoImportacao
    {
        /// <summary>
        /// Because XmlElement is on an array, each adicao is a repeated child directly under
        /// declaracaoImportacao, with no wrapping element.
        /// </summary>
        [XmlElement(ElementName = "adicao")]
        public Adicao[] Adicoes { get; set; }
        [XmlElement(ElementName = "armazem")]
        public Armazem Armazem { get; set; }
        /// <summary>
        /// Text for int and long properties must be a valid integer. Empty or non-numeric element
        /// text makes Deserialize throw.
        /// </summary>
        [XmlElement(ElementName = "armazenamentoRecintoAduaneiroCodigo")]
        public int ArmazenamentoRecintoAduaneiroCodigo { get; set; }
        [XmlElement(ElementName = "armazenamentoRecintoAduaneiroNome")]
        public string ArmazenamentoRecintoAduaneiroNome { get; set; }
        [XmlElement(ElementName = "armazenamentoSetor")]
        public int ArmazenamentoSetor { get; set; }
        [XmlElement(ElementName = "canalSelecaoParametrizada")]
        public int CanalSelecaoParametrizada { get; set; }
        [XmlElement(ElementName = "caracterizacaoOperacaoCodigoTipo")]
        public int CaracterizacaoOperacaoCodigoTipo { get; set; }
        [XmlElement(ElementName = "caracterizacaoOperacaoDescricaoTipo")]
        public string CaracterizacaoOperacaoDescricaoTipo { get; set; }
        [XmlElement(ElementName = "caracterizacaoOperacaoNome")]
        public string CaracterizacaoOperacaoNome { get; set; }
        [XmlElement(ElementName = "caracterizacaoOperacaoNumero")]
        public string CaracterizacaoOperacaoNumero { get; set; }
        /// <summary>
        /// XML side of CargaDataChegada. XmlSerializer calls this setter with the element text. If
        /// the element is absent the setter never runs, and the date stays at DateTime.MinValue.
        /// </summary>
        [XmlElement(ElementName = "cargaDataChegada")]
        public string CargaDataChegadaFormatt
        {
            get
            {
                // Written as eight digits with no separators. DateTime.MinValue, the value left by
                // a failed or skipped read, writes "00010101".
                return CargaDataChegada.ToString("yyyyMMdd");
            }
            set
            {
                DateTime data;
                // Slashes go in from the right first, so the left offset of 4 still counts from
                // the start. "yyyyMMdd" becomes "yyyyMM/dd" and then "yyyy/MM/dd", which is parsed
                // with the pt-BR culture.
                DateTime.TryParse(
                                  value.Insert(value.Length - 2, "/").Insert(4, "/"),
                                  new CultureInfo("pt-BR"),
                                  DateTimeStyles.None, out data);

                // The TryParse result is not checked: on failure data holds DateTime.MinValue and
                // that is stored, so bad text never throws here. A null value throws
                // NullReferenceException at Insert, and text under two characters throws
                // ArgumentOutOfRangeException.
                CargaDataChegada = data;
            }
        }
        
        /// <summary>
        /// Typed value for other code to read and set. XmlSerializer skips it and goes through
        /// CargaDataChegadaFormatt instead.
        /// </summary>
        [XmlIgnore]
        public DateTime CargaDataChegada { get; set; }
        [XmlElement(ElementName = "cargaNumeroAgente")]
        public string CargaNumeroAgente { get; set; }
        [XmlElement(ElementName = "cargaPaisProcedenciaCodigo")]
        public int CargaPaisProcedenciaCodigo { get; set; }
        [XmlElement(ElementName = "cargaPaisProcedenciaNome")]
        public string CargaPaisProcedenciaNome { get; set; }
        [XmlElement(ElementName = "cargaPesoBruto")]
        public string CargaPesoBrutoFormatt
        {
            get
            {
                // The pt-BR comma is stripped to give back bare digits. Five decimal places are
                // always written, so 12.34567 writes "1234567" and 12m writes "1200000".
                return CargaPesoBruto.ToString("0.00000", new CultureInfo("pt-BR")).Replace(",", "");
            }
            set
            {
                // The comma goes five characters from the end: "1234567" becomes "12,34567", which
                // reads as 12.34567. Text shorter than five characters throws
                // ArgumentOutOfRangeException. Text that pt-BR cannot parse throws
                // FormatException, unlike the date setters, which swallow failures.
                CargaPesoBruto = decimal.Parse(value.Insert(value.Length - 5, ","), new CultureInfo("pt-BR"));
            }
        }
        /// <summary>
        /// Holds the parsed value at full precision. The string side rounds it to five decimals
        /// when writing, so 1.234567 writes "123457".
        /// </summary>
        [XmlIgnore]
        public decimal CargaPesoBruto { get; set; }
        [XmlElement(ElementName = "cargaPesoLiquido")]
        public string CargaPesoLiquidoFormatt
        {
            // Same five-decimal scheme as CargaPesoBrutoFormatt. A value under 1 keeps its leading
            // zero, so 0.5 writes "050000".
            get { return CargaPesoLiquido.ToString("0.00000", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                // The comma lands five characters from the end, so "050000" reads back as 0.5.
                CargaPesoLiquido = decimal.Parse(value.Insert(value.Length - 5, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal CargaPesoLiquido { get; set; }
        [XmlElement(ElementName = "cargaUrfEntradaCodigo")]
        public int CargaUrfEntradaCodigo { get; set; }
        [XmlElement(ElementName = "cargaUrfEntradaNome")]
        public string CargaUrfEntradaNome { get; set; }
        /// <summary>
        /// Same yyyyMMdd round trip as CargaDataChegadaFormatt, with the value held in
        /// ConhecimentoCargaEmbarqueData.
        /// </summary>
        [XmlElement(ElementName = "conhecimentoCargaEmbarqueData")]
        public string ConhecimentoCargaEmbarqueDataFormatt
        {
            get { return ConhecimentoCargaEmbarqueData.ToString("yyyyMMdd"); }
            set
            {
                DateTime data;
                DateTime.TryParse(
                                  value.Insert(value.Length - 2, "/").Insert(4, "/"),
                                  new CultureInfo("pt-BR"),
                                  DateTimeStyles.None, out data);

                ConhecimentoCargaEmbarqueData = data;
            }
        }
        
        [XmlIgnore]
        public DateTime ConhecimentoCargaEmbarqueData { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaEmbarqueLocal")]
        public string ConhecimentoCargaEmbarqueLocal { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaId")]
        public string ConhecimentoCargaId { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaIdMaster")]
        public string ConhecimentoCargaIdMaster { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaTipoCodigo")]
        public int ConhecimentoCargaTipoCodigo { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaTipoNome")]
        public string ConhecimentoCargaTipoNome { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaUtilizacao")]
        public int ConhecimentoCargaUtilizacao { get; set; }
        [XmlElement(ElementName = "conhecimentoCargaUtilizacaoNome")]
        public string ConhecimentoCargaUtilizacaoNome { get; set; }
        [XmlElement(ElementName = "dataDesembaraco")]
        public string DataDesembaracoFormatt
        {
            get
            {
                // Only the date part is written, so any time of day set on DataDesembaraco is lost
                // in the XML.
                return DataDesembaraco.ToString("yyyyMMdd");
            }
            set
            {
                DateTime data;
                DateTime.TryParse(
                                  value.Insert(value.Length - 2, "/").Insert(4, "/"),
                                  new CultureInfo("pt-BR"),
                                  DateTimeStyles.None, out data);

                DataDesembaraco = data;
            }
        }
        
        [XmlIgnore]
        public DateTime DataDesembaraco { get; set; }
        /// <summary>
        /// Declaration-level dataRegistro. Icms has its own element of the same name, parsed the
        /// same way but stored separately.
        /// </summary>
        [XmlElement(ElementName = "dataRegistro")]
        public string DataRegistroFormatt
        {
            get
            {
                return DataRegistro.ToString("yyyyMMdd");
            }
            set
            {
                DateTime data;
                DateTime.TryParse(
                                  value.Insert(value.Length - 2, "/").Insert(4, "/"),
                                  new CultureInfo("pt-BR"),
                                  DateTimeStyles.None, out data);

                DataRegistro = data;
            }
        }
        
        [XmlIgnore]
        public DateTime DataRegistro { get; set; }
        /// <summary>
        /// Nested object that stays null when the element is missing. XmlSerializer leaves null
        /// members out when writing.
        /// </summary>
        [XmlElement(ElementName = "declaracaoEe")]
        public DeclaracaoEe DeclaracaoEe { get; set; }
        [XmlElement(ElementName = "documentoChegadaCargaCodigoTipo")]
        public int DocumentoChegadaCargaCodigoTipo { get; set; }
        [XmlElement(ElementName = "documentoChegadaCargaNome")]
        public string DocumentoChegadaCargaNome { get; set; }
        [XmlElement(ElementName = "documentoChegadaCargaNumero")]
        public string DocumentoChegadaCargaNumero { get; set; }
        /// <summary>
        /// Repeated documentoInstrucaoDespacho children, laid out like adicao with no wrapper
        /// element.
        /// </summary>
        [XmlElement(ElementName = "documentoInstrucaoDespacho")]
        public DocumentoInstrucaoDespacho[] DocumentosInstrucaoDespacho { get; set; }
        /// <summary>
        /// Nested dossie block. It converts its own date and time with the same string-pair scheme.
        /// </summary>
        [XmlElement(ElementName = "dossie")]
        public Dossie Dossie { get; set; }
        [XmlElement(ElementName = "embalagem")]
        public Embalagem Embalagem { get; set; }
        [XmlElement(ElementName = "freteCollect")]
        public string FreteCollectFormatt
        {
            // Two implied decimals: 1234.5 formats in pt-BR as "1234,50", and removing the comma
            // gives "123450". Values with more than two decimals are rounded when written.
            get { return FreteCollect.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                // The comma goes two characters from the end, so "123450" becomes "1234,50" and
                // parses as 1234.5. Text under two characters throws ArgumentOutOfRangeException,
                // and bad text throws FormatException.
                FreteCollect = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal FreteCollect { get; set; }
        /// <summary>
        /// Kept as raw element text, not converted like the neighbouring freight amounts.
        /// </summary>
        [XmlElement(ElementName = "freteEmTerritorioNacional")]
        public string FreteEmTerritorioNacional { get; set; }
        [XmlElement(ElementName = "freteMoedaNegociadaCodigo")]
        public int FreteMoedaNegociadaCodigo { get; set; }
        [XmlElement(ElementName = "freteMoedaNegociadaNome")]
        public string FreteMoedaNegociadaNome { get; set; }
        [XmlElement(ElementName = "fretePrepaid")]
        public string FretePrepaidFormatt
        {
            // Zero writes "000", because the 0.00 pattern always keeps one integer digit.
            get { return FretePrepaid.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                FretePrepaid = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal FretePrepaid { get; set; }
        /// <summary>
        /// Two implied decimals, always written; the total width is not fixed.
        /// </summary>
        [XmlElement(ElementName = "freteTotalDolares")]
        public string FreteTotalDolaresFormatt
        {
            // A large amount such as 1234567.8 writes "123456780", with no group separator because
            // the pattern has none.
            get { return FreteTotalDolares.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                FreteTotalDolares = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal FreteTotalDolares { get; set; }
        [XmlElement(ElementName = "freteTotalMoeda")]
        public string FreteTotalMoedaFormatt
        {
            // A negative amount keeps its sign: -1.5 writes "-150", and "-150" reads back as
            // "-1,50", which is -1.5.
            get { return FreteTotalMoeda.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                FreteTotalMoeda = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal FreteTotalMoeda { get; set; }
        [XmlElement(ElementName = "freteTotalReais")]
        public string FreteTotalReaisFormatt
        {
            get { return FreteTotalReais.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                FreteTotalReais = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal FreteTotalReais { get; set; }
        /// <summary>
        /// Nested icms block. Its registration date, registration time and total value convert with
        /// the same string-pair scheme.
        /// </summary>
        [XmlElement(ElementName = "icms")]
        public Icms Icms { get; set; }
        [XmlElement(ElementName = "importadorCodigoTipo")]
        public int ImportadorCodigoTipo { get; set; }
        [XmlElement(ElementName = "importadorCpfRepresentanteLegal")]
        public string ImportadorCpfRepresentanteLegal { get; set; }
        [XmlElement(ElementName = "importadorEnderecoBairro")]
        public string ImportadorEnderecoBairro { get; set; }
        /// <summary>
        /// Kept as text, so leading zeros and any punctuation pass through unchanged.
        /// </summary>
        [XmlElement(ElementName = "importadorEnderecoCep")]
        public string ImportadorEnderecoCep { get; set; }
        [XmlElement(ElementName = "importadorEnderecoComplemento")]
        public string ImportadorEnderecoComplemento { get; set; }
        [XmlElement(ElementName = "importadorEnderecoLogradouro")]
        public string ImportadorEnderecoLogradouro { get; set; }
        [XmlElement(ElementName = "importadorEnderecoMunicipio")]
        public string ImportadorEnderecoMunicipio { get; set; }
        [XmlElement(ElementName = "importadorEnderecoNumero")]
        public string ImportadorEnderecoNumero { get; set; }
        [XmlElement(ElementName = "importadorEnderecoUf")]
        public string ImportadorEnderecoUf { get; set; }
        [XmlElement(ElementName = "importadorNome")]
        public string ImportadorNome { get; set; }
        [XmlElement(ElementName = "importadorNomeRepresentanteLegal")]
        public string ImportadorNomeRepresentanteLegal { get; set; }
        /// <summary>
        /// Declared as long, so importadorNumero values beyond the int range still deserialize.
        /// </summary>
        [XmlElement(ElementName = "importadorNumero")]
        public long ImportadorNumero { get; set; }
        [XmlElement(ElementName = "importadorNumeroTelefone")]
        public string ImportadorNumeroTelefone { get; set; }
        [XmlElement(ElementName = "informacaoComplementar")]
        public string InformacaoComplementar { get; set; }
        [XmlElement(ElementName = "localDescargaTotalDolares")]
        public string LocalDescargaTotalDolaresFormatt
        {
            get { return LocalDescargaTotalDolares.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                // pt-BR is fixed here and in every decimal getter, so the comma handling does not
                // depend on the machine's current culture.
                LocalDescargaTotalDolares = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal LocalDescargaTotalDolares { get; set; }
        [XmlElement(ElementName = "localDescargaTotalReais")]
        public string LocalDescargaTotalReaisFormatt
        {
            get { return LocalDescargaTotalReais.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                LocalDescargaTotalReais = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal LocalDescargaTotalReais { get; set; }
        [XmlElement(ElementName = "localEmbarqueTotalDolares")]
        public string LocalEmbarqueTotalDolaresFormatt
        {
            get { return LocalEmbarqueTotalDolares.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                LocalEmbarqueTotalDolares = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal LocalEmbarqueTotalDolares { get; set; }
        [XmlElement(ElementName = "localEmbarqueTotalReais")]
        public string LocalEmbarqueTotalReaisFormatt
        {
            get { return LocalEmbarqueTotalReais.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                LocalEmbarqueTotalReais = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal LocalEmbarqueTotalReais { get; set; }
        [XmlElement(ElementName = "modalidadeDespachoCodigo")]
        public int ModalidadeDespachoCodigo { get; set; }
        [XmlElement(ElementName = "modalidadeDespachoNome")]
        public string ModalidadeDespachoNome { get; set; }
        [XmlElement(ElementName = "numeroDI")]
        public string NumeroDI { get; set; }
        [XmlElement(ElementName = "operacaoFundap")]
        public string OperacaoFundap { get; set; }
        [XmlElement(ElementName = "seguroMoedaNegociadaCodigo")]
        public int SeguroMoedaNegociadaCodigo { get; set; }
        [XmlElement(ElementName = "seguroMoedaNegociadaNome")]
        public string SeguroMoedaNegociadaNome { get; set; }
        [XmlElement(ElementName = "seguroTotalDolares")]
        public string SeguroTotalDolaresFormatt
        {
            get { return SeguroTotalDolares.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                SeguroTotalDolares = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal SeguroTotalDolares { get; set; }
        [XmlElement(ElementName = "seguroTotalMoedaNegociada")]
        public string SeguroTotalMoedaNegociadaFormatt
        {
            get { return SeguroTotalMoedaNegociada.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                // A one-character value such as "5" throws ArgumentOutOfRangeException here rather
                // than reading as 0.05.
                SeguroTotalMoedaNegociada = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal SeguroTotalMoedaNegociada { get; set; }
        [XmlElement(ElementName = "seguroTotalReais")]
        public string SeguroTotalReaisFormatt
        {
            get { return SeguroTotalReais.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                SeguroTotalReais = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal SeguroTotalReais { get; set; }
        /// <summary>
        /// Because this is an int, an empty element cannot stand for zero. The element must either
        /// be numeric or be absent.
        /// </summary>
        [XmlElement(ElementName = "sequencialRetificacao")]
        public int SequencialRetificacao { get; set; }
        [XmlElement(ElementName = "situacaoEntregaCarga")]
        public string SituacaoEntregaCarga { get; set; }
        [XmlElement(ElementName = "tipoDeclaracaoCodigo")]
        public int TipoDeclaracaoCodigo { get; set; }
        [XmlElement(ElementName = "tipoDeclaracaoNome")]
        public string TipoDeclaracaoNome { get; set; }
        /// <summary>
        /// Read as given. It is not compared with the number of adicao elements in Adicoes.
        /// </summary>
        [XmlElement(ElementName = "totalAdicoes")]
        public int TotalAdicoes { get; set; }
        [XmlElement(ElementName = "urfDespachoCodigo")]
        public int UrfDespachoCodigo { get; set; }
        [XmlElement(ElementName = "urfDespachoNome")]
        public string UrfDespachoNome { get; set; }
        [XmlElement(ElementName = "valorTotalMultaARecolherAjustado")]
        public string ValorTotalMultaARecolherAjustadoFormatt
        {
            // Same two-decimal round trip. Any digits past the second decimal are rounded away in
            // the XML.
            get { return ValorTotalMultaARecolherAjustado.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                ValorTotalMultaARecolherAjustado = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal ValorTotalMultaARecolherAjustado { get; set; }
        [XmlElement(ElementName = "viaTransporteCodigo")]
        public int ViaTransporteCodigo { get; set; }
        /// <summary>
        /// Kept as text and not converted to a number or a flag.
        /// </summary>
        [XmlElement(ElementName = "viaTransporteMultimodal")]
        public string ViaTransporteMultimodal { get; set; }
        [XmlElement(ElementName = "viaTransporteNome")]
        public string ViaTransporteNome { get; set; }
        [XmlElement(ElementName = "viaTransporteNomeTransportador")]
        public string ViaTransporteNomeTransportador { get; set; }
        [XmlElement(ElementName = "viaTransporteNomeVeiculo")]
        public string ViaTransporteNomeVeiculo { get; set; }
        [XmlElement(ElementName = "viaTransporteNumeroVeiculo")]
        public string ViaTransporteNumeroVeiculo { get; set; }
        [XmlElement(ElementName = "viaTransportePaisTransportadorCodigo")]
        public int ViaTransportePaisTransportadorCodigo { get; set; }
        [XmlElement(ElementName = "viaTransportePaisTransportadorNome")]
        public string ViaTransportePaisTransportadorNome { get; set; }

        /// <summary>
        /// Not serialized, so it is always 0 right after Deserialize.
        /// </summary>
        [XmlIgnore]
        public int ID { get; set; }
        /// <summary>
        /// Backing field for FornecedorNome. It is returned only while Adicoes is null or empty.
        /// </summary>
        private string _fornecedorNome;

        [XmlIgnore]
        public string FornecedorNome
        {
            // Uses the FornecedorNome of Adicoes[0] whenever Adicoes has any items, so a value set
            // here stays hidden until Adicoes is null or empty. If the first item's name is null,
            // that null is returned even when the field is set. A null first element throws
            // NullReferenceException.
            get
            {
                if(Adicoes != null && Adicoes.Length > 0)
                    return Adicoes[0].FornecedorNome;
                else
                    return _fornecedorNome;
            }
            
            set
            {
                _fornecedorNome = value;
            }
        }

        /// <summary>
        /// Not serialized, so it is always null right after Deserialize.
        /// </summary>
        [XmlIgnore]
        public Fornecedor Fornecedor { get; set; }

        /// <summary>
        /// Not serialized, so it is false right after Deserialize.
        /// </summary>
        [XmlIgnore]
        public bool IsImportada { get; set; }
    }
}
