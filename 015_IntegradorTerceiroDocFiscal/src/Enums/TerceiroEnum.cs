/*
 * Lists the third-party providers, which today is only TecnoSpeed.
 */
namespace IntegradorTerceiroDocFiscal.Enums
{
    public enum TerceiroEnum
    {
        TecnoSpeed
    }
}
