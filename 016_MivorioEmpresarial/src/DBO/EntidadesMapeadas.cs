using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.DBO
{
    /// <summary>Reads of a mapped class by its primary key, for the repositories' generic look-ups.</summary>
    internal static class EntidadesMapeadas
    {
        /// <summary>The row of T whose (single) primary key column holds the code, or null.</summary>
        public static T BuscarPorChave<T>(int codigo)
        {
            var chave = Mapeamento.Esquema.GetEntityDescriptor(typeof(T)).Columns.First(c => c.IsPrimaryKey).ColumnName;
            using (var contexto = new BancoContexto())
                return contexto.Consultar<T>(RepositorioBase.GerarSelect<T>(chave + " = @codigo"), new DataParameter("codigo", codigo)).FirstOrDefault();
        }
    }
}
