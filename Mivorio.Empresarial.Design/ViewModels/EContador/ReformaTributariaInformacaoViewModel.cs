using System.Linq;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Design.ViewModels.EContador
{
    /// <summary>
    /// The tax-reform notice shown after login to a user who has not accepted it yet (026
    /// frm_Principal.ExibirFormularioReformaTributaria, read from Usuario.AceitarAvisoReformaTributaria).
    /// Accepting marks the user, so the notice is not shown at the next login; closing it otherwise leaves
    /// the mark as it was. The notice's own text is not in the code and is not written here.
    /// </summary>
    public class ReformaTributariaInformacaoViewModel : Screen
    {
        public ReformaTributariaInformacaoViewModel(IRepositorioBase repositorio, int codigoUsuario)
        {
            Repositorio = repositorio;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Reforma Tributária";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoUsuario { get; }

        /// <summary>Marks the notice accepted by the user and closes the screen.</summary>
        public Task Aceitar()
        {
            using (var contexto = Repositorio.AbrirContexto())
                contexto.GetTable<Usuario>()
                    .Where(u => u.Codigo == CodigoUsuario)
                    .Set(u => u.AceitarAvisoReformaTributaria, true)
                    .Update();

            return TryCloseAsync(true);
        }

        /// <summary>Closes the notice without accepting it: it shows again at the next login.</summary>
        public Task Fechar()
        {
            return TryCloseAsync(false);
        }
    }
}
