using System.Linq;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Faturamento.Orcamento
{
    /// <summary>
    /// Delivery check of a quote's items (TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA): each delivery is a row of the
    /// item with the quantity delivered and its date; the screen's work table
    /// (TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA) shows what is still to deliver.
    /// </summary>
    public class OrcamentoControleEntregaServico
    {
        /// <summary>The quantity of the quote item (SEL_ORCAMENTOS_ITENS.CD_ID) already delivered.</summary>
        public decimal ObterSomaQuantidadeEntregaItem(int codigoIdItem)
        {
            return Consultar<decimal?>("SELECT SUM(NR_QUANTIDADE) FROM TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE CD_ID_ITEM = @item AND DT_ENTREGA IS NOT NULL",
                P("item", codigoIdItem)).FirstOrDefault() ?? 0m;
        }

        /// <summary>Records a delivery of the item: its quantity, value at the item's unit price, date and user.</summary>
        public void InserirItemControleEstoque(int codigoIdItem, decimal quantidade, int codigoUsuario)
        {
            Executar("INSERT INTO TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA (CD_ORCAMENTO, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, CD_USUARIO, DS_MATERIAL, DS_UNIDADE, " +
                     "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_ENTREGA) " +
                     "SELECT CD_ORCAMENTO, CD_ID, CD_ITEM, CD_MATERIAL, @usuario, DS_MATERIAL, DS_UNIDADE, @quantidade, VL_UNITARIO, ROUND(VL_UNITARIO * @quantidade, 2), GETDATE() " +
                     "FROM SEL_ORCAMENTOS_ITENS WHERE CD_ID = @item",
                P("usuario", codigoUsuario), P("quantidade", quantidade), P("item", codigoIdItem));
        }

        /// <summary>Sets what each item of the quote on the screen still has to deliver: its quantity less the deliveries.</summary>
        public void AlterarQuantidadeDiferenca(int codigoOrcamento)
        {
            Executar("UPDATE T SET NR_QUANTIDADE_DIFERENCA = T.NR_QUANTIDADE - ISNULL((SELECT SUM(E.NR_QUANTIDADE) FROM TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA E " +
                     "WHERE E.CD_ID_ITEM = T.CD_ID_ITEM AND E.DT_ENTREGA IS NOT NULL), 0) FROM TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA T WHERE T.CD_ORCAMENTO = @orcamento",
                P("orcamento", codigoOrcamento));
        }
    }
}
