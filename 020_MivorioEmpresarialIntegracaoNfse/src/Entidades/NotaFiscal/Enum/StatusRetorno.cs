/*
 * Numeric invoice states as reported in service responses.
 */
namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal.Enum
{
    public enum StatusRetorno
    {
        Cadastrada = 0,
        Emitido = 1,
        Cancelado = 2,
        ProcessamentoConsulta = 3,
        Rejeitado = 4,
        ErroInterno = 5,
        ProcessandoCancelamento = 6,
        /// <summary>
        /// No member has the value 7, so casting 7 yields an unnamed enum value.
        /// </summary>
        AguardandoRetornoPrefeitura = 8

    }
}
