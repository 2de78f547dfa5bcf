using System;
using System.Linq;
using System.Linq.Expressions;
using LinqKit;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.IntegracaoSyn
{
    /// <summary>
    /// Query helpers of the services. Where applies the filter ServicoBase.GeradorFiltros writes over
    /// Ifiltros (company, branch, issue date, number, series) to a query of any document table that
    /// implements it: the interface's members are read as the table's own columns, so the filter runs
    /// in the database. LoadWith is linq2db's, for the files that do not import LinqToDB.
    /// </summary>
    public static class ExtensoesConsultas
    {
        public static IQueryable<T> Where<T>(this IQueryable<T> consulta, ExpressionStarter<Ifiltros> filtro) where T : Ifiltros
        {
            Expression<Func<Ifiltros, bool>> expressao = filtro;
            var parametro = Expression.Parameter(typeof(T), expressao.Parameters[0].Name);
            var corpo = new Substituicao(expressao.Parameters[0], parametro).Visit(expressao.Body);
            return Queryable.Where(consulta, Expression.Lambda<Func<T, bool>>(corpo, parametro));
        }

        /// <summary>Loads the association along with the rows (linq2db's LoadWith).</summary>
        public static IQueryable<T> LoadWith<T, TPropriedade>(this IQueryable<T> consulta, Expression<Func<T, TPropriedade>> associacao) where T : class
        {
            return LinqToDB.LinqExtensions.LoadWith(consulta, associacao);
        }

        private sealed class Substituicao : ExpressionVisitor
        {
            private readonly ParameterExpression _de;
            private readonly ParameterExpression _para;

            public Substituicao(ParameterExpression de, ParameterExpression para)
            {
                _de = de;
                _para = para;
            }

            protected override Expression VisitMember(MemberExpression node)
            {
                if (node.Expression == _de)
                    return Expression.Property(_para, node.Member.Name);
                return base.VisitMember(node);
            }

            protected override Expression VisitParameter(ParameterExpression node)
            {
                return node == _de ? Expression.Convert(_para, typeof(Ifiltros)) : base.VisitParameter(node);
            }
        }
    }
}
