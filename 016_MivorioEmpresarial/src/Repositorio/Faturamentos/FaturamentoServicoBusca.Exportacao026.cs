using System.Collections.Generic;
using LinqToDB.Data;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.OutrasNotas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    public partial class FaturamentoServicoBusca
    {
        /// <summary>
        /// Copies the other note's export items (drawback, export record, exported invoice's key, quantity) to the sales invoice's export items
        /// (TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO) under the invoice's export information item, numbered after its last item.
        /// </summary>
        public void InserirItensExportacaoNotasVenda(List<OutrasNotasItemExportacao> itens, int codigoLancamento, int codigoItemExportacao, int ultimoItem)
        {
            foreach (var item in itens)
                _contexto.Execute(
                    "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO (CD_LANCAMENTO, CD_ITEM_NF, CD_ITEM, NR_DRAW, NR_NRE, NR_CHNFE, NR_QUANTIDADE_EXPORTACAO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                    "VALUES (@lancamento, @itemNf, @item, @draw, @nre, @chave, @quantidade, @usuario, @usuario, GETDATE(), GETDATE())",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("itemNf", codigoItemExportacao), new DataParameter("item", ++ultimoItem),
                    new DataParameter("draw", item.NumeroDraw), new DataParameter("nre", item.NumeroNre), new DataParameter("chave", item.NumeroChNfe),
                    new DataParameter("quantidade", item.NumeroQuantidadeExportacao), new DataParameter("usuario", item.CodigoUsuario));
        }
    }
}
