using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Enumerador;

namespace Mivorio.Empresarial.Servico.RegrasImpostoServico
{
    /// <summary>
    /// The tax bases of a document's service items (TBL_NOTAS_FATURAMENTO_SERVICOS, TBL_PEDIDOS_SERVICOS,
    /// TBL_ORCAMENTOS_SERVICOS), generated after an item is saved or a document copied and before the
    /// IRRF and header totals are calculated. 026 holds no rule of its own for them beyond its contract
    /// invoicing, which writes the item's total as its ISS and INSS bases; the same is done here for the
    /// federal taxes on services (PIS, COFINS, IRRF, CSLL, INSS).
    /// </summary>
    public class LancamentoImpostoServico
    {
        private readonly string _tabela;
        private readonly string _chave;

        public LancamentoImpostoServico() : this(TipoLancamentoImpostoServico.NotaFiscal)
        {
        }

        public LancamentoImpostoServico(TipoLancamentoImpostoServico tipo)
        {
            switch (tipo)
            {
                case TipoLancamentoImpostoServico.Pedido:
                    _tabela = "TBL_PEDIDOS_SERVICOS";
                    _chave = "CD_PEDIDO";
                    break;
                case TipoLancamentoImpostoServico.Orcamento:
                    _tabela = "TBL_ORCAMENTOS_SERVICOS";
                    _chave = "CD_ORCAMENTO";
                    break;
                default:
                    _tabela = "TBL_NOTAS_FATURAMENTO_SERVICOS";
                    _chave = "CD_LANCAMENTO";
                    break;
            }
        }

        /// <summary>Sets the bases of the document's service items (or of the one item given) to the item's total.</summary>
        public void GerarBaseCalculoImpostosServicos(int codigoLancamento, long codigoItem = 0)
        {
            var sql = $"UPDATE {_tabela} SET VL_BASE_PIS = VL_TOTAL, VL_BASE_COFINS = VL_TOTAL, VL_BASE_IRRF = VL_TOTAL, VL_BASE_CSLL = VL_TOTAL, VL_BASE_INSS = VL_TOTAL " +
                      $"WHERE {_chave} = @codigo";
            if (codigoItem > 0)
                sql += " AND CD_ITEM = @item";

            using (var contexto = new BancoContexto())
                contexto.Execute(sql, new DataParameter("codigo", codigoLancamento), new DataParameter("item", codigoItem));
        }
    }
}
