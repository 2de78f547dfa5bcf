using Mivorio.Empresarial.Entities.Contabilidade;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The material and operation-nature look-ups the quotation items screen holds a material repository by.</summary>
    public interface IMaterialRepositorio
    {
        Material BuscarMaterial(long codigoMaterial);

        Cme ObterNatureza(int codigoNatureza);
    }

    public partial class MaterialRepositorio : IMaterialRepositorio
    {
    }

    /// <summary>The default-warehouse look-up the quotation items screen holds a warehouse repository by.</summary>
    public interface IAlmoxarifadoRepositorio
    {
        int OterAlmoxarifadoPadraoMaterial(int Codigo_Material, int Codigo_Vendedor, int Codigo_Empresa, int Codigo_Filial);
    }
}
