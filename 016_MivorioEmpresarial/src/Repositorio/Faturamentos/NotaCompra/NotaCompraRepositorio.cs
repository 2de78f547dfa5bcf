/*
 * Counts an entry note's items with a parameterized COUNT query on a short-lived data context, and
 * keeps the injected repository that the class's other parts use for their condition-based
 * lookups.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
{
    /// <summary>The purchase-invoice (entry) reads of 026's entry and purchase screens (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS).</summary>
    public partial class NotaCompraRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public NotaCompraRepositorio(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>How many items the entry holds.</summary>
        public int QuantidadeItens(int codigoEntrada)
        {
            // COUNT(*) returns one row even when the entry has no items, so First() yields 0 there
            // instead of throwing.
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT COUNT(*) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = @entrada",
                    new DataParameter("entrada", codigoEntrada)).First();
        }
    }
}
