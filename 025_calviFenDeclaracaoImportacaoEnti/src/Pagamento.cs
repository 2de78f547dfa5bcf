/*
 * Maps a "pagamento" XML element for XmlSerializer. The date and money fields are exchanged as
 * digit strings: the date is yyyyMMdd, and amounts have two implied decimal places. Ignored
 * DateTime and decimal properties hold the parsed values. Setters parse on deserialization and
 * getters rebuild the digit strings on serialization.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
	[XmlRoot(ElementName="pagamento")]
	public class Pagamento
	{
		[XmlElement(ElementName = "agenciaPagamento")]
		public int AgenciaPagamento { get; set; }

		[XmlElement(ElementName = "bancoPagamento")]
		public int BancoPagamento { get; set; }

		[XmlElement(ElementName = "codigoReceita")]
		public int CodigoReceita { get; set; }

		[XmlElement(ElementName = "codigoTipoPagamento")]
		public int CodigoTipoPagamento { get; set; }

		[XmlElement(ElementName = "contaPagamento")]
		public int ContaPagamento { get; set; }

		[XmlElement(ElementName = "dataPagamento")]
		public string DataPagamentoFormatt 
		{ 
			get { return DataPagamento.ToString("yyyyMMdd"); } 
			set
			{
				System.DateTime dt;
				// Slashes go in twice, first before the last two characters and then after the
				// first four, so yyyyMMdd becomes yyyy/MM/dd before pt-BR parsing. If parsing
				// fails, dt stays default(DateTime), and that value is stored silently.
				System.DateTime.TryParse(value.Insert(value.Length - 2, "/").Insert(4, "/"), new System.Globalization.CultureInfo("pt-BR"), System.Globalization.DateTimeStyles.None, out dt);
				DataPagamento = dt;
			}
		}

		[XmlIgnore]
		public System.DateTime DataPagamento { get; set; }

		[XmlElement(ElementName = "nomeTipoPagamento")]
		public string NomeTipoPagamento { get; set; }

		[XmlElement(ElementName = "numeroRetificacao")]
		public int NumeroRetificacao { get; set; }

		[XmlElement(ElementName = "valorJurosEncargos")]
		public string ValorJurosEncargosFormatt
		{
			get 
			{
				// Formats with two decimals and strips the comma, so 123.45 becomes "12345".
				return ValorJurosEncargos.ToString("0.00", new System.Globalization.CultureInfo("pt-BR")).Replace(",", ""); 
			}
		 	set 
			{
				// Inserts a comma two characters from the end, so "12345" parses as 123.45. Inputs
				// shorter than two characters throw.
				ValorJurosEncargos = decimal.Parse(value.Insert(value.Length - 2, ","), new System.Globalization.CultureInfo("pt-BR")); 
			}
		}
		
		[XmlIgnore]
		public decimal ValorJurosEncargos { get; set; }
		
		[XmlElement(ElementName = "valorMulta")]
		public string ValorMultaFormatt
		{
			get { return ValorMulta.ToString("0.00", new System.Globalization.CultureInfo("pt-BR")).Replace(",", ""); }
			// Uses the same two-decimal encoding as the interest amount.
			set { ValorMulta = decimal.Parse(value.Insert(value.Length - 2, ","), new System.Globalization.CultureInfo("pt-BR")); }
		}

		[XmlIgnore]
		public decimal ValorMulta { get; set; }

		[XmlElement(ElementName = "valorReceita")]
		public string ValorReceitaFormatt
		{
			get { return ValorReceita.ToString("0.00", new System.Globalization.CultureInfo("pt-BR")).Replace(",", ""); }
			// Also two implied decimals: "500" becomes "5,00", which parses as 5.00.
			set { ValorReceita = decimal.Parse(value.Insert(value.Length - 2, ","), new System.Globalization.CultureInfo("pt-BR")); }
		}

		[XmlIgnore]
		public decimal ValorReceita { get; set; }
	}
}
