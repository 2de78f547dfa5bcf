/*
 * Helpdesk person kind; values skip 3, so Departamento is 4.
 */
namespace Mivorio.Movidesk.Entidades.Enumeradores
{
    public enum TipoPessoa
    {
        Pessoa = 1,
        Empresa = 2,
        Departamento = 4
    }
}
