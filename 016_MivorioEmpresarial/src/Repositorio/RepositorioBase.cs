namespace Mivorio.Empresarial.Repositorio
{
    /// <summary>
    /// The SQL repository the screens and integrations create for themselves: DBO.RepositorioBase on
    /// the program's database.
    /// </summary>
    public class RepositorioBase : DBO.RepositorioBase
    {
        /// <summary>The first row of T's table that the caller's clause (WHERE ..., ORDER BY ...) picks; default when none.</summary>
        public T Buscar<T>(string clausula)
        {
            return BuscarPorQuery<T>($"{GerarSelect<T>(null)} {clausula}");
        }
    }
}
