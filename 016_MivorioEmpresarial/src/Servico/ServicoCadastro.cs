using System;
using System.Linq;
using System.Linq.Expressions;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The Buscar/Salvar/Excluir a maintenance screen (011 BaseViewModel) finds by name on its
    /// service: the record of T by its key, saved (inserted when new, else updated) or deleted,
    /// on the program's database.
    /// </summary>
    public abstract class ServicoCadastro<T> where T : class
    {
        protected virtual BancoContexto AbrirContexto()
        {
            return new BancoContexto();
        }

        public virtual T Buscar(int? codigo)
        {
            if (codigo == null)
                return null;
            using (var contexto = AbrirContexto())
                return contexto.BuscarUmRegistro(FiltroChave(contexto, codigo.Value));
        }

        public virtual bool Salvar(T objeto)
        {
            using (var contexto = AbrirContexto())
                contexto.InserirOuAtualizarObjeto(objeto);
            return true;
        }

        public virtual bool Excluir(int? codigo)
        {
            if (codigo == null)
                return false;
            using (var contexto = AbrirContexto())
            {
                var registro = contexto.BuscarUmRegistro(FiltroChave(contexto, codigo.Value));
                return registro != null && contexto.Deletar(registro) > 0;
            }
        }

        /// <summary>x => x.Chave == codigo, on T's primary key.</summary>
        private static Expression<Func<T, bool>> FiltroChave(BancoContextoBase contexto, int codigo)
        {
            var chave = contexto.MappingSchema.GetEntityDescriptor(typeof(T)).Columns.First(c => c.IsPrimaryKey);
            var propriedade = typeof(T).GetProperty(chave.MemberName);
            var x = Expression.Parameter(typeof(T), "x");
            var igual = Expression.Equal(Expression.Property(x, propriedade), Expression.Constant(Convert.ChangeType(codigo, Nullable.GetUnderlyingType(propriedade.PropertyType) ?? propriedade.PropertyType), propriedade.PropertyType));
            return Expression.Lambda<Func<T, bool>>(igual, x);
        }
    }
}
