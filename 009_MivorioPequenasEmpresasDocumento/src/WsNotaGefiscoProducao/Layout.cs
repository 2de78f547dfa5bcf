// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaGefiscoProducao
{
    public partial class CancelamentoNota
    {
        public string sRetornoCanc { get; set; }
        public string sContribuinteCanc { get; set; }
        /// <summary>
        /// The note number is an int while the series is text, so the series keeps any leading
        /// zeros and the number does not.
        /// </summary>
        public int iNotaCanc { get; set; }
        public string sSerieCanc { get; set; }
        /// <summary>
        /// As a non-nullable DateTime, an unset cancellation date holds DateTime.MinValue and is
        /// still written.
        /// </summary>
        public global::System.DateTime dDataCancelamento { get; set; }
        public string sMotivoCanc { get; set; }
    }
    public partial class Itens
    {
        /// <summary>
        /// Nothing in this class fills the sequence number from the item's place in tItens.
        /// </summary>
        public int iSequencia { get; set; }
        public int iServico { get; set; }
        public string sCNAE { get; set; }
        public decimal nValorServico { get; set; }
        public string sDescricao { get; set; }
        public decimal nAliquota { get; set; }
        public decimal nValorIss { get; set; }
        public decimal nValorTotal { get; set; }
    }
    public partial class Nota
    {
        public string sRetorno { get; set; }
        public string sContribuinte { get; set; }
        /// <summary>
        /// The receipt and note numbers are int, so they cannot be null and hold at most
        /// int.MaxValue.
        /// </summary>
        public int iRecibo { get; set; }
        public global::System.DateTime dDataRecibo { get; set; }
        public int iNota { get; set; }
        public string sSerie { get; set; }
        /// <summary>
        /// The receipt and issue dates are DateTime, serialized in xs:dateTime form; if left unset
        /// they hold DateTime.MinValue.
        /// </summary>
        public global::System.DateTime dDataEmissao { get; set; }
        public string sCodigoVerificador { get; set; }
        public string sSituacao { get; set; }
        public string sSt { get; set; }
        public string sTributacao { get; set; }
        public decimal nValorTotal { get; set; }
        public decimal nValorIss { get; set; }
        public decimal nValorBaseCalculo { get; set; }
        /// <summary>
        /// The buyer is a nested element; if it is left null, no tTomador element is written.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaGefiscoProducao.Tomador tTomador { get; set; }
        /// <summary>
        /// Nothing in this class ties iLinhas to the length of tItens; it holds whatever value is
        /// assigned.
        /// </summary>
        public int iLinhas { get; set; }
        public decimal nIrAliquota { get; set; }
        public decimal nIrValor { get; set; }
        public decimal nPisPasep { get; set; }
        public decimal nCofins { get; set; }
        public decimal nInss { get; set; }
        public decimal nCsll { get; set; }
        /// <summary>
        /// Each item becomes a separate tItens element directly under the note, in array order,
        /// with no wrapper; a null or empty array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("tItens")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos.WsNotaGefiscoProducao.Itens[] tItens { get; set; }
        public string sObservacao1 { get; set; }
    }
    public partial class Tomador
    {
        /// <summary>
        /// All buyer fields are strings, so a CPF keeps its leading zeros and punctuation exactly
        /// as given.
        /// </summary>
        public string sCPFTomador { get; set; }
        public string sNomeTomador { get; set; }
        public string sCidadeTomador { get; set; }
        public string sEnderecoTomador { get; set; }
        public string sEmailTomador { get; set; }
        public string sUfTomador { get; set; }
        public string sTipoTomador { get; set; }
    }
}
