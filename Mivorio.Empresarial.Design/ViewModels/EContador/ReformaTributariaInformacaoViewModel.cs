using Caliburn.Micro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.EContador
{
    /// <summary>
    /// The tax-reform notice shown after login to a user who has not accepted it yet (026
    /// frm_Principal.ExibirFormularioReformaTributaria, read from Usuario.AceitarAvisoReformaTributaria).
    /// Thin: it holds what 026 passes; the notice text and its acceptance are not written yet.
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
    }
}
