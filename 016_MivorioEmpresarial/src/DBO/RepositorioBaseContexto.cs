using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// The data context on the database of a repository the screens are handed: a RepositorioBase's own
    /// connection, else the program's connection entry. It lets the screens that hold only the repository
    /// read and write with parameters.
    /// </summary>
    public static class RepositorioBaseContexto
    {
        public static BancoContextoBase AbrirContexto(this IRepositorioBase repositorio)
        {
            return (repositorio as RepositorioBase)?.AbrirContexto() ?? new BancoContexto();
        }
    }
}
