using Caliburn.Micro;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa
{
    /// <summary>
    /// The cash history (026 menu Histórico de Caixa). Thin: it holds what 026 passes; the history list is
    /// not written yet.
    /// </summary>
    public class HistoricoCaixaViewModel : Screen
    {
        public HistoricoCaixaViewModel(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            Repositorio = repositorio;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DisplayName = "Histórico de Caixa Financeiro";
        }

        public IRepositorioBase Repositorio { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }
    }
}
