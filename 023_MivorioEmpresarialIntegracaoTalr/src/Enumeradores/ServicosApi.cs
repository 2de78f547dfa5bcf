/*
 * Numbers the API operations: quota lookup, dollar rate, sale, delivery, cancellation and returns.
 */
namespace Mivorio.Empresarial.IntegracaoTalroLix.Enumeradores
{
    public enum ServicosApi
    {
        CotaViajante = 1,
        CotacaoDolar = 2,
        Venda = 3,
        Entrega = 4,
        Cancelamento = 5,
        DevolucaoParcial = 6,
        DevolucaoIntegral = 7
    }
}
