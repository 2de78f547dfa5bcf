/*
 * Runs a stored tax procedure over a document's item rows. A static factory fixes the procedure,
 * the item table, the document key column and the material column. Itens reads the document's rows
 * that have a nature (CD_CME) in CD_ITEM order. Calcular then executes the procedure once per row,
 * passing document, item, nature and material.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// Runs the database's tax calculation of a document's item (SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO,
    /// _NOTAS_EMITIDAS, _NOTAS_FATURAMENTO_SERVICOS: document, item, nature and material, as the screens call
    /// them) for one item or all the document's items.
    /// </summary>
    internal class ImpostosDocumento
    {
        private readonly BancoContextoBase _contexto;
        private readonly string _procedimento;
        private readonly string _tabelaItens;
        private readonly string _chave;
        /// <summary>
        /// The column read as the procedure's material argument: service invoice items pass
        /// CD_SERVICO, while the other factories keep CD_MATERIAL.
        /// </summary>
        private readonly string _colunaMaterial;

        public ImpostosDocumento(BancoContextoBase contexto, string procedimento, string tabelaItens, string chave, string colunaMaterial = "CD_MATERIAL")
        {
            _contexto = contexto;
            _procedimento = procedimento;
            _tabelaItens = tabelaItens;
            _chave = chave;
            _colunaMaterial = colunaMaterial;
        }

        public static ImpostosDocumento NotaFaturamento(BancoContextoBase contexto) =>
            new ImpostosDocumento(contexto, "SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO");

        public static ImpostosDocumento NotaFaturamentoServicos(BancoContextoBase contexto) =>
            new ImpostosDocumento(contexto, "SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS", "TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO", "CD_SERVICO");

        public static ImpostosDocumento OutrasNotas(BancoContextoBase contexto) =>
            new ImpostosDocumento(contexto, "SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA");

        /// <summary>The taxes of one item (none when the item or its nature is missing).</summary>
        public void CalcularItem(int codigoDocumento, int codigoItem)
        {
            // Itens filters on this CD_ITEM and a non-null nature, so an item without a nature, or
            // one that does not exist, runs no procedure.
            foreach (var item in Itens(codigoDocumento, codigoItem))
                Calcular(codigoDocumento, item);
        }

        /// <summary>The taxes of every item of the document.</summary>
        public void CalcularDocumento(int codigoDocumento)
        {
            foreach (var item in Itens(codigoDocumento, null))
                Calcular(codigoDocumento, item);
        }

        private void Calcular(int codigoDocumento, ItemDocumento item)
        {
            // The arguments are positional, so their order in the EXEC text (document, item,
            // nature, material) must match the procedure's parameter order.
            _contexto.Executar($"EXEC {_procedimento} @documento, @item, @cme, @material",
                new DataParameter("documento", codigoDocumento), new DataParameter("item", item.Item),
                new DataParameter("cme", item.Cme), new DataParameter("material", item.Material));
        }

        private System.Collections.Generic.List<ItemDocumento> Itens(int codigoDocumento, int? codigoItem)
        {
            // The CD_ITEM filter is added only when codigoItem has a value. The @item parameter is
            // always sent, as 0 when unused, and the SQL then never references it. Example:
            // Itens(10, 3) reads only item 3 of document 10, while Itens(10, null) reads all of
            // document 10's items that have a nature. Table and column names come from the factory
            // strings, not from callers' values.
            return _contexto.Consultar<ItemDocumento>(
                $"SELECT CD_ITEM AS Item, CD_CME AS Cme, {_colunaMaterial} AS Material FROM {_tabelaItens} " +
                $"WHERE {_chave} = @documento AND CD_CME IS NOT NULL" + (codigoItem.HasValue ? " AND CD_ITEM = @item" : "") + " ORDER BY CD_ITEM",
                new DataParameter("documento", codigoDocumento), new DataParameter("item", codigoItem ?? 0)).ToList();
        }

        private class ItemDocumento
        {
            public int Item { get; set; }
            public int Cme { get; set; }
            public long Material { get; set; }
        }
    }
}
