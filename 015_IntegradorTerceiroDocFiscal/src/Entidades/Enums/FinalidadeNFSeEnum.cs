/*
 * Normal is the only member, at 0, so it is also the value of any unset property.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum FinalidadeNFSeEnum
    {
        Normal = 0
    }
}
