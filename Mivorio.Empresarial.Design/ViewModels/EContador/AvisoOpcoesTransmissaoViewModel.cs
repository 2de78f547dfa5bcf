using Caliburn.Micro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.EContador
{
    /// <summary>
    /// The notice on the NFS-e transmission options, shown once per user after login when the NFS-e API is
    /// neither NotaFacil nor Nacional (026 frm_Principal.ExibirFormularioAvisoOpcoesTransmissao). Thin: it
    /// holds what 026 passes; the notice and the user's "seen" mark (Usuario.AvisoNfse) are not written yet.
    /// </summary>
    public class AvisoOpcoesTransmissaoViewModel : Screen
    {
        public AvisoOpcoesTransmissaoViewModel(IRepositorioBase repositorio, int codigoUsuario)
        {
            Repositorio = repositorio;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Opções de Transmissão NFS-e";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoUsuario { get; }
    }
}
