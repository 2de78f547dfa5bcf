// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline
{
    public partial class NOTA
    {
        /// <summary>
        /// RPS, DATAEMISSAO and HORAEMISSAO are strings, so their format is whatever the caller
        /// puts in. XmlSerializer writes no element at all for a null string.
        /// </summary>
        public string RPS { get; set; }
        public int LOTE { get; set; }
        public int SEQUENCIA { get; set; }
        public string DATAEMISSAO { get; set; }
        public string HORAEMISSAO { get; set; }
        public string LOCAL { get; set; }
        public string UFFORA { get; set; }
        /// <summary>
        /// MUNICIPIOFORA is the only nullable member here. When it is null, XmlSerializer still
        /// writes the element, marked xsi:nil="true", instead of dropping it.
        /// </summary>
        public int? MUNICIPIOFORA { get; set; }
        public int SITUACAO { get; set; }
        public string RETIDO { get; set; }
        public string ATIVIDADE { get; set; }
        /// <summary>
        /// Decimals keep their scale when written, so an ALIQUOTAAPLICADA of 2.50m is written as
        /// 2.50. Int and decimal members left unset are written as 0.
        /// </summary>
        public decimal ALIQUOTAAPLICADA { get; set; }
        public int DEDUCAO { get; set; }
        public decimal IMPOSTO { get; set; }
        public decimal RETENCAO { get; set; }
        public string OBSERVACAO { get; set; }
        public string CPFCNPJ { get; set; }
        public string NOMERAZAO { get; set; }
        public string NOMEFANTASIA { get; set; }
        public int MUNICIPIO { get; set; }
        public string BAIRRO { get; set; }
        public string CEP { get; set; }
        public string PREFIXO { get; set; }
        public string LOGRADOURO { get; set; }
        public string COMPLEMENTO { get; set; }
        public string NUMERO { get; set; }
        public string DENTROPAIS { get; set; }
        public decimal PIS { get; set; }
        public string RETPIS { get; set; }
        public decimal COFINS { get; set; }
        public string RETCOFINS { get; set; }
        public decimal INSS { get; set; }
        public string RETINSS { get; set; }
        public decimal IR { get; set; }
        public string RETIR { get; set; }
        public decimal CSLL { get; set; }
        public decimal OUTRASRETENCOES { get; set; }
        public string RETOUTRASRETENCOES { get; set; }
        /// <summary>
        /// SERVICOS comes from the Resources.Class namespace, while NOTA itself lives in the outer
        /// IssOnline namespace and is listed there by NOTAS.NOTA.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline.Resources.Class.SERVICOS SERVICOS { get; set; }
        public string DATAVENCIMENTO { get; set; }
    }
}
