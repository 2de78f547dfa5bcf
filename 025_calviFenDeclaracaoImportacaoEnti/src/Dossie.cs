/*
 * Maps the dossie element. Its compact date and time texts are converted to DateTime and TimeSpan
 * values through string properties that XmlSerializer reads and writes, while the typed properties
 * are ignored by it. dossieNumero is held as a long.
 */
using System;
using System.Globalization;
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
    [XmlRoot(ElementName = "dossie")]
    public class Dossie
    {
        [XmlElement(ElementName = "dossieDataVinculacao")]
        public string DossieDataVinculacaoFormatt
        {
            get { return DossieDataVinculacao.ToString("yyyyMMdd"); }
            set
            {
                DateTime data;
                DateTime.TryParse(
                                  value.Insert(value.Length - 2, "/").Insert(4, "/"),
                                  new CultureInfo("pt-BR"),
                                  DateTimeStyles.None, out data);

                DossieDataVinculacao = data;
            }
        }
        
        [XmlIgnore]
        public DateTime DossieDataVinculacao { get; set; }
        [XmlElement(ElementName = "dossieHoraVinculacao")]
        public string DossieHoraVinculacaoFormatt
        {
            get
            {
                // TimeSpan's hh is the hour component, so 14:30:05 writes "143005". Any whole days
                // in the span are not written.
                return DossieHoraVinculacao.ToString("hhmmss");
            }
            set
            {
                TimeSpan data;
                // Colons go in from the right first: "143005" becomes "1430:05" and then
                // "14:30:05". A failed parse leaves TimeSpan.Zero, which is stored without error.
                TimeSpan.TryParse(value.Insert(value.Length - 2, ":").Insert(2, ":"), out data);

                DossieHoraVinculacao = data;
            }
        }
        
        [XmlIgnore]
        public TimeSpan DossieHoraVinculacao { get; set; }
        [XmlElement(ElementName = "dossieNumero")]
        public long DossieNumero { get; set; }
    }
}
