using System.Collections.Generic;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Interfaces
{
    /// <summary>The IBS/CBS tax classifications of the materials (frm_Materiais checks the default one before saving).</summary>
    public interface IMaterialClassificacaoTributariaIbsCbsRepositorio
    {
        List<MaterialClassificacaoTributariaIbsCbs> ObterPorIdMaterial(int codigoMaterial);
    }
}
