using Caliburn.Micro;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Design.ViewModels.Financeiro.Comissoes
{
    /// <summary>
    /// Commissions by receipt (026 menu Comissões Por Recebimento). Thin: it holds what 026 passes; the
    /// commission calculation is not written yet.
    /// </summary>
    public class ComissoesViewModel : Screen
    {
        public ComissoesViewModel(IRepositorioBase repositorio, BancoContexto contexto, int codigoEmpresa, int codigoFilial)
        {
            Repositorio = repositorio;
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Comissões Por Recebimento";
        }

        public IRepositorioBase Repositorio { get; }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }
    }
}
