namespace Mivorio.Empresarial.Entities.Faturamento.Parametros
{
    /// <summary>
    /// What the wallet validation of a document gives back (LancamentoCarteiraValidacoesServico); the
    /// counter-sale screen creates it, and no caller reads a member yet.
    /// </summary>
    public class RetornoValidacaoCarteira
    {
    }
}
