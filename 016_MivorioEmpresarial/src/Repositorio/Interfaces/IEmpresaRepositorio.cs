using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Interfaces
{
    /// <summary>The companies (TBL_EMPRESAS) with their settings, as the quotation item screen reads its lot control.</summary>
    public interface IEmpresaRepositorio
    {
        Empresa ObterEmpresa(int codigoEmpresa);
    }
}
