namespace Mivorio.Empresarial.IntegracaoApiPE.Entidades.Boletos.Retornos
{
    /// <summary>A bank slip the payment integration generated for a receivable's instalment.</summary>
    public class RetornoBoleto
    {
        public int CodigoParcela { get; set; }
        public string Url { get; set; }
        public string LinhaDigitavel { get; set; }
        public string CodigoBarras { get; set; }
        public string NossoNumero { get; set; }
    }
}
