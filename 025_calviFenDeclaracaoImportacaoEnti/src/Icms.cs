/*
 * Maps the icms element for XmlSerializer. The registration date, registration time and total
 * value travel as compact digit strings. Their Formatt properties convert these to and from the
 * XmlIgnore'd DateTime, TimeSpan and decimal properties, using the same rules as
 * DeclaracaoImportacao and Dossie. Every other field is read as written.
 */
using System;
using System.Globalization;
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "icms")]
    public class Icms
    {
        [XmlElement(ElementName = "agenciaIcms")]
        public int AgenciaIcms { get; set; }
        [XmlElement(ElementName = "bancoIcms")]
        public int BancoIcms { get; set; }
        [XmlElement(ElementName = "codigoTipoRecolhimentoIcms")]
        public int CodigoTipoRecolhimentoIcms { get; set; }
        [XmlElement(ElementName = "cpfResponsavelRegistro")]
        public string CpfResponsavelRegistro { get; set; }
        /// <summary>
        /// Unlike dataRegistro, this date stays as raw element text and is neither checked nor
        /// reformatted.
        /// </summary>
        [XmlElement(ElementName = "dataPagamentoIcms")]
        public string DataPagamentoIcms { get; set; }
        /// <summary>
        /// This dataRegistro is read from inside icms. It is separate from the declaration's own
        /// DataRegistro.
        /// </summary>
        [XmlElement(ElementName = "dataRegistro")]
        public string DataRegistroFormatt
        {
            get { return DataRegistro.ToString("yyyyMMdd"); }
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
        [XmlElement(ElementName = "horaRegistro")]
        public string HoraRegistroFormatt
        {
            get { return HoraRegistro.ToString("hhmmss"); }
            set
            {
                TimeSpan data;
                // Text under two characters makes Insert throw ArgumentOutOfRangeException instead
                // of failing the parse quietly. Well-shaped but invalid text leaves TimeSpan.Zero.
                TimeSpan.TryParse(value.Insert(value.Length - 2, ":").Insert(2, ":"), out data);

                HoraRegistro = data;
            }
        }
        
        [XmlIgnore]
        public TimeSpan HoraRegistro { get; set; }

        [XmlElement(ElementName = "nomeTipoRecolhimentoIcms")]
        public string NomeTipoRecolhimentoIcms { get; set; }
        [XmlElement(ElementName = "numeroSequencialIcms")]
        public int NumeroSequencialIcms { get; set; }
        [XmlElement(ElementName = "ufIcms")]
        public string UfIcms { get; set; }
        [XmlElement(ElementName = "valorTotalIcms")]
        public string ValorTotalIcmsFormatt
        {
            get { return ValorTotalIcms.ToString("0.00", new CultureInfo("pt-BR")).Replace(",", ""); }
            set
            {
                // Two implied decimals: "1575" becomes "15,75" and parses as 15.75. Text that
                // pt-BR cannot parse throws FormatException.
                ValorTotalIcms = decimal.Parse(value.Insert(value.Length - 2, ","), new CultureInfo("pt-BR"));
            }
        }
        
        [XmlIgnore]
        public decimal ValorTotalIcms { get; set; }
    }
}
