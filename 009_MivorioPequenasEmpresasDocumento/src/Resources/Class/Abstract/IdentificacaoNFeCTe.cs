namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract
{
    /// <summary>Identificação comum à NF-e e ao CT-e: a natureza da operação e a forma de pagamento.</summary>
    public abstract class IdentificacaoNFeCTe : IdentificacaoNFeCTeMDFe
    {
        public string NaturezaOperacao { get; set; }
        /// <summary>Código da forma de pagamento do layout (0 pago, 1 a pagar, 2 outros).</summary>
        public int FormaPagamento { get; set; }
    }
}
