/*
 * The values run from 1 to 4, so the default 0 names no member.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum TipoEnteGovernamentalEnum
    {
        Uniao = 1,
        Estado = 2,
        DistritoFederal = 3,
        Municipio = 4
    }
}
