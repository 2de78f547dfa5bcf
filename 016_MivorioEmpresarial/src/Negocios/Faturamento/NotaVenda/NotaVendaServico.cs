using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
{
    /// <summary>The sales-invoice checks of 026's simplified invoice screen.</summary>
    public class NotaVendaServico
    {
        private readonly IRepositorioBase _repositorio;

        public NotaVendaServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>
        /// How many of the invoice's items the product conference has not covered yet: those whose checked
        /// quantity (NR_QUANTIDADE_CONFERIDA, none counting as 0) is below their quantity, as the conference
        /// screen shows the difference.
        /// </summary>
        public decimal QuantidaProdutosAConferir(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalItens>()
                    .Count(i => i.CodigoLancamento == codigoLancamento && (i.QuantidadeConferida ?? 0) < i.Quantidade);
        }
    }
}
