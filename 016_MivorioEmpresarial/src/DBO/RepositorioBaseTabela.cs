using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;

namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// The SQL repository bound to one mapped table class <typeparamref name="T"/> (linq2db mapping): the untyped queries of
    /// <see cref="RepositorioBase"/> plus listing, inserting, updating and deleting rows of that table.
    /// </summary>
    public class RepositorioBase<T> : RepositorioBase where T : class
    {
        public RepositorioBase()
        {
        }

        public RepositorioBase(DataOptions opcoes) : base(opcoes)
        {
        }

        public List<T> BuscarTodos()
        {
            using (var contexto = AbrirContexto())
                return contexto.GetTable<T>().ToList();
        }

        public int Inserir(T registro)
        {
            using (var contexto = AbrirContexto())
                return contexto.Insert(registro);
        }

        public int Atualizar(T registro)
        {
            using (var contexto = AbrirContexto())
                return contexto.Update(registro);
        }

        public int Excluir(T registro)
        {
            using (var contexto = AbrirContexto())
                return contexto.Delete(registro);
        }
    }
}
