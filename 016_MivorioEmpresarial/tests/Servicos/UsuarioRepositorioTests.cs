/*
 * Checks that the user repository reads a TBL_USUARIOS row by its code into a user with login,
 * administrator flag, current account and default DANFE printer, and returns null for a code that
 * was not seeded. The constructor completes the table from the Usuario mapping before inserting
 * users 30 and 31.
 */
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Usuarios;
using Mivorio.Empresarial.Repositorio.Usuarios;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class UsuarioRepositorioTests
    {
        public UsuarioRepositorioTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.CompletarColunas<Usuario>();
            // User 31 leaves the account and printer NULL.
            BancoServicos.Executar(
                "INSERT INTO TBL_USUARIOS (CD_CODUSUARIO, DS_LOGIN, X_ADMINISTRADOR, CD_CONTA_CORRENTE, DS_IMPRESSORA_PADRAO_DANFE) VALUES (30, 'FINANCEIRO', TRUE, 12, 'DANFE01'), (31, 'OUTRO', FALSE, NULL, NULL)");
        }

        [Fact]
        public void ObtemOUsuarioPeloCodigo()
        {
            var repositorio = new UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            var usuario = repositorio.ObterUsuario(30);
            Assert.Equal("FINANCEIRO", usuario.Login);
            Assert.True(usuario.Administrador);
            Assert.Equal(12, usuario.CodigoContaCorrente);
            Assert.Equal("DANFE01", usuario.ImpressoraPadraoDanfe);
            Assert.Null(repositorio.ObterUsuario(99));
        }
    }
}
