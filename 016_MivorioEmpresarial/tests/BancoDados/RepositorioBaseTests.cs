/*
 * Exercises the database repositories against three branch rows laid down before every test. The
 * singleton repository reads by raw query and by a select built from a table mapping, the plain
 * repository runs commands and inserts, and the ADODB repository repeats the reads and writes over
 * an ODBC connection the test opens. The last test has the Ninject kernel hand out contexts and
 * the shared repository. xUnit builds a new instance, and so runs the constructor, for every test,
 * so each test starts from the same rows. The collection attribute keeps these tests from running
 * in parallel with the others in that collection.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresaria.DBO.Repositorios;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios;
using Ninject;
using Xunit;

namespace MivorioEmpresarial.Tests.BancoDados
{
    [Collection(BancoDadosColecao.Nome)]
    public class RepositorioBaseTests
    {
        /// <summary>A result class as the integrations write them: public fields named by the SQL aliases.</summary>
        public class FilialResumo
        {
            public int Codigo;
            public string Descricao;
            /// <summary>
            /// Nullable so a NULL decimal-places column can be read back; of the constructor's rows
            /// only branch 1 has a value.
            /// </summary>
            public decimal? Casas;
        }

        /// <summary>An entity mapped as the Dominio classes are (System.Data.Linq attributes).</summary>
        [System.Data.Linq.Mapping.Table(Name = "TBL_USUARIOS_ACESSOS_EMPRESAS")]
        public class AcessoEmpresa
        {
            /// <summary>
            /// Both columns are marked as primary key, giving a composite key; the last insert test
            /// writes a row through this class and reads it back through the select generator.
            /// </summary>
            [System.Data.Linq.Mapping.Column(Name = "CD_USUARIO", IsPrimaryKey = true)]
            public int cdUsuario { get; set; }

            [System.Data.Linq.Mapping.Column(Name = "CD_EMPRESA", IsPrimaryKey = true)]
            public int cdEmpresa { get; set; }
        }

        /// <summary>
        /// Calls the fixture's Limpar and then inserts three branches: 1 and 2 under company 1, and
        /// 3 under company 2. Only branch 1 gets a decimal-places value. The tests rely on these
        /// rows: 3 in all, 2 for company 1, and null decimals on branch 2.
        /// </summary>
        public RepositorioBaseTests(BancoDadosFixture banco)
        {
            banco.Limpar();
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, Descricao = "Matriz", CodigoEntidade = 10, CasasDecimaisValorUnitario = 2 });
                contexto.Inserir(new Filial { Codigo = 2, CodigoEmpresa = 1, Descricao = "Loja", CodigoEntidade = 20 });
                contexto.Inserir(new Filial { Codigo = 3, CodigoEmpresa = 2, Descricao = "Outra", CodigoEntidade = 30 });
            }
        }

        [Fact]
        public void BuscaPorQueryMapeandoPeloNomeDaColuna()
        {
            var repositorio = RepositorioBaseEmpresarial.ObterInstancia;

            // The SQL aliases name the result class's fields, and branch 1's decimal places come
            // back as 2m in the nullable decimal.
            var filial = repositorio.BuscarPorQuery<FilialResumo>("SELECT CD_FILIAL AS Codigo, DS_FILIAL AS Descricao, NR_CASAS_DECIMAIS_VALOR_UNITARIO AS Casas FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 1");
            Assert.Equal("Matriz", filial.Descricao);
            Assert.Equal(2m, filial.Casas);

            // A scalar query maps straight to int; the count is the constructor's three rows.
            Assert.Equal(3, repositorio.BuscarPorQuery<int>("SELECT COUNT(*) FROM TBL_EMPRESAS_FILIAIS"));
            // A query with no row gives null, both for a nullable scalar and for a class.
            Assert.Null(repositorio.BuscarPorQuery<int?>("SELECT CD_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 99"));
            Assert.Null(repositorio.BuscarPorQuery<FilialResumo>("SELECT CD_FILIAL AS Codigo FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 99"));

            // The untyped overload returns a dynamic row whose members are the column names. The
            // aliases are quoted so PostgreSQL keeps them upper case instead of folding them to
            // lower case.
            dynamic linha = repositorio.BuscarPorQuery("SELECT DS_FILIAL AS \"DS_FILIAL\", CD_ENTIDADE AS \"CD_ENTIDADE\" FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 2");
            Assert.Equal("Loja", (string)linha.DS_FILIAL);
            Assert.Equal(20, (int)linha.CD_ENTIDADE);

            // Only branches 1 and 2 belong to company 1, and the ORDER BY fixes the order the
            // array comparison needs.
            Assert.Equal(new[] { "Matriz", "Loja" }, repositorio.BuscarTodosPorQuery<FilialResumo>("SELECT CD_FILIAL AS Codigo, DS_FILIAL AS Descricao FROM TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = 1 ORDER BY CD_FILIAL").Select(x => x.Descricao).ToArray());
            Assert.Equal(3, repositorio.BuscarTodosPorQuery("SELECT * FROM TBL_EMPRESAS_FILIAIS").Count());
        }

        [Fact]
        public void GeradorMontaOSelectPeloMapeamentoDaTabela()
        {
            var repositorio = RepositorioBaseEmpresarial.ObterInstancia;

            // Only the WHERE condition is passed, and the SELECT and FROM come from Filial's table
            // mapping; entity 20 is branch 2.
            var filial = repositorio.BuscarPorQueryGerador<Filial>("CD_ENTIDADE = 20");
            Assert.Equal(2, filial.Codigo);
            Assert.Equal("Loja", filial.Descricao);
            // Branch 2 was inserted without decimal places.
            Assert.Null(filial.CasasDecimaisValorUnitario);
            Assert.Null(repositorio.BuscarPorQueryGerador<Filial>("CD_ENTIDADE = 99"));
            // The generated query has no ORDER BY, so the codes are sorted before they are
            // compared.
            Assert.Equal(new[] { 1, 2 }, repositorio.BuscarTodosPorQueryGerador<Filial>("CD_EMPRESA = 1").Select(x => x.Codigo).OrderBy(x => x).ToArray());
        }

        [Fact]
        public void ComandosEInsercoes()
        {
            // Uses RepositorioBase directly rather than the singleton; the next test's constructor
            // lays the changed rows down again.
            var repositorio = new Mivorio.Empresarial.Repositorio.RepositorioBase();

            // The return value is the affected row count: the two branches of company 1.
            Assert.Equal(2, repositorio.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET DS_FILIAL = 'Y' WHERE CD_EMPRESA = 1"));
            // Query runs the DELETE without reading a result; once branch 3 is gone, only the two
            // rows set to Y remain.
            repositorio.Query("DELETE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 3");
            Assert.Equal(new[] { "Y", "Y" }, repositorio.BuscarTodosPorQuery<string>("SELECT DS_FILIAL FROM TBL_EMPRESAS_FILIAIS ORDER BY CD_FILIAL").ToArray());

            // Inserir with SQL returns the key generated for the new row. The second statement
            // ends in a semicolon, and the test still expects the next consecutive key.
            var primeiro = repositorio.Inserir("INSERT INTO TBL_USUARIOS (DS_LOGIN) VALUES ('ana')");
            var segundo = repositorio.Inserir("INSERT INTO TBL_USUARIOS (DS_LOGIN) VALUES ('bia');");
            Assert.Equal(primeiro + 1, segundo);
            Assert.Equal("bia", repositorio.BuscarPorQuery<string>($"SELECT DS_LOGIN FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {segundo}"));

            // Inserir with an entity writes through its mapping; the query below reads the row
            // back by branch 1.
            repositorio.Inserir(new UsuarioAcessoFiliai { CodigoUsuario = segundo, CodigoFilial = 1, DescricaoFilial = "Y" });
            Assert.Equal(segundo, repositorio.BuscarPorQuery<int>("SELECT CD_USUARIO FROM TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_FILIAL = 1"));
            // The test's own System.Data.Linq-mapped class works with both the entity insert and
            // the select generator.
            repositorio.Inserir(new AcessoEmpresa { cdUsuario = segundo, cdEmpresa = 4 });
            Assert.Equal(4, repositorio.BuscarPorQueryGerador<AcessoEmpresa>($"CD_USUARIO = {segundo}").cdEmpresa);
        }

        [Fact]
        public void RepositorioAdodbLeEEscreveNaConexaoDaTela()
        {
            // The search_path is set to the fixture's schema so that the unqualified table names
            // below resolve to the test tables.
            var conexao = new ADODB.Connection();
            conexao.Open("Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise");
            try
            {
                object afetados = null;
                conexao.Execute($"SET search_path TO {BancoDadosFixture.Esquema}", ref afetados);
                // The repository works over the caller's open connection, which the test closes in
                // the finally block.
                var repositorio = new RepositorioBaseAdodb(conexao);

                // The ADODB repository is held to the same rules as the others: the affected-row
                // count, mapping by alias, null when no row matches, the generator with a WHERE
                // condition, and dynamic rows by quoted column name.
                Assert.Equal(2, repositorio.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET DS_FILIAL = 'Z' WHERE CD_EMPRESA = 1"));
                var filial = repositorio.BuscarPorQuery<FilialResumo>("SELECT CD_FILIAL AS Codigo, DS_FILIAL AS Descricao, NR_CASAS_DECIMAIS_VALOR_UNITARIO AS Casas FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 1");
                Assert.Equal("Z", filial.Descricao);
                Assert.Equal(2m, filial.Casas);
                Assert.Null(repositorio.BuscarPorQuery<int?>("SELECT CD_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 99"));
                Assert.Equal(new[] { 1, 2 }, repositorio.BuscarTodosPorQueryGerador<Filial>("CD_EMPRESA = 1").Select(x => x.Codigo).OrderBy(x => x).ToArray());
                Assert.Equal(30, (int)repositorio.BuscarPorQuery("SELECT CD_ENTIDADE AS \"CD_ENTIDADE\" FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = 3").CD_ENTIDADE);
            }
            finally
            {
                conexao.Close();
            }
        }

        [Fact]
        public void KernelEntregaContextosERepositorio()
        {
            // The class and the interface resolve to different context instances, and all three
            // contexts read the constructor's rows.
            using (var contexto = IoC.Kernel.Get<BancoContexto>())
            using (var outro = IoC.Kernel.Get<IBancoContexto>())
            using (var baseContexto = IoC.Kernel.Get<BancoContextoBase>())
            {
                Assert.NotSame(contexto, outro);
                Assert.Equal("Loja", outro.BuscarUmRegistro<Filial>(x => x.Codigo == 2).Descricao);
                Assert.Equal(3, baseContexto.Filiais.Count());
                // ResolutionExtensions.Get is the Ninject extension method called in its static
                // form.
                using (var resolvido = ResolutionExtensions.Get<BancoContexto>(IoC.Kernel))
                    Assert.Equal(3, resolvido.BuscarTodosRegistros<Filial>().Count());
            }

            // The kernel hands out the same object as ObterInstancia for IRepositorioBase.
            Assert.Same(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get<IRepositorioBase>());
        }
    }
}
