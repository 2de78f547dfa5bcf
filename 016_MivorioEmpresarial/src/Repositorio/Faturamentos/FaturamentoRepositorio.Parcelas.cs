using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento;
using TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The payment terms' instalment days and the payment lines the invoicing screens write their instalments under.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The term's instalments (number and days), in order; empty for a term without any.</summary>
        public List<IntervaloFormaPagamento> ObterIntervalosFormaPagamento(int codigoFormaPagamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<IntervaloFormaPagamento>(
                    "SELECT CD_ITEM AS Item, NR_DIAS AS Dias FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = @forma ORDER BY CD_ITEM",
                    new DataParameter("forma", codigoFormaPagamento)).ToList();
        }

        /// <summary>
        /// Adds to the invoice a payment on its header's term, wallet and total, by the user, and returns
        /// its code (CD_PAGAMENTO), which the instalments the screen then writes carry.
        /// </summary>
        public int InserirPagamentoNotaFiscal(int codigoLancamento, int codigoUsuario)
        {
            return InserirPagamentoCabecalho(OrigemPagamento.NotaFiscal, codigoLancamento, codigoUsuario);
        }

        /// <summary>The same for an other note (TBL_NOTAS_EMITIDAS).</summary>
        public int InserirPagamentoOutrasNotas(int codigoLancamento, int codigoUsuario)
        {
            return InserirPagamentoCabecalho(OrigemPagamento.OutrasNotas, codigoLancamento, codigoUsuario);
        }

        private static int InserirPagamentoCabecalho(OrigemPagamento origem, int codigoLancamento, int codigoUsuario)
        {
            var servico = new PagamentoLancamentoServico(origem, TipoPagamento.Receber, codigoLancamento);
            var lancamento = servico.Lancamento;
            return servico.AdicionarNovoPagamento(new Pagamento
            {
                CodigoFormaPagamento = lancamento.CodigoFormaPagamento,
                CodigoCarteira = lancamento.CodigoCarteira,
                Valor = lancamento.ValorTotal,
                CodigoUsuario = codigoUsuario,
                CodigoUsuarioAtualizou = codigoUsuario,
                UtilizouFormaPagamentoCabecalho = true
            }).Codigo;
        }
    }
}
