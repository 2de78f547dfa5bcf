using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Financeiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>The bank-slip agreement settings and instalment lookups the slip, mail and import screens call.</summary>
    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// The agreement's daily interest (PR_JUROS_BOLETO) and discount days (NR_DIAS_DESCONTO_BOLETO), from the
        /// agreement view the remittance reads (SRE_FINANCEIRO_BOLETOS_CONVENIO); null when there is no such agreement.
        /// </summary>
        public ContaCorrente ObterPercentualDiasDescontoBoleto(string codigoConvenio)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<ContaCorrente>(
                    "SELECT PR_JUROS_BOLETO AS PorcentagemJurosBoleto, NR_DIAS_DESCONTO_BOLETO AS NumeroDiasDescontoBoleto FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = @convenio",
                    new DataParameter("convenio", int.Parse(codigoConvenio))).FirstOrDefault();
        }

        /// <summary>The agreement's slip discount percentage (PR_DESC_BOLETO of SRE_FINANCEIRO_BOLETOS_CONVENIO); 0 when none.</summary>
        public decimal BuscaValorDescontoPorConvenio(int codigoConvenio, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal?>("SELECT PR_DESC_BOLETO FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = @convenio",
                    new DataParameter("convenio", codigoConvenio)).FirstOrDefault() ?? 0m;
        }

        /// <summary>
        /// The wallet (CD_CARTEIRA) of the document the entry belongs to: an order (TBL_PEDIDOS), an other note
        /// (TBL_NOTAS_EMITIDAS) or otherwise an invoice (TBL_NOTAS_FATURAMENTO); null when it has none.
        /// </summary>
        public Carteira ObterCarteiraLancamento(int codigoLancamento, OrigemPagamento origem)
        {
            var tabela = origem == OrigemPagamento.Pedido ? "TBL_PEDIDOS" : origem == OrigemPagamento.OutrasNotas ? "TBL_NOTAS_EMITIDAS" : "TBL_NOTAS_FATURAMENTO";
            var coluna = origem == OrigemPagamento.Pedido ? "CD_PEDIDO" : origem == OrigemPagamento.OutrasNotas ? "CD_NOTA" : "CD_LANCAMENTO";
            using (var contexto = new BancoContexto())
            {
                var codigoCarteira = contexto.Query<int?>($"SELECT CD_CARTEIRA FROM {tabela} WHERE {coluna} = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
                return codigoCarteira == null ? null : ObterCarteira(codigoCarteira.Value);
            }
        }

        /// <summary>The receivable's instalments (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS), in instalment order.</summary>
        public List<TituloReceberParcela> ObterTodasParcelasTituloAReceber(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloReceberParcela>().Where(p => p.CodigoTituloReceber == codigoLancamento).OrderBy(p => p.NumeroParcela).ToList();
        }
    }
}
