/*
 * Plain data holders with no logic of their own: NOTA carries one document's header values, a set
 * of decimal tax amounts each paired with a string field named RET plus the same suffix, and an
 * array of SERVICO entries. Whatever fills or reads these objects must apply any formatting,
 * validation or totals itself.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba.Resources.Class
{
    public class NOTA
    {
        public string RPS { get; set; }
        /// <summary>
        /// The int properties default to 0 when never set, so an unassigned value cannot be told
        /// apart from an explicit zero.
        /// </summary>
        public int LOTE { get; set; }
        public int SEQUENCIA { get; set; }
        /// <summary>
        /// Dates and times are kept as plain strings, so no format is checked or enforced here.
        /// </summary>
        public string DATAEMISSAO { get; set; }
        public string HORAEMISSAO { get; set; }
        public string LOCAL { get; set; }
        public string UFFORA { get; set; }
        public string MUNICIPIOFORA { get; set; }
        public string PAISFORA { get; set; }
        public int SITUACAO { get; set; }
        public string RETIDO { get; set; }
        public string ATIVIDADE { get; set; }
        public decimal ALIQUOTAAPLICADA { get; set; }
        public decimal DEDUCAO { get; set; }
        public decimal IMPOSTO { get; set; }
        public decimal RETENCAO { get; set; }
        public string OBSERVACAO { get; set; }
        public string CPFCNPJ { get; set; }
        public string RGIE{ get; set; }
        public string NOMERAZAO { get; set; }
        public string NOMEFANTASIA { get; set; }
        public int MUNICIPIO { get; set; }
        public string BAIRRO { get; set; }
        public string CEP { get; set; }
        public string PREFIXO { get; set; }
        public string LOGRADOURO { get; set; }
        public string COMPLEMENTO { get; set; }
        public string NUMERO { get; set; }
        public string EMAIL { get; set; }
        public string DENTROPAIS { get; set; }
        public string DEDMATERIAIS { get; set; }
        public string DATAVENCIMENTO { get; set; }
        /// <summary>
        /// Each decimal amount and the string after it are separate properties; nothing in this
        /// class ties them together or checks that they agree.
        /// </summary>
        public decimal PIS { get; set; }
        public string RETPIS { get; set; }
        public decimal COFINS { get; set; }
        public string RETCOFINS { get; set; }
        public decimal INSS { get; set; }
        public string RETINSS { get; set; }
        public decimal IR { get; set; }
        public string RETIR { get; set; }
        public decimal CSLL { get; set; }
        public string RETCSLL { get; set; }
        public decimal ICMS { get; set; }
        public string RETICMS { get; set; }
        public decimal IPI { get; set; }
        public string RETIPI { get; set; }
        public decimal IOF { get; set; }
        public string RETIOF { get; set; }
        public decimal CIDE { get; set; }
        public string RETCIDE { get; set; }
        public decimal OUTROSTRIBUTOS { get; set; }
        public string RETOUTROSTRIBUTOS { get; set; }
        public decimal OUTRASRETENCOES { get; set; }
        public string RETOUTRASRETENCOES { get; set; }
        /// <summary>
        /// Defaults to null until assigned, so readers must handle a missing array as well as an
        /// empty one.
        /// </summary>
        public SERVICO[] SERVICOS { get; set; }
    }

    public class SERVICO
    {
        public string DESCRICAO { get; set; }
        public decimal VALORUNIT { get; set; }
        /// <summary>
        /// An int, so fractional quantities cannot be stored.
        /// </summary>
        public int QUANTIDADE { get; set; }
    }
}
