/*
 * NaoInformado is 0, the value a non-nullable NaoNif holds when unset.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum MotivoNaoNifEnum
    {
        NaoInformado = 0,
        Dispensado = 1,
        NaoExigido = 2
    }
}
