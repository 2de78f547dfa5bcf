using System.Linq;
using Mivorio.Empresarial.DBO;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>Converts an amount in a foreign currency (TBL_FINANCEIRO_MOEDAS) into the local currency by the currency's quote.</summary>
    public class ConversaoValorMoedaServico
    {
        private readonly IRepositorioBase _repositorio;

        public ConversaoValorMoedaServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>
        /// The amount times the currency's latest positive quote (TBL_FINANCEIRO_MOEDAS_COTACAO by DT_COTACAO, as the price lists
        /// read it), rounded to cents; null when the currency has no such quote.
        /// </summary>
        public decimal? ConverterValorMoeda(decimal valor, int codigoMoeda)
        {
            var cotacao = Consultar<decimal?>("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = @moeda ORDER BY DT_COTACAO DESC",
                P("moeda", codigoMoeda)).FirstOrDefault();
            return cotacao.HasValue ? decimal.Round(valor * cotacao.Value, 2) : (decimal?)null;
        }
    }
}
