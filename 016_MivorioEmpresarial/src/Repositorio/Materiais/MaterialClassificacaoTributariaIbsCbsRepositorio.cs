using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Materiais;
using Mivorio.Empresarial.Repositorio.Interfaces;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>Reads TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS on the given context (IoC gives a new one).</summary>
    public class MaterialClassificacaoTributariaIbsCbsRepositorio : IMaterialClassificacaoTributariaIbsCbsRepositorio
    {
        private readonly BancoContexto _contexto;

        public MaterialClassificacaoTributariaIbsCbsRepositorio(BancoContexto contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The material's classifications (none for an unknown material).</summary>
        public List<MaterialClassificacaoTributariaIbsCbs> ObterPorIdMaterial(int codigoMaterial)
        {
            return _contexto.BuscarTodosRegistros<MaterialClassificacaoTributariaIbsCbs>(x => x.CodigoMaterial == codigoMaterial).ToList();
        }
    }
}
