/*
 * Kinds of user preference, numbered explicitly from 1 to 6, so 0 matches none.
 */
namespace Tecnologia.Domain.Enums
{
    public enum TipoPreferenciaEnum
    {
        Grid = 1,
        Formulario = 2,
        Dashboard = 3,
        Menu = 4,
        PaginaFavorita = 5,
        PaginaRecente = 6,
    }
}
