using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento.NotaFiscal;
using Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The sales invoices (TBL_NOTAS_FATURAMENTO) and their lines, as the invoicing screens read and change them.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The invoice, or null.</summary>
        public NotaFiscal ObterNotaFiscal(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscal>().FirstOrDefault(n => n.Codigo == codigoLancamento);
        }

        /// <summary>The last invoice generated from the order (TBL_NOTAS_FATURAMENTO.CD_PEDIDO), whose status the order screens check; null when none.</summary>
        public NotaFiscal ObterStatusNotaFiscalVinculadaPedido(int codigoPedido)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<NotaFiscal>(RepositorioBase.GerarSelect<NotaFiscal>("CD_PEDIDO = @pedido") + " ORDER BY CD_LANCAMENTO DESC",
                    new DataParameter("pedido", codigoPedido)).FirstOrDefault();
        }

        /// <summary>The taxes withheld on the purchase entry (TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO: INSS, ISSQN, IRRF, PIS, COFINS, CSLL); 0 when none.</summary>
        public decimal RetornarValorTotalImpostosEntrada(int codigoEntrada)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<decimal>(
                    "SELECT ISNULL(SUM(VL_INSS) + SUM(VL_ISSQN) + SUM(VL_IRRF) + SUM(VL_PIS) + SUM(VL_COFINS) + SUM(VL_CSLL),0) AS VL_RETIDO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA = @entrada",
                    new DataParameter("entrada", codigoEntrada)).First();
        }

        /// <summary>The invoice's service lines (TBL_NOTAS_FATURAMENTO_SERVICOS).</summary>
        public List<NotaFiscalServicoItem> ObterServicos(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalServicoItem>().Where(s => s.CodigoLancamento == codigoLancamento).OrderBy(s => s.CodigoItem).ToList();
        }

        /// <summary>The row of T with that code in its primary key, or null.</summary>
        public T ObterEntidade<T>(int codigo)
        {
            return EntidadesMapeadas.BuscarPorChave<T>(codigo);
        }

        /// <summary>The serial numbers given to the invoice's item (TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE.CD_ITEM_NF) for the material.</summary>
        public List<NotaFiscalItensNumeroSerie> ObterNotaFiscalItensNumeroSerie(int codigoLancamento, int codigoMaterial, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalItensNumeroSerie>()
                    .Where(s => s.CodigoLancamento == codigoLancamento && s.CodigoMaterial == codigoMaterial && s.CodigoItemNf == codigoItem).ToList();
        }

        /// <summary>Removes the invoice's item of that product, with its commissions (TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES.CD_ITEM_VENDA), in one transaction.</summary>
        public void RemoverNotaFaturamentoItem(int codigoLancamento, int codigoItem, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                contexto.Execute("DELETE FROM TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE CD_LANCAMENTO = @lancamento AND CD_ITEM_VENDA = @item",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem));
                contexto.Execute("DELETE FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @lancamento AND CD_ITEM = @item AND CD_MATERIAL = @material",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem), new DataParameter("material", codigoMaterial));
                transacao.Commit();
            }
        }
    }
}
