/*
 * XmlSerializer mappings for the IssOnline requests. NFSECONSULTA carries only an identification
 * block (inscription, lot, sequence) for cancellation and query. IDENTIFICACAO is the header of a
 * transmission, and SERVICOS wraps the service lines of a note.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class
{
    /// <summary>
    /// Serializes under the same root name NFSE as the transmission request; the two differ only in
    /// the elements inside IDENTIFICACAO.
    /// </summary>
    [XmlRoot(ElementName = "NFSE")]
    public class NFSECONSULTA
    {
        [XmlElement(ElementName = "IDENTIFICACAO")]
        public IDENTIFICACAOCONSULTA IDENTIFICACAO { get; set; }
    }

    [XmlRoot(ElementName = "IDENTIFICACAO")]
    public class IDENTIFICACAOCONSULTA
    {
        [XmlElement(ElementName = "INSCRICAO")]
        public int INSCRICAO { get; set; }
        [XmlElement(ElementName = "LOTE")]
        public int LOTE { get; set; }
        [XmlElement(ElementName = "SEQUENCIA")]
        public int SEQUENCIA { get; set; }
    }

    /// <summary>
    /// Month and year are strings, so they are sent exactly as formatted by the caller, keeping
    /// leading zeros.
    /// </summary>
    [XmlRoot(ElementName = "IDENTIFICACAO")]
    public class IDENTIFICACAO
    {
        [XmlElement(ElementName = "MESCOMP")]
        public string MESCOMP { get; set; }
        [XmlElement(ElementName = "ANOCOMP")]
        public string ANOCOMP { get; set; }
        [XmlElement(ElementName = "INSCRICAO")]
        public int INSCRICAO { get; set; }
        [XmlElement(ElementName = "VERSAO")]
        public string VERSAO { get; set; }
    }

	[XmlRoot(ElementName = "SERVICO")]
	public class SERVICO
	{
		[XmlElement(ElementName = "DESCRICAO")]
		public string DESCRICAO { get; set; }
		/// <summary>
		/// XmlSerializer writes decimals in invariant format, with '.' as the separator.
		/// </summary>
		[XmlElement(ElementName = "VALORUNIT")]
		public decimal VALORUNIT { get; set; }
		[XmlElement(ElementName = "QUANTIDADE")]
		public decimal QUANTIDADE { get; set; }
		[XmlElement(ElementName = "DESCONTO")]
		public decimal DESCONTO { get; set; }
	}

	[XmlRoot(ElementName = "SERVICOS")]
	public class SERVICOS
	{
		/// <summary>
		/// XmlElement on a list writes each item as a repeated SERVICO element directly under
		/// SERVICOS, with no extra wrapper.
		/// </summary>
		[XmlElement(ElementName = "SERVICO")]
		public List<SERVICO> SERVICO { get; set; }
	}
}
