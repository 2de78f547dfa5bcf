/*
 * ProprioAdquirente is 0 and doubles as the default, and Outro is 1.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum IndicadorDestinatarioEnum
    {
        ProprioAdquirente = 0,
        Outro = 1
    }
}
