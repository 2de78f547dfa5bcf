using Caliburn.Micro;

namespace Mivorio.Empresarial.Design.ViewModels.Agco
{
    /// <summary>
    /// The AGCO accounting integration (026 menu Integração AGCO, opened when AGCO accounts are linked).
    /// Thin: it holds what 026 passes; the integration is not written yet.
    /// </summary>
    public class IntegracaoAgcoViewModel : Screen
    {
        public IntegracaoAgcoViewModel(int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Integração AGCO";
        }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }
    }
}
