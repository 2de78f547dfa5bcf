namespace Mivorio.Empresarial.Negocios.Dtos
{
    /// <summary>The answer of the Siga integration for one prescription or stock movement sent.</summary>
    public class IntegracaoSigaRetornoDto
    {
        public bool IsSucesso { get; set; }
        public string MensagemErro { get; set; }
    }
}
