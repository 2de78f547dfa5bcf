/*
 * Checks that the tax-reform notice records acceptance per user. The schema is rebuilt from
 * Financeiro/schema.sql for each test, and Aceites reads every user's
 * AceitarAvisoReformaTributaria flag ordered by code, so each array below lists the three seeded
 * users in code order.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Design.ViewModels.EContador;
using Mivorio.Empresarial.Entities.Usuarios;
using Xunit;

namespace Mivorio.Empresarial.Design.Tests.EContador
{
    /// <summary>The tax-reform notice's acceptance on the user table of the local PostgreSQL test database.</summary>
    public sealed class ReformaTributariaInformacaoViewModelTests : IDisposable
    {
        private const string Esquema = "mivorio_design_reforma";

        public ReformaTributariaInformacaoViewModelTests()
        {
            BancoTestes.RecriarEsquema(Esquema);
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Financeiro", "schema.sql")));
        }

        public void Dispose() => BancoTestes.ApagarEsquema(Esquema);

        private bool[] Aceites()
        {
            using (var contexto = new BancoContexto(BancoTestes.Opcoes(Esquema)))
                return contexto.GetTable<Usuario>().OrderBy(u => u.Codigo).Select(u => u.AceitarAvisoReformaTributaria).ToArray();
        }

        [Fact]
        public async Task AceitarMarcaSoOUsuarioEFecharNaoMarca()
        {
            // One repository serves both view models, and each view model receives the code of the
            // user it acts for.
            var repositorio = new RepositorioBase(BancoTestes.Opcoes(Esquema));

            await new ReformaTributariaInformacaoViewModel(repositorio, 1).Fechar();
            // The script seeds three users who have not yet accepted, and closing leaves all of
            // them unchanged.
            Assert.Equal(new[] { false, false, false }, Aceites());

            await new ReformaTributariaInformacaoViewModel(repositorio, 2).Aceitar();
            // Only user 2 changes, which shows that Aceitar updates the row with the given code
            // and not the whole table.
            Assert.Equal(new[] { false, true, false }, Aceites());
        }
    }
}
