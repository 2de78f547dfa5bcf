using System.Collections.Generic;
using System.Linq;
using Dapper;
using LinqToDB.Data;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// SQL of the repositories run on the context's connection through Dapper, which maps the columns to
    /// the members by name whatever their case (PostgreSQL gives unquoted aliases in lower case).
    /// </summary>
    internal static class ConsultasSql
    {
        public static List<T> Consultar<T>(this BancoContextoBase contexto, string sql, params DataParameter[] parametros)
        {
            return contexto.OpenDbConnection().Query<T>(sql, Parametros(parametros)).ToList();
        }

        public static int Executar(this BancoContextoBase contexto, string sql, params DataParameter[] parametros)
        {
            return contexto.OpenDbConnection().Execute(sql, Parametros(parametros));
        }

        private static DynamicParameters Parametros(IEnumerable<DataParameter> parametros)
        {
            var dinamicos = new DynamicParameters();
            foreach (var parametro in parametros)
                dinamicos.Add(parametro.Name, parametro.Value);
            return dinamicos;
        }
    }
}
