namespace Mivorio.Empresarial.Negocios.Estoque.Interfaces
{
    /// <summary>The stock recalculation the entry-invoice screen resolves from the kernel; it calls none of its members.</summary>
    public interface IRecalculoEstoqueOrquestradorServico
    {
    }
}

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>The kernel's implementation of IRecalculoEstoqueOrquestradorServico (bound by name in IoC).</summary>
    public class RecalculoEstoqueOrquestradorServico : Mivorio.Empresarial.Negocios.Estoque.Interfaces.IRecalculoEstoqueOrquestradorServico
    {
    }
}
