/*
 * Numeric yes/no flag: Nao is 0 and the default, and Sim is 1.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum SimNaoEnum
    {
        Nao = 0,
        Sim = 1
    }
}
