using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using LinqToDB;
using LinqToDB.Async;
using LinqToDB.Data;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// The linq2db data context of the program's database: one table property per table the callers
    /// query, and the read and write members the screens and services use. The provider and the
    /// connection come from the "Empresarial" configuration entry (ConfiguracaoConexao).
    /// </summary>
    public partial class BancoContextoBase : DataConnection
    {
        public BancoContextoBase() : this(ConfiguracaoConexao.ObterOpcoes())
        {
        }

        public BancoContextoBase(DataOptions opcoes) : base(opcoes)
        {
            CompatibilidadeMono.Preparar(DataProvider, ConnectionString);
        }

        public ITable<Empresa> Empresas => this.GetTable<Empresa>();

        public ITable<Filial> Filiais => this.GetTable<Filial>();

        public ITable<T> ObterTabela<T>() where T : class => this.GetTable<T>();

        /// <summary>The rows of T, filtered when a filter is given; the query runs when enumerated.</summary>
        public IQueryable<T> BuscarTodosRegistros<T>(Expression<Func<T, bool>> filtro = null) where T : class
        {
            IQueryable<T> tabela = this.GetTable<T>();
            return filtro == null ? tabela : tabela.Where(filtro);
        }

        /// <summary>The first row matching the filter, or null.</summary>
        public T BuscarUmRegistro<T>(Expression<Func<T, bool>> filtro) where T : class
        {
            return this.GetTable<T>().FirstOrDefault(filtro);
        }

        public Task<T> BuscarUmRegistroAsync<T>(Expression<Func<T, bool>> filtro) where T : class
        {
            return this.GetTable<T>().FirstOrDefaultAsync(filtro);
        }

        /// <summary>Inserts the row; returns the number of rows written.</summary>
        public int Inserir<T>(T objeto) where T : class
        {
            return DataExtensions.Insert(this, objeto);
        }

        /// <summary>Inserts the row and returns the identity the database gave it.</summary>
        public int InserirERetornarId<T>(T objeto) where T : class
        {
            return Convert.ToInt32(DataExtensions.InsertWithIdentity(this, objeto));
        }

        /// <summary>
        /// Inserts the row when its identity is not set yet (the identity is then written back to the
        /// object), else updates it by its key, inserting it when no row has that key. Returns the
        /// row's identity, or its key when it has no identity.
        /// </summary>
        public int InserirOuAtualizarObjeto<T>(T objeto) where T : class
        {
            var descritor = MappingSchema.GetEntityDescriptor(typeof(T));
            var identidade = descritor.Columns.FirstOrDefault(c => c.IsIdentity);

            if (identidade != null && EhValorPadrao(identidade.GetProviderValue(objeto)))
            {
                var codigo = InserirERetornarId(objeto);
                var tipo = Nullable.GetUnderlyingType(identidade.MemberType) ?? identidade.MemberType;
                identidade.MemberAccessor.SetValue(objeto, Convert.ChangeType(codigo, tipo));
                return codigo;
            }

            if (Atualizar(objeto) == 0)
                Inserir(objeto);

            var chave = identidade ?? descritor.Columns.FirstOrDefault(c => c.IsPrimaryKey);
            return chave == null ? 0 : Convert.ToInt32(chave.GetProviderValue(objeto));
        }

        /// <summary>Updates the row by its primary key; returns the number of rows written.</summary>
        public int Atualizar<T>(T objeto) where T : class
        {
            return DataExtensions.Update(this, objeto);
        }

        /// <summary>Deletes the row by its primary key; returns the number of rows deleted.</summary>
        public int Deletar<T>(T objeto) where T : class
        {
            return DataExtensions.Delete(this, objeto);
        }

        /// <summary>Runs a SQL command; returns the number of rows it touched.</summary>
        public int ExecutarComando(string comando)
        {
            return this.Execute(comando);
        }

        /// <summary>Runs a SQL query and maps its rows (or its single column) to T.</summary>
        public IEnumerable<T> ExecutarComando<T>(string comando)
        {
            return this.Query<T>(comando).ToList();
        }

        public int ExecuteProcedure(string procedimento, params DataParameter[] parametros)
        {
            return this.ExecuteProc(procedimento, parametros);
        }

        /// <summary>A context of its own connection, with the same provider and database.</summary>
        public BancoContexto ObterNovaConexao()
        {
            return new BancoContexto(Options);
        }

        private static bool EhValorPadrao(object valor)
        {
            return valor == null || valor is DBNull || Convert.ToDecimal(valor) == 0;
        }
    }
}
