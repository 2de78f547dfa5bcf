/*
 * The values jump from 3 to 9 for Outro, and no member has the value 0.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum TipoChaveEnum
    {
        Nfse = 1,
        Nfe = 2,
        Cte = 3,
        Outro = 9
    }
}
