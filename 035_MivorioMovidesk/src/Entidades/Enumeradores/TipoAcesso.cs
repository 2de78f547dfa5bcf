/*
 * Support channel chosen from the status flags; values are explicit, not ordinal.
 */
namespace Mivorio.Movidesk.Entidades.Enumeradores
{
    public enum TipoAcesso
    {
        Movidesk = 1,
        Direct = 2,
        CQS = 3,
        DeskManager = 4
    }
}
