using System;
using System.Collections.Generic;
using System.Linq;
using Dapper;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// SQL repository on the program's database (Dapper over the connection of the "Empresarial"
    /// configuration entry, read at each call, so a login made after the repository was created
    /// is followed). Each call opens and closes its own connection.
    /// </summary>
    public class RepositorioBase : IRepositorioBase
    {
        private readonly DataOptions _opcoes;

        /// <summary>
        /// The program's classes name a column's words without its underscores (CD_LANCAMENTO fills
        /// cdLancamento, Codigo_Siafi_Municipio codigoSiafiMunicipio); an exact name still matches first.
        /// </summary>
        static RepositorioBase()
        {
            DefaultTypeMap.MatchNamesWithUnderscores = true;
        }

        public RepositorioBase()
        {
        }

        public RepositorioBase(DataOptions opcoes)
        {
            _opcoes = opcoes;
        }

        /// <summary>A repository on another database: its connection string and its linq2db provider name (GerenciadorFirebirdPostgreSql).</summary>
        public RepositorioBase(string conexao, string provedor)
            : this(new DataOptions().UseConnectionString(provedor, conexao))
        {
        }

        /// <summary>Whether the database answers: a connection opens (and closes again).</summary>
        public bool TestarConexao()
        {
            try
            {
                using (var contexto = AbrirContexto())
                using (var conexao = contexto.OpenDbConnection())
                    return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        protected internal BancoContextoBase AbrirContexto()
        {
            return new BancoContextoBase(_opcoes ?? ConfiguracaoConexao.ObterOpcoes());
        }

        private TResultado Executar<TResultado>(Func<System.Data.Common.DbConnection, TResultado> acao)
        {
            using (var contexto = AbrirContexto())
                return acao(contexto.OpenDbConnection());
        }

        public dynamic BuscarPorQuery(string query)
        {
            return Executar(conexao => conexao.QueryFirstOrDefault(query));
        }

        public T BuscarPorQuery<T>(string query)
        {
            return Executar(conexao => conexao.QueryFirstOrDefault<T>(query));
        }

        public IEnumerable<dynamic> BuscarTodosPorQuery(string query)
        {
            return Executar(conexao => conexao.Query(query).ToList());
        }

        public IEnumerable<T> BuscarTodosPorQuery<T>(string query)
        {
            return Executar(conexao => conexao.Query<T>(query).ToList());
        }

        public T BuscarPorQueryGerador<T>(string condicao)
        {
            return BuscarPorQuery<T>(GerarSelect<T>(condicao));
        }

        public IEnumerable<T> BuscarTodosPorQueryGerador<T>(string condicao)
        {
            return BuscarTodosPorQuery<T>(GerarSelect<T>(condicao));
        }

        public IEnumerable<dynamic> Query(string query)
        {
            return Executar(conexao => conexao.Query(query).ToList());
        }

        public int ExecutarComando(string comando)
        {
            return Executar(conexao => conexao.Execute(comando));
        }

        public int Inserir(string comando)
        {
            using (var contexto = AbrirContexto())
            {
                var identidade = contexto.DataProvider.Name.StartsWith(ProviderName.PostgreSQL, StringComparison.OrdinalIgnoreCase)
                    ? "SELECT CAST(lastval() AS INTEGER)"
                    : "SELECT CAST(SCOPE_IDENTITY() AS INT)";
                return contexto.OpenDbConnection().ExecuteScalar<int>(comando.TrimEnd().TrimEnd(';') + ";\n" + identidade);
            }
        }

        /// <summary>Inserts the object into its mapped table; returns the number of rows written.</summary>
        public int Inserir<T>(T objeto) where T : class
        {
            using (var contexto = AbrirContexto())
                return contexto.Inserir(objeto);
        }

        /// <summary>Each call opens and closes its own connection, so the repository holds nothing to release.</summary>
        public virtual void Dispose()
        {
        }

        /// <summary>
        /// SELECT of T's mapped table with each mapped column aliased to its member, so the rows map
        /// back to T; the condition is the caller's SQL.
        /// </summary>
        protected internal static string GerarSelect<T>(string condicao)
        {
            var descritor = Mapeamento.Esquema.GetEntityDescriptor(typeof(T));
            var colunas = string.Join(", ", descritor.Columns.Select(c => $"{c.ColumnName} AS {c.MemberName}"));
            var sql = $"SELECT {colunas} FROM {descritor.Name.Name}";
            return string.IsNullOrWhiteSpace(condicao) ? sql : $"{sql} WHERE {condicao}";
        }
    }
}
