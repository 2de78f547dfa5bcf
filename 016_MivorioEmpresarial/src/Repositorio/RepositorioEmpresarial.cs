namespace Mivorio.Empresarial.Repositorio
{
    /// <summary>
    /// The program's SQL repository under the name the Serasa integration creates (IntegraSerasa):
    /// DBO.RepositorioBaseEmpresarial on the program's database.
    /// </summary>
    public class RepositorioEmpresarial : DBO.RepositorioBaseEmpresarial
    {
    }
}
