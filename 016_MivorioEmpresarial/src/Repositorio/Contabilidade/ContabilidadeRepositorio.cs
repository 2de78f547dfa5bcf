using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Contabilidade;

namespace Mivorio.Empresarial.Repositorio.Contabilidade
{
    /// <summary>Operation natures (TBL_CME) and IBS/CBS classifications, read on the program's database.</summary>
    public partial class ContabilidadeRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public ContabilidadeRepositorio(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        public Cme ObterCme(int codigoCme)
        {
            using (var contexto = new BancoContextoBase())
                return contexto.GetTable<Cme>().FirstOrDefault(x => x.Codigo == codigoCme);
        }

        public ClassificacaoTributaria ObterClassificacaoIbsCbs(int codigo)
        {
            using (var contexto = new BancoContextoBase())
                return contexto.GetTable<ClassificacaoTributaria>().FirstOrDefault(x => x.Codigo == codigo);
        }

        /// <summary>The row of T with that code in its primary key (the note whose observation an accounting entry shows), or null.</summary>
        public T ObterEntidade<T>(int codigo)
        {
            return EntidadesMapeadas.BuscarPorChave<T>(codigo);
        }
    }
}
