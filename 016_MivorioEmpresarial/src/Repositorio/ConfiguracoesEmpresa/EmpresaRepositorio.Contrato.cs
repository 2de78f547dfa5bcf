namespace Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
{
    /// <summary>The company repository under the contract the screens hold it by.</summary>
    public partial class EmpresaRepositorio : Interfaces.IEmpresaRepositorio
    {
    }
}
