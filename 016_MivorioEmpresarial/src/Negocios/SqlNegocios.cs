using System.Collections.Generic;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios
{
    /// <summary>
    /// Parameterised SQL for the services built on the repository alone: each call opens a context on the
    /// login's connection and closes it.
    /// </summary>
    internal static class SqlNegocios
    {
        public static List<T> Consultar<T>(string sql, params DataParameter[] parametros)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<T>(sql, parametros);
        }

        public static int Executar(string sql, params DataParameter[] parametros)
        {
            using (var contexto = new BancoContexto())
                return contexto.Executar(sql, parametros);
        }

        public static DataParameter P(string nome, object valor) => new DataParameter(nome, valor);
    }
}
