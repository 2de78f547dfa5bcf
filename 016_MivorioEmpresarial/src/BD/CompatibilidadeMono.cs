using System;
using System.Collections.Concurrent;
using System.Data.Common;
using System.Linq.Expressions;
using System.Reflection;
using LinqToDB.DataProvider;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// Mend for running under Mono only. Mono's System.Data gives DbConnection a BeginTransactionAsync that
    /// returns the runtime's ValueTask, while linq2db's .NET Framework build wraps it with the ValueTask of
    /// the System.Threading.Tasks.Extensions package, so linq2db fails to wrap any connection. Under Mono
    /// the provider's connection type is given linq2db's plain async wrapper (the one it uses for
    /// connections without async members) before its first connection is made.
    /// </summary>
    internal static class CompatibilidadeMono
    {
        private static readonly bool EmMono = Type.GetType("Mono.Runtime") != null;
        private static readonly ConcurrentDictionary<IDataProvider, bool> Preparados = new ConcurrentDictionary<IDataProvider, bool>();

        public static void Preparar(IDataProvider provedor, string stringConexao)
        {
            if (!EmMono || provedor == null || string.IsNullOrEmpty(stringConexao))
                return;

            Preparados.GetOrAdd(provedor, _ =>
            {
                using (var conexao = provedor.CreateConnection(stringConexao))
                    Registrar(conexao.GetType());
                return true;
            });
        }

        private static void Registrar(Type tipoConexao)
        {
            var linq2db = typeof(LinqToDB.Data.DataConnection).Assembly;
            var fabrica = linq2db.GetType("LinqToDB.Internal.Async.AsyncFactory", true);
            var envoltorio = linq2db.GetType("LinqToDB.Internal.Async.AsyncDbConnection", true);
            var interfaceAsync = linq2db.GetType("LinqToDB.Internal.Async.IAsyncDbConnection", true);

            var construtor = envoltorio.GetConstructor(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new[] { typeof(DbConnection) }, null);
            var parametro = Expression.Parameter(typeof(DbConnection), "conexao");
            var tipoDelegate = typeof(Func<,>).MakeGenericType(typeof(DbConnection), interfaceAsync);
            var criar = Expression.Lambda(tipoDelegate, Expression.Convert(Expression.New(construtor, parametro), interfaceAsync), parametro).Compile();

            fabrica.GetMethod("RegisterConnectionFactory", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
                   .MakeGenericMethod(tipoConexao)
                   .Invoke(null, new object[] { criar });
        }
    }
}
