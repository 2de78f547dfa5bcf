/*
 * Email kind; registration writes Pessoal (1), and updates write Profissional (2).
 */
namespace Mivorio.Movidesk.Entidades.Enumeradores
{
    public enum TipoEmail
    {
        Pessoal = 1,
        Profissional = 2
    }
}
