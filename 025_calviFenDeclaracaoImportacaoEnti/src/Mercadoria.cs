/*
 * Maps a "mercadoria" XML element for XmlSerializer. Each numeric field is exposed twice: an
 * ignored decimal property holds the real value, and a string property carries the XML form, a run
 * of digits with an implied decimal point at a fixed scale. Scales are five places for quantity
 * and seven for unit value. Text setters trim their input.
 */
using System.Xml.Serialization;

namespace calviFen.DeclaracaoImportacao.Entities
{
	[XmlRoot(ElementName="mercadoria")]
	public class Mercadoria
	{
		#region Mapped 

		[XmlIgnore]
		private string _descricaoMercadoria;

		[XmlElement(ElementName = "descricaoMercadoria")]
		public string DescricaoMercadoria 
		{
			get 
			{
				return _descricaoMercadoria; 
			}
			set 
			{ 
				// Strips carriage-return entities, "-&gt;" markers and double spaces before
				// trimming; a null value throws here.
				_descricaoMercadoria = value.Replace("&#xD;", "").Replace("-&gt;", "").Replace("  ","").Trim(); 
			}
		}
		[XmlElement(ElementName = "numeroSequencialItem")]
		public int NumeroSequencialItem { get; set; }

		[XmlElement(ElementName = "quantidade")]
		public string QuantidadeFormatt 
		{
			// 12.34567 formats to "12,34567", and removing the comma gives back "1234567".
			get { return Quantidade.ToString("0.00000", new System.Globalization.CultureInfo("pt-BR")).Replace(",", ""); }
			// Inserts a comma five characters from the end, so "1234567" becomes "12,34567", which
			// parses as 12.34567. Inputs shorter than five characters throw.
			set { Quantidade = decimal.Parse(value.Insert(value.Length - 5, ","), new System.Globalization.CultureInfo("pt-BR")); }
		}

		[XmlIgnore]
		public decimal Quantidade { get; set; }

		[XmlIgnore]
		private string _unidadeMedida;

		[XmlElement(ElementName = "unidadeMedida")]
		public string UnidadeMedida 
		{
			get 
			{
				return _unidadeMedida; 
			}
			set
			{
				// A null value throws here.
				_unidadeMedida = value.Trim();
			}
		}
		[XmlElement(ElementName = "valorUnitario")]
		public string ValorUnitarioFormatt
		{
			get 
			{
				// Always writes seven digits after the implied point, then removes the comma.
				return ValorUnitario.ToString("0.0000000", new System.Globalization.CultureInfo("pt-BR")).Replace(",", "");
			}
		 	set 
			{
				// "10000000" becomes "1,0000000", which parses as 1.0. Inputs with fewer than
				// seven characters throw.
				ValorUnitario = decimal.Parse(value.Insert(value.Length - 7, ","), new System.Globalization.CultureInfo("pt-BR"));
			}
		}

		[XmlIgnore]
		public decimal ValorUnitario { get; set; }

		#endregion

		#region Not Mapped

		[XmlIgnore]
		public decimal ValorTotal
		{
			get 
			{
				// Computed on each read and never serialized, so the product keeps full decimal
				// precision.
				return ValorUnitario * Quantidade;
			}
		}

		[XmlIgnore]
		public string NumeroAdicao { get; set; }


		[XmlIgnore]
		public int Codigo { get; set; }


		[XmlIgnore]
		public string CdNCM { get; set; }


		[XmlIgnore]
		public int CdCME { get; set; }


		[XmlIgnore]
		public int CdUnidadeConversao { get; set; }

		[XmlIgnore]
		public string DescricaoComplementar { get; set; }

		#endregion



	}
}
