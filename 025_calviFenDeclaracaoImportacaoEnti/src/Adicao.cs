/*
 * Maps one "adicao" XML element to and from objects with XmlSerializer. The fields are held as
 * plain string, int and long properties, plus nested arrays and objects of their own classes. Many
 * amounts, rates and quantities arrive as bare digit strings with an implied decimal point. For
 * each of these, a string property with the Formatt suffix carries the XML element. Its setter
 * inserts a comma a fixed number of places from the right, parses the result under pt-BR and
 * stores it in a decimal twin marked XmlIgnore. The getter reverses this on output, so code works
 * with the decimal and the serializer sees only digits. The implied scale is two places for most
 * of these fields, five for the exchange value, statistical quantity and net weight, and seven for
 * the total sale-condition value.
 */
using System;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    /// <summary>
    /// XmlRoot only takes effect when Adicao is the type handed to XmlSerializer. When an Adicao is
    /// nested inside another serialized class, the element name comes from that parent's own member
    /// attribute.
    /// </summary>
    [XmlRoot(ElementName = "adicao")]
    public class Adicao
    {
        /// <summary>
        /// XmlElement on an array, with no XmlArray, makes each Acrescimo a repeated "acrescimo"
        /// element placed directly under "adicao" with no wrapper. Reading collects every such
        /// sibling into this array.
        /// </summary>
        [XmlElement(ElementName = "acrescimo")]
        public Acrescimo[] Acrescimos { get; set; }

        /// <summary>
        /// The CIDE fields stay raw strings with no implied-decimal conversion. Whatever text is
        /// read, leading zeros included, is written back unchanged. A null string is left out of
        /// the output instead of being written as an empty element.
        /// </summary>
        [XmlElement(ElementName = "cideValorAliquotaEspecifica")]
        public string CideValorAliquotaEspecifica { get; set; }

        [XmlElement(ElementName = "cideValorDevido")]
        public string CideValorDevido { get; set; }

        [XmlElement(ElementName = "cideValorRecolher")]
        public string CideValorRecolher { get; set; }

        /// <summary>
        /// For int fields, a missing element leaves 0 and a 0 is written back as "0", so after a
        /// round trip absence and zero look the same. Leading zeros are lost: "01" is read as 1 and
        /// written as "1". An empty element cannot be read as an int and makes deserialization
        /// fail.
        /// </summary>
        [XmlElement(ElementName = "codigoRelacaoCompradorVendedor")]
        public int CodigoRelacaoCompradorVendedor { get; set; }

        [XmlElement(ElementName = "codigoVinculoCompradorVendedor")]
        public int CodigoVinculoCompradorVendedor { get; set; }

        /// <summary>
        /// The XML text enters through this string setter, and the decimal below holds the parsed
        /// value. Code should read and write the decimal and leave this property to the serializer.
        /// Every two-place Formatt pair below works the same way.
        /// </summary>
        [XmlElement(ElementName = "cofinsAliquotaAdValorem")]
        public string CofinsAliquotaAdValoremFormatt
        {
            get
            {
                // The getter writes the decimal in pt-BR and then removes the comma. The default
                // ToString format adds no group separators, so only the decimal comma is removed.
                // The digit count after the point is fixed at the implied places, so a value
                // parsed from XML round-trips and 15m and 15.00 both give "1500". Zeros lost by
                // the setter's parse are not restored: "001500" is written back as "1500".
                return CofinsAliquotaAdValorem.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            // Example: "001500" becomes "0015,00" after the insert, which parses to 15.00. pt-BR
            // is needed because the inserted separator is a comma; under a culture that treats the
            // comma as a group separator, "0015,00" would parse as 1500. A two-character input
            // such as "15" becomes ",15", which parses to 0.15, and the getter then writes it back
            // as "015". Input shorter than two characters gives Insert a negative index and throws
            // ArgumentOutOfRangeException. A null value throws on value.Length.
            set { CofinsAliquotaAdValorem = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        /// <summary>
        /// XmlIgnore keeps the decimal out of the XML, so the element is written once and in digit
        /// form, by the Formatt property above. Left at its default of 0, it serializes as "000".
        /// </summary>
        [XmlIgnore]
        public decimal CofinsAliquotaAdValorem { get; set; }

        [XmlElement(ElementName = "cofinsAliquotaEspecificaQuantidadeUnidade")]
        public string CofinsAliquotaEspecificaQuantidadeUnidade { get; set; }

        /// <summary>
        /// Same two-place scale: "12345" becomes "123,45", which parses to 123.45, and is written
        /// back as "12345".
        /// </summary>
        [XmlElement(ElementName = "cofinsAliquotaEspecificaValor")]
        public string CofinsAliquotaEspecificaValorFormatt
        {
            get
            {
                return CofinsAliquotaEspecificaValor.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { CofinsAliquotaEspecificaValor = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal CofinsAliquotaEspecificaValor { get; set; }

        [XmlElement(ElementName = "cofinsAliquotaReduzida")]
        public string CofinsAliquotaReduzida { get; set; }

        /// <summary>
        /// The getter rounds a decimal with more than two places to two before dropping the comma.
        /// For example, a value set in code as 10.129 goes out as "1013".
        /// </summary>
        [XmlElement(ElementName = "cofinsAliquotaValorDevido")]
        public string CofinsAliquotaValorDevidoFormatt
        {
            get
            {
                return CofinsAliquotaValorDevido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { CofinsAliquotaValorDevido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal CofinsAliquotaValorDevido { get; set; }

        [XmlElement(ElementName = "cofinsAliquotaValorRecolher")]
        public string CofinsAliquotaValorRecolherFormatt
        {
            get
            {
                return CofinsAliquotaValorRecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { CofinsAliquotaValorRecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal CofinsAliquotaValorRecolher { get; set; }

        /// <summary>
        /// Sale-condition codes and names are stored as read. Only the value fields of this group
        /// carry an implied decimal.
        /// </summary>
        [XmlElement(ElementName = "condicaoVendaIncoterm")]
        public string CondicaoVendaIncoterm { get; set; }

        [XmlElement(ElementName = "condicaoVendaLocal")]
        public string CondicaoVendaLocal { get; set; }

        [XmlElement(ElementName = "condicaoVendaMetodoValoracaoCodigo")]
        public int CondicaoVendaMetodoValoracaoCodigo { get; set; }

        [XmlElement(ElementName = "condicaoVendaMetodoValoracaoNome")]
        public string CondicaoVendaMetodoValoracaoNome { get; set; }

        [XmlElement(ElementName = "condicaoVendaMoedaCodigo")]
        public int CondicaoVendaMoedaCodigo { get; set; }

        [XmlElement(ElementName = "condicaoVendaMoedaNome")]
        public string CondicaoVendaMoedaNome { get; set; }

        /// <summary>
        /// Amounts of any width are accepted. For example, "000000001234567" becomes 12345.67, and
        /// the getter writes "1234567". The output is therefore not padded back to the input width.
        /// </summary>
        [XmlElement(ElementName = "condicaoVendaValorMoeda")]
        public string CondicaoVendaValorMoedaFormatt
        {
            get
            {
                return CondicaoVendaValorMoeda.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { CondicaoVendaValorMoeda = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal CondicaoVendaValorMoeda { get; set; }

        [XmlElement(ElementName = "condicaoVendaValorReais")]
        public string CondicaoVendaValorReaisFormatt
        {
            get
            {
                return CondicaoVendaValorReais.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { CondicaoVendaValorReais = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal CondicaoVendaValorReais { get; set; }

        [XmlElement(ElementName = "dadosCambiaisCoberturaCambialCodigo")]
        public int DadosCambiaisCoberturaCambialCodigo { get; set; }

        [XmlElement(ElementName = "dadosCambiaisCoberturaCambialNome")]
        public string DadosCambiaisCoberturaCambialNome { get; set; }

        [XmlElement(ElementName = "dadosCambiaisInstituicaoFinanciadoraCodigo")]
        public string DadosCambiaisInstituicaoFinanciadoraCodigo { get; set; }

        [XmlElement(ElementName = "dadosCambiaisInstituicaoFinanciadoraNome")]
        public string DadosCambiaisInstituicaoFinanciadoraNome { get; set; }

        [XmlElement(ElementName = "dadosCambiaisMotivoSemCoberturaCodigo")]
        public string DadosCambiaisMotivoSemCoberturaCodigo { get; set; }

        [XmlElement(ElementName = "dadosCambiaisMotivoSemCoberturaNome")]
        public string DadosCambiaisMotivoSemCoberturaNome { get; set; }

        /// <summary>
        /// This field and the two goods-measure fields below use five implied places, so the insert
        /// happens five characters from the right.
        /// </summary>
        [XmlElement(ElementName = "dadosCambiaisValorRealCambio")]
        public string DadosCambiaisValorRealCambioFormatt
        {
            get
            {
                // The format "0.00000" always writes five digits after the dropped comma, rounding
                // a value that has more. For example, 5.2m goes out as "520000".
                return DadosCambiaisValorRealCambio.ToString("0.00000", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            // For example, "523456" becomes "5,23456", which parses to 5.23456. With exactly five
            // characters, "12345" becomes ",12345", which parses to 0.12345, and is written back
            // as "012345". Input shorter than five characters makes the insert index negative and
            // throws.
            set { DadosCambiaisValorRealCambio = decimal.Parse(value.Insert(value.Length - 5, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DadosCambiaisValorRealCambio { get; set; }

        /// <summary>
        /// Country and entry-unit codes are strings, so leading zeros survive a round trip. The int
        /// code fields lose them.
        /// </summary>
        [XmlElement(ElementName = "dadosCargaPaisProcedenciaCodigo")]
        public string DadosCargaPaisProcedenciaCodigo { get; set; }

        [XmlElement(ElementName = "dadosCargaUrfEntradaCodigo")]
        public string DadosCargaUrfEntradaCodigo { get; set; }

        [XmlElement(ElementName = "dadosCargaViaTransporteCodigo")]
        public int DadosCargaViaTransporteCodigo { get; set; }

        [XmlElement(ElementName = "dadosCargaViaTransporteNome")]
        public string DadosCargaViaTransporteNome { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaAplicacao")]
        public string DadosMercadoriaAplicacao { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaCodigoNaladiNCCA")]
        public string DadosMercadoriaCodigoNaladiNCCA { get; set; }

        /// <summary>
        /// Unlike the NCCA code above, which is a string, this code is an int, so leading zeros are
        /// dropped on output.
        /// </summary>
        [XmlElement(ElementName = "dadosMercadoriaCodigoNaladiSH")]
        public int DadosMercadoriaCodigoNaladiSH { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaCodigoNcm")]
        public string DadosMercadoriaCodigoNcm { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaCondicao")]
        public string DadosMercadoriaCondicao { get; set; }

        /// <summary>
        /// This value uses five implied places, read the same way as the exchange value above. For
        /// example, "000000001000" is 0.01000. The getter always writes five decimal places back.
        /// </summary>
        [XmlElement(ElementName = "dadosMercadoriaMedidaEstatisticaQuantidade")]
        public string DadosMercadoriaMedidaEstatisticaQuantidadeFormatt
        {
            get
            {
                return DadosMercadoriaMedidaEstatisticaQuantidade.ToString("0.00000", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DadosMercadoriaMedidaEstatisticaQuantidade = decimal.Parse(value.Insert(value.Length - 5, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DadosMercadoriaMedidaEstatisticaQuantidade { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaMedidaEstatisticaUnidade")]
        public string DadosMercadoriaMedidaEstatisticaUnidade { get; set; }

        [XmlElement(ElementName = "dadosMercadoriaNomeNcm")]
        public string DadosMercadoriaNomeNcm { get; set; }

        /// <summary>
        /// Five implied places, as with the statistical quantity. For example, "1000000" becomes
        /// "10,00000", which parses to 10.00000, and is written back as "1000000".
        /// </summary>
        [XmlElement(ElementName = "dadosMercadoriaPesoLiquido")]
        public string DadosMercadoriaPesoLiquidoFormatt
        {
            get
            {
                return DadosMercadoriaPesoLiquido.ToString("0.00000", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DadosMercadoriaPesoLiquido = decimal.Parse(value.Insert(value.Length - 5, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DadosMercadoriaPesoLiquido { get; set; }

        /// <summary>
        /// Two implied places. For example, "0075" becomes 0.75 and is written back as "075".
        /// </summary>
        [XmlElement(ElementName = "dcrCoeficienteReducao")]
        public string DcrCoeficienteReducaoFormatt
        {
            get
            {
                return DcrCoeficienteReducao.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DcrCoeficienteReducao = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DcrCoeficienteReducao { get; set; }

        [XmlElement(ElementName = "dcrIdentificacao")]
        public string DcrIdentificacao { get; set; }

        [XmlElement(ElementName = "dcrValorDevido")]
        public string DcrValorDevidoFormatt
        {
            get
            {
                return DcrValorDevido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DcrValorDevido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DcrValorDevido { get; set; }

        [XmlElement(ElementName = "dcrValorDolar")]
        public string DcrValorDolarFormatt
        {
            get
            {
                return DcrValorDolar.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DcrValorDolar = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DcrValorDolar { get; set; }

        [XmlElement(ElementName = "dcrValorReal")]
        public string DcrValorRealFormatt
        {
            get
            {
                return DcrValorReal.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DcrValorReal = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DcrValorReal { get; set; }

        [XmlElement(ElementName = "dcrValorRecolher")]
        public string DcrValorRecolherFormatt
        {
            get
            {
                return DcrValorRecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { DcrValorRecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal DcrValorRecolher { get; set; }

        /// <summary>
        /// A single nested object rather than an array. When the element is absent on read, the
        /// property is left null.
        /// </summary>
        [XmlElement(ElementName = "destaqueNcm")]
        public DestaqueNcm DestaqueNcm { get; set; }

        [XmlElement(ElementName = "fabricanteCidade")]
        public string FabricanteCidade { get; set; }

        [XmlElement(ElementName = "fabricanteComplemento")]
        public string FabricanteComplemento { get; set; }

        [XmlElement(ElementName = "fabricanteEstado")]
        public string FabricanteEstado { get; set; }

        [XmlElement(ElementName = "fabricanteLogradouro")]
        public string FabricanteLogradouro { get; set; }

        [XmlElement(ElementName = "fabricanteNome")]
        public string FabricanteNome { get; set; }

        /// <summary>
        /// Unlike the supplier number further down, the maker's number is reduced to an int.
        /// Whatever is not a digit is lost on read.
        /// </summary>
        [XmlElement(ElementName = "fabricanteNumero")]
        public string FabricanteNumeroFormatt
        {
            get
            {
                // Writes the int in plain digits. An input of "012A" is read as 12 and comes back
                // as "12".
                return FabricanteNumero.ToString();
            }
            set
            {
                // Removes every run of non-digit characters and joins the digits that remain. For
                // example, "12-A" becomes "12" and "1 200" becomes "1200". A minus sign is
                // stripped as well, so the stored number is never negative.
                Regex regex = new Regex("[^0-9]+");
                int newValue;
                // The TryParse result is ignored. On failure the out value is 0, so "S/N" (no
                // digits left) or a digit run larger than int.MaxValue stores 0. A null value
                // makes Regex.Replace throw before this point.
                int.TryParse(regex.Replace(value, string.Empty), out newValue);

                FabricanteNumero = newValue;
            }
        }
        [XmlIgnore]
        public int FabricanteNumero { get; set; }

        [XmlElement(ElementName = "fornecedorCidade")]
        public string FornecedorCidade { get; set; }

        [XmlElement(ElementName = "fornecedorComplemento")]
        public string FornecedorComplemento { get; set; }

        [XmlElement(ElementName = "fornecedorEstado")]
        public string FornecedorEstado { get; set; }

        [XmlElement(ElementName = "fornecedorLogradouro")]
        public string FornecedorLogradouro { get; set; }

        [XmlElement(ElementName = "fornecedorNome")]
        public string FornecedorNome { get; set; }

        /// <summary>
        /// The supplier number is kept as the raw string, with no digit filtering.
        /// </summary>
        [XmlElement(ElementName = "fornecedorNumero")]
        public string FornecedorNumero { get; set; }

        [XmlElement(ElementName = "freteMoedaNegociadaCodigo")]
        public int FreteMoedaNegociadaCodigo { get; set; }

        [XmlElement(ElementName = "freteMoedaNegociadaNome")]
        public string FreteMoedaNegociadaNome { get; set; }

        /// <summary>
        /// Freight amounts use two implied places. For example, "250075" becomes 2500.75.
        /// </summary>
        [XmlElement(ElementName = "freteValorMoedaNegociada")]
        public string FreteValorMoedaNegociadaFormatt
        {
            get
            {
                return FreteValorMoedaNegociada.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { FreteValorMoedaNegociada = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal FreteValorMoedaNegociada { get; set; }

        [XmlElement(ElementName = "freteValorReais")]
        public string FreteValorReaisFormatt
        {
            get
            {
                return FreteValorReais.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { FreteValorReais = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal FreteValorReais { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAladiCodigo")]
        public int IiAcordoTarifarioAladiCodigo { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAladiNome")]
        public string IiAcordoTarifarioAladiNome { get; set; }

        /// <summary>
        /// The year is an int, so a two-digit form such as "09" is written back as "9".
        /// </summary>
        [XmlElement(ElementName = "iiAcordoTarifarioAtoLegalAno")]
        public int IiAcordoTarifarioAtoLegalAno { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAtoLegalCodigo")]
        public string IiAcordoTarifarioAtoLegalCodigo { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAtoLegalEX")]
        public string IiAcordoTarifarioAtoLegalEX { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAtoLegalNumero")]
        public int IiAcordoTarifarioAtoLegalNumero { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioAtoLegalOrgaoEmissor")]
        public string IiAcordoTarifarioAtoLegalOrgaoEmissor { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioTipoCodigo")]
        public int IiAcordoTarifarioTipoCodigo { get; set; }

        [XmlElement(ElementName = "iiAcordoTarifarioTipoNome")]
        public string IiAcordoTarifarioTipoNome { get; set; }

        /// <summary>
        /// Kept as a raw string, unlike the other rate fields around it, which are parsed as
        /// two-place decimals.
        /// </summary>
        [XmlElement(ElementName = "iiAliquotaAcordo")]
        public string IiAliquotaAcordo { get; set; }

        [XmlElement(ElementName = "iiAliquotaAdValorem")]
        public string IiAliquotaAdValoremFormatt
        {
            get
            {
                return IiAliquotaAdValorem.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaAdValorem = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaAdValorem { get; set; }

        /// <summary>
        /// Two implied places. For example, "5000" becomes 50.00, and the getter writes "5000".
        /// </summary>
        [XmlElement(ElementName = "iiAliquotaPercentualReducao")]
        public string IiAliquotaPercentualReducaoFormatt
        {
            get
            {
                return IiAliquotaPercentualReducao.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaPercentualReducao = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaPercentualReducao { get; set; }

        [XmlElement(ElementName = "iiAliquotaReduzida")]
        public string IiAliquotaReduzidaFormatt
        {
            get
            {
                return IiAliquotaReduzida.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaReduzida = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaReduzida { get; set; }

        /// <summary>
        /// Like every two-place getter, a value assigned in code with fewer places is padded. For
        /// example, 7m goes out as "700".
        /// </summary>
        [XmlElement(ElementName = "iiAliquotaValorCalculado")]
        public string IiAliquotaValorCalculadoFormatt
        {
            get
            {
                return IiAliquotaValorCalculado.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaValorCalculado = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaValorCalculado { get; set; }

        [XmlElement(ElementName = "iiAliquotaValorDevido")]
        public string IiAliquotaValorDevidoFormatt
        {
            get
            {
                return IiAliquotaValorDevido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaValorDevido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaValorDevido { get; set; }

        [XmlElement(ElementName = "iiAliquotaValorRecolher")]
        public string IiAliquotaValorRecolherFormatt
        {
            get
            {
                return IiAliquotaValorRecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaValorRecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiAliquotaValorRecolher { get; set; }

        [XmlElement(ElementName = "iiAliquotaValorReduzido")]
        public string IiAliquotaValorReduzidoFormatt
        {
            get
            {
                return IiAliquotaValorReduzido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiAliquotaValorReduzido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        public decimal IiAliquotaValorReduzido { get; set; }

        /// <summary>
        /// Two implied places. For example, "000001234567" becomes 12345.67 and is written back
        /// without the leading zeros as "1234567".
        /// </summary>
        [XmlElement(ElementName = "iiBaseCalculo")]
        public string IiBaseCalculoFormatt
        {
            get
            {
                return IiBaseCalculo.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IiBaseCalculo = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IiBaseCalculo { get; set; }

        [XmlElement(ElementName = "iiFundamentoLegalCodigo")]
        public string IiFundamentoLegalCodigo { get; set; }

        [XmlElement(ElementName = "iiMotivoAdmissaoTemporariaCodigo")]
        public int IiMotivoAdmissaoTemporariaCodigo { get; set; }

        [XmlElement(ElementName = "iiRegimeTributacaoCodigo")]
        public int IiRegimeTributacaoCodigo { get; set; }

        [XmlElement(ElementName = "iiRegimeTributacaoNome")]
        public string IiRegimeTributacaoNome { get; set; }

        [XmlElement(ElementName = "ipiAliquotaAdValorem")]
        public string IpiAliquotaAdValoremFormatt
        {
            get
            {
                return IpiAliquotaAdValorem.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IpiAliquotaAdValorem = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IpiAliquotaAdValorem { get; set; }

        /// <summary>
        /// These IPI specific-rate fields stay raw strings, so any implied scale they carry is not
        /// applied here.
        /// </summary>
        [XmlElement(ElementName = "ipiAliquotaEspecificaCapacidadeRecipciente")]
        public string IpiAliquotaEspecificaCapacidadeRecipciente { get; set; }

        [XmlElement(ElementName = "ipiAliquotaEspecificaQuantidadeUnidadeMedida")]
        public string IpiAliquotaEspecificaQuantidadeUnidadeMedida { get; set; }

        [XmlElement(ElementName = "ipiAliquotaEspecificaTipoRecipienteCodigo")]
        public int IpiAliquotaEspecificaTipoRecipienteCodigo { get; set; }

        [XmlElement(ElementName = "ipiAliquotaEspecificaValorUnidadeMedida")]
        public string IpiAliquotaEspecificaValorUnidadeMedida { get; set; }

        [XmlElement(ElementName = "ipiAliquotaNotaComplementarTIPI")]
        public int IpiAliquotaNotaComplementarTIPI { get; set; }

        [XmlElement(ElementName = "ipiAliquotaReduzida")]
        public string IpiAliquotaReduzidaFormatt
        {
            get
            {
                return IpiAliquotaReduzida.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IpiAliquotaReduzida = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IpiAliquotaReduzida { get; set; }

        [XmlElement(ElementName = "ipiAliquotaValorDevido")]
        public string IpiAliquotaValorDevidoFormatt
        {
            get
            {
                return IpiAliquotaValorDevido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IpiAliquotaValorDevido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IpiAliquotaValorDevido { get; set; }

        [XmlElement(ElementName = "ipiAliquotaValorRecolher")]
        public string IpiAliquotaValorRecolherFormatt
        {
            get
            {
                return IpiAliquotaValorRecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { IpiAliquotaValorRecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal IpiAliquotaValorRecolher { get; set; }

        [XmlElement(ElementName = "ipiRegimeTributacaoCodigo")]
        public int IpiRegimeTributacaoCodigo { get; set; }

        [XmlElement(ElementName = "ipiRegimeTributacaoNome")]
        public string IpiRegimeTributacaoNome { get; set; }

        /// <summary>
        /// Repeated "mercadoria" siblings map into this array, just as the "acrescimo" elements do
        /// above.
        /// </summary>
        [XmlElement(ElementName = "mercadoria")]
        public Mercadoria[] Mercadorias { get; set; }

        /// <summary>
        /// Also a flat list of repeated elements with no wrapper. Each item is read into its own
        /// NomenclaturaValorAduaneiro.
        /// </summary>
        [XmlElement(ElementName = "nomenclaturaValorAduaneiro")]
        public NomenclaturaValorAduaneiro[] NomenclaturaValoresAduaneiros { get; set; }

        [XmlElement(ElementName = "numeroAdicao")]
        public int NumeroAdicao { get; set; }

        /// <summary>
        /// A long, so digit strings past the int range still parse. Leading zeros are not kept on
        /// output.
        /// </summary>
        [XmlElement(ElementName = "numeroDI")]
        public long NumeroDI { get; set; }

        [XmlElement(ElementName = "numeroLI")]
        public string NumeroLI { get; set; }

        [XmlElement(ElementName = "paisAquisicaoMercadoriaCodigo")]
        public int PaisAquisicaoMercadoriaCodigo { get; set; }

        [XmlElement(ElementName = "paisAquisicaoMercadoriaNome")]
        public string PaisAquisicaoMercadoriaNome { get; set; }

        [XmlElement(ElementName = "paisOrigemMercadoriaCodigo")]
        public int PaisOrigemMercadoriaCodigo { get; set; }

        [XmlElement(ElementName = "paisOrigemMercadoriaNome")]
        public string PaisOrigemMercadoriaNome { get; set; }

        /// <summary>
        /// The ICMS rate for the PIS/COFINS base is a raw string, with no implied decimal applied.
        /// </summary>
        [XmlElement(ElementName = "pisCofinsBaseCalculoAliquotaICMS")]
        public string PisCofinsBaseCalculoAliquotaICMS { get; set; }

        [XmlElement(ElementName = "pisCofinsBaseCalculoFundamentoLegalCodigo")]
        public int PisCofinsBaseCalculoFundamentoLegalCodigo { get; set; }

        /// <summary>
        /// Two implied places. For example, "3350" becomes 33.50.
        /// </summary>
        [XmlElement(ElementName = "pisCofinsBaseCalculoPercentualReducao")]
        public string PisCofinsBaseCalculoPercentualReducaoFormatt
        {
            get
            {
                return PisCofinsBaseCalculoPercentualReducao.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisCofinsBaseCalculoPercentualReducao = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisCofinsBaseCalculoPercentualReducao { get; set; }

        /// <summary>
        /// Two implied places. An all-zero input such as "000000000000" becomes 0.00 and is written
        /// back as "000".
        /// </summary>
        [XmlElement(ElementName = "pisCofinsBaseCalculoValor")]
        public string PisCofinsBaseCalculoValorFormatt
        {
            get
            {
                return PisCofinsBaseCalculoValor.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisCofinsBaseCalculoValor = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisCofinsBaseCalculoValor { get; set; }

        [XmlElement(ElementName = "pisCofinsFundamentoLegalReducaoCodigo")]
        public int PisCofinsFundamentoLegalReducaoCodigo { get; set; }

        [XmlElement(ElementName = "pisCofinsRegimeTributacaoCodigo")]
        public int PisCofinsRegimeTributacaoCodigo { get; set; }

        [XmlElement(ElementName = "pisCofinsRegimeTributacaoNome")]
        public string PisCofinsRegimeTributacaoNome { get; set; }

        /// <summary>
        /// Two implied places. For example, "165" becomes 1.65 and is written back as "165".
        /// </summary>
        [XmlElement(ElementName = "pisPasepAliquotaAdValorem")]
        public string PisPasepAliquotaAdValoremFormatt
        {
            get
            {
                return PisPasepAliquotaAdValorem.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisPasepAliquotaAdValorem = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisPasepAliquotaAdValorem { get; set; }

        [XmlElement(ElementName = "pisPasepAliquotaEspecificaQuantidadeUnidade")]
        public string PisPasepAliquotaEspecificaQuantidadeUnidade { get; set; }

        [XmlElement(ElementName = "pisPasepAliquotaEspecificaValor")]
        public string PisPasepAliquotaEspecificaValorFormatt
        {
            get
            {
                return PisPasepAliquotaEspecificaValor.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisPasepAliquotaEspecificaValor = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisPasepAliquotaEspecificaValor { get; set; }

        [XmlElement(ElementName = "pisPasepAliquotaReduzida")]
        public string PisPasepAliquotaReduzidaFormatt
        {
            get
            {
                return PisPasepAliquotaReduzida.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisPasepAliquotaReduzida = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisPasepAliquotaReduzida { get; set; }

        [XmlElement(ElementName = "pisPasepAliquotaValorDevido")]
        public string PisPasepAliquotaValorDevidoFormatt
        {
            get
            {
                return PisPasepAliquotaValorDevido.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisPasepAliquotaValorDevido = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisPasepAliquotaValorDevido { get; set; }

        [XmlElement(ElementName = "pisPasepAliquotaValorRecolher")]
        public string PisPasepAliquotaValorRecolherFormatt
        {
            get
            {
                return PisPasepAliquotaValorRecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PisPasepAliquotaValorRecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PisPasepAliquotaValorRecolher { get; set; }

        [XmlElement(ElementName = "relacaoCompradorVendedor")]
        public string RelacaoCompradorVendedor { get; set; }

        [XmlElement(ElementName = "seguroMoedaNegociadaCodigo")]
        public int SeguroMoedaNegociadaCodigo { get; set; }

        /// <summary>
        /// Two implied places. For example, "1050" becomes 10.50.
        /// </summary>
        [XmlElement(ElementName = "seguroValorMoedaNegociada")]
        public string SeguroValorMoedaNegociadaFormatt
        {
            get
            {
                return SeguroValorMoedaNegociada.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { SeguroValorMoedaNegociada = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal SeguroValorMoedaNegociada { get; set; }

        [XmlElement(ElementName = "seguroValorReais")]
        public string SeguroValorReaisFormatt
        {
            get
            {
                return SeguroValorReais.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { SeguroValorReais = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal SeguroValorReais { get; set; }

        [XmlElement(ElementName = "sequencialRetificacao")]
        public int SequencialRetificacao { get; set; }

        /// <summary>
        /// Two implied places. When the element is absent on read, the decimal stays 0 and still
        /// serializes as "000", because decimals are never null.
        /// </summary>
        [XmlElement(ElementName = "valorMultaARecolher")]
        public string ValorMultaARecolherFormatt
        {
            get
            {
                return ValorMultaARecolher.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { ValorMultaARecolher = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal ValorMultaARecolher { get; set; }

        [XmlElement(ElementName = "valorMultaARecolherAjustado")]
        public string ValorMultaARecolherAjustadoFormatt
        {
            get
            {
                return ValorMultaARecolherAjustado.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { ValorMultaARecolherAjustado = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal ValorMultaARecolherAjustado { get; set; }

        [XmlElement(ElementName = "valorReaisFreteInternacional")]
        public string ValorReaisFreteInternacionalFormatt
        {
            get
            {
                return ValorReaisFreteInternacional.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { ValorReaisFreteInternacional = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal ValorReaisFreteInternacional { get; set; }

        [XmlElement(ElementName = "valorReaisSeguroInternacional")]
        public string ValorReaisSeguroInternacionalFormatt
        {
            get
            {
                return ValorReaisSeguroInternacional.ToString("0.00", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { ValorReaisSeguroInternacional = decimal.Parse(value.Insert(value.Length - 2, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal ValorReaisSeguroInternacional { get; set; }

        /// <summary>
        /// Seven implied places, the widest scale in the class.
        /// </summary>
        [XmlElement(ElementName = "valorTotalCondicaoVenda")]
        public string ValorTotalCondicaoVendaFormatt
        {
            get
            {
                // The format "0.0000000" writes exactly seven digits after the dropped comma, so
                // 12.5m goes out as "125000000".
                return ValorTotalCondicaoVenda.ToString("0.0000000", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            // For example, "123456789" becomes "12,3456789", which parses to 12.3456789. Exactly
            // seven characters, as in "1234567", become ",1234567", which parses to 0.1234567, and
            // is written back as "01234567". Fewer than seven characters throw on Insert.
            set { ValorTotalCondicaoVenda = decimal.Parse(value.Insert(value.Length - 7, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal ValorTotalCondicaoVenda { get; set; }

        [XmlElement(ElementName = "vinculoCompradorVendedor")]
        public string VinculoCompradorVendedor { get; set; }

        /// <summary>
        /// The same seven-place conversion as the total sale value, but XmlIgnore keeps both this
        /// property and its decimal out of the XML. It takes effect only when code calls it
        /// directly; nothing in this class calls it.
        /// </summary>
        [XmlIgnore]
        public string PercentualFcpIcmsFormatt
        {
            get
            {
                return PercentualFcpIcms.ToString("0.0000000", CultureInfo.CreateSpecificCulture("pt-BR")).Replace(",", "");
            }
            set { PercentualFcpIcms = decimal.Parse(value.Insert(value.Length - 7, ","), CultureInfo.CreateSpecificCulture("pt-BR")); }
        }
        [XmlIgnore]
        public decimal PercentualFcpIcms { get; set; }

        /// <summary>
        /// This field and the two below are not mapped to XML, and nothing in this class assigns
        /// them, so they hold their defaults unless other code sets them.
        /// </summary>
        [XmlIgnore]
        public decimal IpiBaseCalculo { get; set; }

        /// <summary>
        /// This and the PIS value below are double, unlike the decimal fields above. Combining them
        /// with those fields needs an explicit cast, because C# has no implicit conversion between
        /// double and decimal.
        /// </summary>
        [XmlIgnore]
        public double CofinsBaseCalculoValor { get; set; }

        [XmlIgnore]
        public double PisBaseCalculoValor { get; set; }
    }
}
