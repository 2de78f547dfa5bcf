namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// The repository on the program's own database (the "Empresarial" entry the login writes).
    /// </summary>
    public class RepositorioBaseEmpresarial : RepositorioBase
    {
        private static readonly RepositorioBaseEmpresarial Instancia = new RepositorioBaseEmpresarial();

        public static RepositorioBaseEmpresarial ObterInstancia => Instancia;
    }
}
