/*
 * One service line of the note, serialized inside tbservico. It holds quantity, description,
 * activity code, unit value, rate and the withheld-tax amounts, all as preformatted strings.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    [XmlRoot(ElementName = "servico")]
	public class Servico
	{
		[XmlElement(ElementName = "quantidade")]
		public string Quantidade { get; set; }
		[XmlElement(ElementName = "descricao")]
		public string Descricao { get; set; }
		[XmlElement(ElementName = "codatividade")]
		public string Codatividade { get; set; }
		[XmlElement(ElementName = "valorunitario")]
		public string Valorunitario { get; set; }
		[XmlElement(ElementName = "aliquota")]
		public string Aliquota { get; set; }
		/// <summary>
		/// Set to True or False, with capital initial, by GetTbservico.
		/// </summary>
		[XmlElement(ElementName = "impostoretido")]
		public string Impostoretido { get; set; }
		[XmlElement(ElementName = "irrf")]
		public string Irrf { get; set; }
		[XmlElement(ElementName = "cofins")]
		public string Cofins { get; set; }
		[XmlElement(ElementName = "inss")]
		public string Inss { get; set; }
		[XmlElement(ElementName = "csll")]
		public string Csll { get; set; }
		[XmlElement(ElementName = "pis")]
		public string Pis { get; set; }
	}
}
