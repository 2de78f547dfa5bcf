/*
 * Checks against the test database that UsuarioServico(7).VisualizouAvisoStone sets
 * X_VISUALIZOU_AVISO_STONE for user 7 alone. The test rebuilds its schema and creates a
 * TBL_USUARIOS with two rows. It then calls the service, reads back the marked codes and drops the
 * schema in finally, so a failed assertion still cleans up.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Usuarios;
using Xunit;

namespace MivorioFormBase.Tests
{
    /// <summary>
    /// The local PostgreSQL test database (stubs/ADODB/testdb-setup.sh) reached through the App.config
    /// "Empresarial" entry, in a schema of these tests' own holding the TBL_USUARIOS columns used.
    /// </summary>
    public class UsuarioServicoTests
    {
        private const string Esquema = "mivorio_formbase_testes";

        [Fact]
        public void VisualizouAvisoStoneMarcaSoOUsuarioInformado()
        {
            using (var contexto = new BancoContexto())
            {
                // Dropping first clears any schema left by an interrupted run, which would
                // otherwise make CREATE SCHEMA fail.
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE; CREATE SCHEMA {Esquema}");
                try
                {
                    contexto.ExecutarComando("CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INTEGER PRIMARY KEY, X_VISUALIZOU_AVISO_STONE BOOLEAN NOT NULL DEFAULT FALSE)");
                    // Both rows start false through the column default; user 8 is the control row
                    // that must stay unmarked.
                    contexto.ExecutarComando("INSERT INTO TBL_USUARIOS (CD_CODUSUARIO) VALUES (7), (8)");

                    new UsuarioServico(7).VisualizouAvisoStone();

                    var marcados = contexto.ExecutarComando<int>("SELECT CD_CODUSUARIO FROM TBL_USUARIOS WHERE X_VISUALIZOU_AVISO_STONE").ToList();
                    // Assert.Equal on sequences checks both count and order, so a second marked
                    // row fails here.
                    Assert.Equal(new[] { 7 }, marcados);
                }
                finally
                {
                    contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                }
            }
        }
    }
}
