using Caliburn.Micro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa
{
    /// <summary>
    /// The cash closing (026 menu Fechamento de Caixa). After the screen closes 026 reads geraSuprimento:
    /// set, it asks for a cash supply (a transfer into the user's cash account) and reopens the closing.
    /// Thin: it holds what 026 passes; the balances and the closing are not written yet.
    /// </summary>
    public class FechamentoCaixaViewModel : Screen
    {
        public FechamentoCaixaViewModel(IRepositorioBase repositorio, int codigoUsuario, int codigoEmpresa, int codigoFilial)
        {
            Repositorio = repositorio;
            CodigoUsuario = codigoUsuario;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Fechamento de Caixa Financeiro";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoUsuario { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        /// <summary>The user asked for a cash supply before closing (read and reset by 026).</summary>
        public bool GeraSuprimento { get; set; }
    }
}
