/*
 * Helpdesk profile kind; CadastrarUsuario always registers with Cliente (2).
 */
namespace Mivorio.Movidesk.Entidades.Enumeradores
{
    public enum TipoPerfil
    {
        Agente = 1,
        Cliente = 2,
        AgenteECliente = 3
    }
}
