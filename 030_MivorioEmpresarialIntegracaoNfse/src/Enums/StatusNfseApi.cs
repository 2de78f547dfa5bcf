/*
 * Members are numbered 0 to 3 in declaration order, so Pendente is the default.
 */
namespace Mivorio.Empresarial.IntegracaoNfse.Enums
{
    public enum StatusNfseApi
    {
        Pendente,
        Processado,
        Processando,
        Erro
    }
}
