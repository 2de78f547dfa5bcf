/*
 * Mirrors the nfd element of the note document for XmlSerializer, with each property mapped to one
 * lowercase child element. Invoice and service lists are nested through the Tbfatura and Tbservico
 * wrappers. All scalar values are strings, so dates, numbers and flags must be formatted by
 * whoever fills them, as NotaNfseCariacica.GetNfd does.
 */
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica.Resources
{
    [XmlRoot(ElementName = "nfd")]
	public class Nfd
	{
		[XmlElement(ElementName = "numeronfd")]
		public string Numeronfd { get; set; }
		[XmlElement(ElementName = "codseriedocumento")]
		public string Codseriedocumento { get; set; }
		[XmlElement(ElementName = "codnaturezaoperacao")]
		public string Codnaturezaoperacao { get; set; }
		[XmlElement(ElementName = "codigocidade")]
		public string Codigocidade { get; set; }
		[XmlElement(ElementName = "inscricaomunicipalemissor")]
		public string Inscricaomunicipalemissor { get; set; }
		/// <summary>
		/// Filled as dd/MM/yyyy text; the serializer does no date conversion.
		/// </summary>
		[XmlElement(ElementName = "dataemissao")]
		public string Dataemissao { get; set; }
		[XmlElement(ElementName = "razaotomador")]
		public string Razaotomador { get; set; }
		[XmlElement(ElementName = "nomefantasiatomador")]
		public string Nomefantasiatomador { get; set; }
		[XmlElement(ElementName = "enderecotomador")]
		public string Enderecotomador { get; set; }
		[XmlElement(ElementName = "numeroendereco")]
		public string Numeroendereco { get; set; }
		[XmlElement(ElementName = "cidadetomador")]
		public string Cidadetomador { get; set; }
		[XmlElement(ElementName = "estadotomador")]
		public string Estadotomador { get; set; }
		[XmlElement(ElementName = "paistomador")]
		public string Paistomador { get; set; }
		[XmlElement(ElementName = "fonetomador")]
		public string Fonetomador { get; set; }
		/// <summary>
		/// Faxtomador and the transport and construction fields further down are not assigned in
		/// GetNfd; a null string produces no element in the output.
		/// </summary>
		[XmlElement(ElementName = "faxtomador")]
		public string Faxtomador { get; set; }
		[XmlElement(ElementName = "ceptomador")]
		public string Ceptomador { get; set; }
		[XmlElement(ElementName = "bairrotomador")]
		public string Bairrotomador { get; set; }
		[XmlElement(ElementName = "emailtomador")]
		public string Emailtomador { get; set; }
		/// <summary>
		/// J or F, chosen by GetNfd from the length of the taker's CPF/CNPJ.
		/// </summary>
		[XmlElement(ElementName = "tppessoa")]
		public string Tppessoa { get; set; }
		[XmlElement(ElementName = "cpfcnpjtomador")]
		public string Cpfcnpjtomador { get; set; }
		[XmlElement(ElementName = "inscricaoestadualtomador")]
		public string Inscricaoestadualtomador { get; set; }
		[XmlElement(ElementName = "inscricaomunicipaltomador")]
		public string Inscricaomunicipaltomador { get; set; }
		/// <summary>
		/// Wrapper holding the fatura list; when null, no tbfatura element is written.
		/// </summary>
		[XmlElement(ElementName = "tbfatura")]
		public Tbfatura Tbfatura { get; set; }
		[XmlElement(ElementName = "tbservico")]
		public Tbservico Tbservico { get; set; }
		[XmlElement(ElementName = "observacao")]
		public string Observacao { get; set; }
		[XmlElement(ElementName = "razaotransportadora")]
		public string Razaotransportadora { get; set; }
		[XmlElement(ElementName = "cpfcnpjtransportadora")]
		public string Cpfcnpjtransportadora { get; set; }
		[XmlElement(ElementName = "enderecotransportadora")]
		public string Enderecotransportadora { get; set; }
		/// <summary>
		/// These note-level tax fields are separate from the per-service amounts in Servico, which
		/// is where GetTbservico puts the tax values.
		/// </summary>
		[XmlElement(ElementName = "pis")]
		public string Pis { get; set; }
		[XmlElement(ElementName = "cofins")]
		public string Cofins { get; set; }
		[XmlElement(ElementName = "csll")]
		public string Csll { get; set; }
		[XmlElement(ElementName = "irrf")]
		public string Irrf { get; set; }
		[XmlElement(ElementName = "inss")]
		public string Inss { get; set; }
		[XmlElement(ElementName = "descdeducoesconstrucao")]
		public string Descdeducoesconstrucao { get; set; }
		[XmlElement(ElementName = "totaldeducoesconstrucao")]
		public string Totaldeducoesconstrucao { get; set; }
		/// <summary>
		/// Expected as the text true or false, produced by GetTributadonomunicipio.
		/// </summary>
		[XmlElement(ElementName = "tributadonomunicipio")]
		public string Tributadonomunicipio { get; set; }
		[XmlElement(ElementName = "numerort")]
		public string Numerort { get; set; }
		[XmlElement(ElementName = "codigoseriert")]
		public string Codigoseriert { get; set; }
		[XmlElement(ElementName = "dataemissaort")]
		public string Dataemissaort { get; set; }
	}
}
