using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Entidades;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    /// <summary>The employees among the entities, as the report filters look a technician up.</summary>
    public partial class EntidadeRepositorio
    {
        /// <summary>The entity with the code when it is an employee (X_FUNCIONARIO), with its trade name; null otherwise.</summary>
        public Entidade ObterEntidadeFuncionario(int codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<Entidade>($"SELECT {ColunasEntidade}, DS_NOME_FANTASIA AS NomeFantasia FROM TBL_ENTIDADES WHERE CD_ENTIDADE = @codigo AND X_FUNCIONARIO = @sim",
                    new DataParameter("codigo", codigoEntidade), new DataParameter("sim", true)).FirstOrDefault();
        }
    }
}
