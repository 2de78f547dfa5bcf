/*
 * Looks up a purchase quotation by its code. Each call opens its own BancoContexto and disposes it
 * once the lookup returns.
 */
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>Purchase quotations (TBL_COMPRAS_COTACAO).</summary>
    public class CotacaoServico
    {
        private readonly IRepositorioBase _repositorio;

        public CotacaoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The quotation of the code; null when there is none.</summary>
        public Cotacao ObterCotacao(int codigoCotacao)
        {
            // The context lives only inside this call, so it is separate from any context the
            // caller holds.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Cotacao>().FirstOrDefault(c => c.Codigo == codigoCotacao);
        }
    }
}
