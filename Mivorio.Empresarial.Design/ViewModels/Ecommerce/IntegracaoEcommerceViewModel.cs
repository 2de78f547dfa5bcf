using Caliburn.Micro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Ecommerce
{
    /// <summary>
    /// The e-commerce integration screen (026 menu Ecommerce > Integração). Thin: it holds the company,
    /// branch and user 026 passes; the integration it drives is not written yet.
    /// </summary>
    public class IntegracaoEcommerceViewModel : Screen
    {
        public IntegracaoEcommerceViewModel(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            Repositorio = repositorio;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Integração ecommerce";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }
    }
}
