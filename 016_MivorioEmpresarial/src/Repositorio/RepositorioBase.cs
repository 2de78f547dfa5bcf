namespace Mivorio.Empresarial.Repositorio
{
    /// <summary>
    /// The SQL repository the screens and integrations create for themselves: DBO.RepositorioBase on
    /// the program's database.
    /// </summary>
    public class RepositorioBase : DBO.RepositorioBase
    {
    }
}
