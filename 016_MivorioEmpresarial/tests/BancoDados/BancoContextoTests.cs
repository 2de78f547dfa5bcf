/*
 * Integration tests of BancoContexto against the shared PostgreSQL test database. Each test opens
 * a context, inserts its own rows and then checks one group of operations: filtered reads, update
 * and delete by key, inserts returning the generated identity, insert-or-update, raw SQL commands
 * and queries, a function called as a procedure, and a second connection. The constructor empties
 * the tables first, so no test sees another's rows.
 */
using System.Linq;
using System.Threading.Tasks;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Xunit;

namespace MivorioEmpresarial.Tests.BancoDados
{
    /// <summary>
    /// Tests in one xUnit collection share a single BancoDadosFixture, so the schema is built once,
    /// and they do not run in parallel, so one test's truncation cannot overlap another's inserts.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class BancoContextoTests
    {
        /// <summary>
        /// xUnit builds the class anew for every test, so Limpar runs before each one; RESTART
        /// IDENTITY also makes generated codes start over.
        /// </summary>
        public BancoContextoTests(BancoDadosFixture banco)
        {
            banco.Limpar();
        }

        [Fact]
        public async Task BuscaRegistrosPeloFiltro()
        {
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, Descricao = "Matriz", CodigoEntidade = 10 });
                // Only this branch sets CasasDecimaisValorUnitario, so reading 4 back shows the
                // column round-trips.
                contexto.Inserir(new Filial { Codigo = 2, CodigoEmpresa = 1, Descricao = "Loja", CodigoEntidade = 20, CasasDecimaisValorUnitario = 4 });
                contexto.Inserir(new Filial { Codigo = 3, CodigoEmpresa = 2, Descricao = "Outra", CodigoEntidade = 30 });

                Assert.Equal(3, contexto.BuscarTodosRegistros<Filial>().Count());
                // The filtered query has no ordering, so the codes are sorted before the array
                // comparison.
                Assert.Equal(new[] { 1, 2 }, contexto.BuscarTodosRegistros<Filial>(x => x.CodigoEmpresa == 1).OrderBy(x => x.Codigo).Select(x => x.Codigo).ToArray());
                Assert.Equal(4, contexto.BuscarUmRegistro<Filial>(x => x.Codigo == 2).CasasDecimaisValorUnitario);
                // Empresa 2 has only branch 3, whose entity code is 30.
                Assert.Equal(30, (await contexto.BuscarUmRegistroAsync<Filial>(x => x.CodigoEmpresa == 2)).CodigoEntidade);
                // No match gives null rather than an exception.
                Assert.Null(contexto.BuscarUmRegistro<Filial>(x => x.Codigo == 99));
                Assert.Equal("Loja", contexto.Filiais.Single(x => x.CodigoEntidade == 20).Descricao);
            }
        }

        [Fact]
        public void AtualizaEDeletaPelaChave()
        {
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Empresa { Codigo = 1, Descricao = "Antes", CnpjCpf = "1" });
                contexto.Inserir(new Empresa { Codigo = 2, Descricao = "Fica", CnpjCpf = "2" });

                // Atualizar finds the row by its key Codigo and returns the rows changed; empresa
                // 2 must stay as it was.
                Assert.Equal(1, contexto.Atualizar(new Empresa { Codigo = 1, Descricao = "Depois", CnpjCpf = "11" }));
                Assert.Equal("Depois", contexto.Empresas.Single(x => x.Codigo == 1).Descricao);
                Assert.Equal("Fica", contexto.Empresas.Single(x => x.Codigo == 2).Descricao);

                // Only the key is set, which is enough for the delete to find the row.
                Assert.Equal(1, contexto.Deletar(new Empresa { Codigo = 1 }));
                Assert.Equal(new[] { 2 }, contexto.Empresas.Select(x => x.Codigo).ToArray());
            }
        }

        [Fact]
        public void InsereRetornandoAIdentidadeGerada()
        {
            using (var contexto = new BancoContexto())
            {
                // Codigo is left unset; the database generates it and the call returns it.
                var primeiro = contexto.InserirERetornarId(new Usuario { Login = "ana", NomeUsuario = "Ana" });
                var segundo = contexto.InserirERetornarId(new Usuario { Login = "bia", NomeUsuario = "Bia" });

                Assert.NotEqual(primeiro, segundo);
                // Looking the row up by the returned value shows it is the stored key.
                Assert.Equal("Bia", contexto.BuscarUmRegistro<Usuario>(x => x.Codigo == segundo).NomeUsuario);
            }
        }

        [Fact]
        public void InsereOuAtualizaConformeAIdentidade()
        {
            using (var contexto = new BancoContexto())
            {
                var usuario = new Usuario { Login = "ana", NomeUsuario = "Ana" };
                // The first call inserts and writes the generated code back into the object, so
                // the second call with that code updates; Single below shows no second row was
                // added.
                var codigo = contexto.InserirOuAtualizarObjeto(usuario);

                Assert.Equal(codigo, usuario.Codigo);
                usuario.NomeUsuario = "Ana Maria";
                Assert.Equal(codigo, contexto.InserirOuAtualizarObjeto(usuario));
                Assert.Equal("Ana Maria", contexto.BuscarTodosRegistros<Usuario>().Single().NomeUsuario);

                // A table without identity: inserted when its key is new, updated when it exists.
                contexto.InserirOuAtualizarObjeto(new UsuarioAcessoEmpresa { CodigoUsuario = codigo, CodigoEmpresa = 5, DescricaoEmpresa = "A" });
                // Same CodigoUsuario and CodigoEmpresa as the row above, so this call must replace
                // DescricaoEmpresa rather than add a row.
                contexto.InserirOuAtualizarObjeto(new UsuarioAcessoEmpresa { CodigoUsuario = codigo, CodigoEmpresa = 5, DescricaoEmpresa = "B" });
                Assert.Equal("B", contexto.BuscarTodosRegistros<UsuarioAcessoEmpresa>().Single().DescricaoEmpresa);
            }
        }

        [Fact]
        public void ExecutaComandosEConsultasSql()
        {
            using (var contexto = new BancoContexto())
            {
                contexto.Inserir(new Filial { Codigo = 1, CodigoEmpresa = 1, CodigoEntidade = 10 });
                contexto.Inserir(new Filial { Codigo = 2, CodigoEmpresa = 1, CodigoEntidade = 20 });

                // The non-generic overload returns the affected row count: both branches of
                // empresa 1.
                Assert.Equal(2, contexto.ExecutarComando("UPDATE TBL_EMPRESAS_FILIAIS SET DS_FILIAL = 'X' WHERE CD_EMPRESA = 1"));
                // The generic overload maps the result columns onto Filial by the table's column
                // names.
                var filiais = contexto.ExecutarComando<Filial>("SELECT * FROM TBL_EMPRESAS_FILIAIS ORDER BY CD_FILIAL").ToList();
                Assert.Equal(new[] { 10, 20 }, filiais.Select(x => x.CodigoEntidade).ToArray());
                Assert.All(filiais, x => Assert.Equal("X", x.Descricao));
                // A single-column result maps straight to bool; First takes its only row.
                Assert.True(contexto.ExecutarComando<bool>("SELECT CASE WHEN COUNT(*) = 2 THEN TRUE ELSE FALSE END FROM TBL_EMPRESAS_FILIAIS").First());
            }
        }

        [Fact]
        public void ExecutaProcedimentoComParametros()
        {
            using (var contexto = new BancoContexto())
            {
                // A SQL Server procedure's stand-in: a PostgreSQL function with the parameters' names.
                contexto.ExecutarComando(@"CREATE OR REPLACE FUNCTION SP_INSERIR_EMPRESA(""CD_EMPRESA"" INTEGER, ""DS_EMPRESA"" VARCHAR) RETURNS VOID
                                           LANGUAGE SQL AS $$ INSERT INTO TBL_EMPRESAS (CD_EMPRESA, DS_EMPRESA) VALUES ($1, $2) $$");

                // The procedure call is checked by its effect: the row it inserts is read back
                // below.
                contexto.ExecuteProcedure("SP_INSERIR_EMPRESA", new DataParameter("@CD_EMPRESA", 8), new DataParameter("@DS_EMPRESA", "Proc"));

                Assert.Equal("Proc", contexto.BuscarUmRegistro<Empresa>(x => x.Codigo == 8).Descricao);
            }
        }

        [Fact]
        public void NovaConexaoEhIndependente()
        {
            using (var contexto = new BancoContexto())
            {
                // ObterNovaConexao returns a distinct context; it is disposed before the first one
                // reads.
                using (var outra = contexto.ObterNovaConexao())
                {
                    Assert.NotSame(contexto, outra);
                    outra.Inserir(new Empresa { Codigo = 7, Descricao = "Nova" });
                }

                // The row written through the other connection is visible here, so that insert was
                // committed on its own.
                Assert.Equal("Nova", contexto.BuscarUmRegistro<Empresa>(x => x.Codigo == 7).Descricao);
                // The same method reached through IBancoContexto also gives a working connection.
                using (var acesso = ((IBancoContexto)contexto).ObterNovaConexao())
                    Assert.NotNull(acesso.BuscarUmRegistro<Empresa>(x => x.Codigo == 7));
            }
        }
    }
}
