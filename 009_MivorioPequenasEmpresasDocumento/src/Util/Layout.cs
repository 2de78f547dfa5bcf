// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Util
{
    public partial class itemServico
    {
        /// <summary>
        /// The tax rate is a decimal, so XmlSerializer writes it in invariant form, with a dot as
        /// the decimal separator.
        /// </summary>
        public decimal aliquota { get; set; }
        public decimal baseCalculo { get; set; }
        public string descricaoServico { get; set; }
        /// <summary>
        /// The item count is a whole number with no null state; if left unset it is written as 0
        /// rather than left out.
        /// </summary>
        public int quantidade { get; set; }
        public decimal valorTotal { get; set; }
        public decimal valorUnitario { get; set; }
        /// <summary>
        /// idCNAE and cst are both int, so any leading zeros a code might carry are not kept.
        /// </summary>
        public int idCNAE { get; set; }
        public int cst { get; set; }
    }
    public partial class RetornoConsultaNfpse
    {
        /// <summary>
        /// The number and the verification code are held as text, so each value stays exactly as it
        /// arrived, leading zeros included.
        /// </summary>
        public string numero { get; set; }
        public string cdVerificacao { get; set; }
    }
    public partial class Token
    {
        public string AccessToken { get; set; }
    }
    public partial class xmlCancelamentoNfpse
    {
        /// <summary>
        /// All four cancellation fields are strings, so no numeric form is imposed; a null one gets
        /// no element when serialized.
        /// </summary>
        public string codigoVerificacao { get; set; }
        public string motivoCancelamento { get; set; }
        public string nuNotaFiscal { get; set; }
        public string nuAedf { get; set; }
    }
    public partial class xmlProcessamentoNfpse
    {
        /// <summary>
        /// The issue date is plain text, so its format is whatever the caller puts in.
        /// </summary>
        public string dataEmissao { get; set; }
        public string identificacao { get; set; }
        public string numeroAEDF { get; set; }
        public string razaoSocialTomador { get; set; }
        public string identificacaoTomador { get; set; }
        public string emailTomador { get; set; }
        public string inscricaoMunicipalTomador { get; set; }
        public string bairroTomador { get; set; }
        public string codigoMunicipioTomador { get; set; }
        public string nomeMunicipioTomador { get; set; }
        public string codigoPostalTomador { get; set; }
        public string complementoEnderecoTomador { get; set; }
        public string logradouroTomador { get; set; }
        /// <summary>
        /// The country is an int, while every other buyer field in this class is a string.
        /// </summary>
        public int paisTomador { get; set; }
        public string numeroEnderecoTomador { get; set; }
        public string ufTomador { get; set; }
        public decimal valorISSQN { get; set; }
        public decimal valorTotalServicos { get; set; }
        public string dadosAdicionais { get; set; }
        public int cfps { get; set; }
        public decimal baseCalculo { get; set; }
        /// <summary>
        /// With XmlElement instead of XmlArray, each item becomes its own itensServico element
        /// directly under the parent, with no list element around them; two items give two sibling
        /// itensServico elements.
        /// </summary>
        [System.Xml.Serialization.XmlElement("itensServico")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Util.itemServico[] itensServico { get; set; }
    }
}
