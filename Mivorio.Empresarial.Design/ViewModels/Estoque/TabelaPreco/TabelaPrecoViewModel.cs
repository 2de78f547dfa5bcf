using Caliburn.Micro;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Design.ViewModels.Estoque.TabelaPreco
{
    /// <summary>
    /// The price tables (026 menus Tabela de Preço and Incluir Produtos). Thin: it holds what 026 passes;
    /// the tables and their products are not written yet.
    /// </summary>
    public class TabelaPrecoViewModel : Screen
    {
        public TabelaPrecoViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial)
        {
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Tabela de Preço";
        }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }
    }
}
