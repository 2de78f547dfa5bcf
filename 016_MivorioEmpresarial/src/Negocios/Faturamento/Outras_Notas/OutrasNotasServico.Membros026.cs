/*
 * Runs SQL jobs on the issued notes and their items, each one a standalone step called by the
 * screens. They cover closing the gap in a receipt's rated discount, spreading a complementary
 * note's value over the complemented items' cost and recalculating warehouse balances, and linking
 * purchase-order items to note items before setting the orders' status. They also recalculate item
 * taxes before the note's totals, build a transfer note from a quote, list weapons still lacking
 * registration, and set an item's relieved ICMS ST. Writes go through Contexto and reads through
 * ComContexto; the private classes only receive query rows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Estoque;
using Mivorio.Empresarial.Negocios.Compras;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
{
    /// <summary>The other notes' (TBL_NOTAS_EMITIDAS, TBL_NOTAS_EMITIDAS_ITENS) jobs 026's screens hand on.</summary>
    public partial class OutrasNotasServico
    {
        /// <summary>
        /// Runs the action on the service's own context when it has one; otherwise it opens a new
        /// BancoContexto just for this call.
        /// </summary>
        private T ComContexto<T>(Func<BancoContextoBase, T> acao)
        {
            if (_contexto != null)
                return acao(_contexto);
            // The new context is disposed as soon as the action returns, so the action must fully
            // read its results (ToList) before returning.
            using (var contexto = new BancoContexto())
                return acao(contexto);
        }

        /// <summary>Puts on the note's largest item what the items' rated discounts (VL_DESCONTO_RATEADO) miss of the receipt's discount (TBL_PDV.VL_DESCONTO).</summary>
        public void AjustarDescontoRateado(long codigoNota, int codigoPdv)
        {
            // Adds the difference between the receipt's discount and the sum of the items' rated
            // discounts to the item with the largest VL_TOTAL. For example, a receipt discount of
            // 10.00 whose items sum 9.99 puts +0.01 on that item. When there is no TBL_PDV row,
            // ISNULL counts the receipt discount as 0.
            Contexto(c => c.Execute(
                "UPDATE TOP (1) I SET VL_DESCONTO_RATEADO = ISNULL(I.VL_DESCONTO_RATEADO, 0) + (ISNULL((SELECT VL_DESCONTO FROM TBL_PDV WHERE CD_PDV = @pdv), 0) - " +
                "ISNULL((SELECT SUM(VL_DESCONTO_RATEADO) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota), 0)) FROM TBL_NOTAS_EMITIDAS_ITENS I " +
                "WHERE I.CD_NOTA = @nota AND I.CD_ITEM = (SELECT TOP 1 CD_ITEM FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota ORDER BY VL_TOTAL DESC)",
                new DataParameter("pdv", codigoPdv), new DataParameter("nota", codigoNota)));
        }

        /// <summary>
        /// Adds (or, on cancelling, takes off) the complementary note's value to the complemented note's items' cost (VL_CUSTO_COMPLEMENTAR),
        /// shared by the items' totals, and recalculates its materials' warehouse balances in the branch (SP_CALCULA_ESTOQUE_ALMOXARIFADO).
        /// </summary>
        public void AtualizarCustosNotaComplementar(int codigoNotaComplementada, decimal valor, DadosProcedureParametrosCalculaEstoque dados, bool cancelamento)
        {
            // On cancelling, the same share is applied with a negative sign, which takes off what
            // an earlier call added.
            var sinal = cancelamento ? -1m : 1m;
            Contexto(c =>
            {
                // Each item gets valor × its VL_TOTAL / the note's total, rounded to 2 places. For
                // example, 100.00 over items of 300 and 700 gives 30.00 and 70.00. Three equal
                // items get 33.33 each, so the shares can differ from valor by the rounding.
                // NULLIF keeps a zero note total from dividing by zero.
                c.Execute("UPDATE I SET VL_CUSTO_COMPLEMENTAR = ISNULL(I.VL_CUSTO_COMPLEMENTAR, 0) + ROUND(@valor * I.VL_TOTAL / NULLIF(T.TOTAL, 0), 2) FROM TBL_NOTAS_EMITIDAS_ITENS I " +
                    "CROSS JOIN (SELECT SUM(VL_TOTAL) AS TOTAL FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota) T WHERE I.CD_NOTA = @nota",
                    new DataParameter("valor", sinal * valor), new DataParameter("nota", codigoNotaComplementada));
                // Collects every warehouse and material pair of the branch for the note's
                // materials. ToList reads them all before the procedure runs for each pair on the
                // same context.
                foreach (var saldo in c.Query<SaldoMaterial>("SELECT DISTINCT A.CD_ALMOXARIFADO AS Codigo, A.CD_MATERIAL AS CodigoMaterial FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO A " +
                    "WHERE A.CD_FILIAL = @filial AND A.CD_MATERIAL IN (SELECT CD_MATERIAL FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota)",
                    new DataParameter("filial", dados.CD_FILIAL), new DataParameter("nota", codigoNotaComplementada)).ToList())
                    c.Execute("EXEC DBO.SP_CALCULA_ESTOQUE_ALMOXARIFADO @almoxarifado, @material", new DataParameter("almoxarifado", saldo.Codigo), new DataParameter("material", saldo.CodigoMaterial));
            });
        }

        /// <summary>The items of the purchase orders (the same as CompraServico's).</summary>
        public List<OrdemCompraItem> BuscarItensOrdensCompra(List<int> codigosOrdensCompra)
        {
            // The text from CompraServico.ListaCodigos is appended straight to the shared items
            // query, and the ordering is added after it.
            return ComContexto(c => c.Query<OrdemCompraItem>(CompraServico.SqlItensOrdens + CompraServico.ListaCodigos(codigosOrdensCompra) + " ORDER BY CD_ORDEM_COMPRA, CD_ITEM").ToList());
        }

        /// <summary>
        /// Links the note's items to the orders' items of the same material (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS, the open quantity,
        /// at most the note item's) and sets each order finished, or partially finished when consumed partially with balance left.
        /// </summary>
        public void ConsumirOrdensCompraEmNotas(int codigoNota, List<int> codigosOrdensCompra, bool consumirParcialmente, object lancamentosTemporarios)
        {
            Contexto(c =>
            {
                foreach (var item in BuscarItensOrdensCompra(codigosOrdensCompra))
                {
                    // Quantity of this order item already invoiced, across every note.
                    var faturado = c.Query<decimal?>("SELECT SUM(NR_QUANTIDADE_FATURADA) FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS WHERE CD_ORDEM_COMPRA = @ordem AND CD_ITEM = @item",
                        new DataParameter("ordem", item.CodigoOrdemCompra), new DataParameter("item", item.CodigoItem)).FirstOrDefault() ?? 0m;
                    // The link points at the note's first item (lowest CD_ITEM) with the same
                    // material.
                    var itemNota = c.Query<int?>("SELECT TOP 1 CD_ITEM FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota AND CD_MATERIAL = @material ORDER BY CD_ITEM",
                        new DataParameter("nota", codigoNota), new DataParameter("material", item.CodigoMercadoria)).FirstOrDefault();
                    // The note's quantity of that material, summed over all its items.
                    var quantidadeNota = c.Query<decimal?>("SELECT SUM(NR_QUANTIDADE) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota AND CD_MATERIAL = @material",
                        new DataParameter("nota", codigoNota), new DataParameter("material", item.CodigoMercadoria)).FirstOrDefault() ?? 0m;
                    // Links what is still open on the order item, capped by the note's quantity.
                    // For example, an order item of 10 with 4 already invoiced, on a note carrying
                    // 8, links min(6, 8) = 6.
                    var quantidade = Math.Min(item.Quantidade - faturado, quantidadeNota);
                    // Skipped when the material is not on the note, or when nothing is left open.
                    if (itemNota == null || quantidade <= 0)
                        continue;
                    c.Execute("INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS (CD_ORDEM_COMPRA, CD_ITEM, CD_NOTA, CD_ITEM_NOTA, NR_QUANTIDADE_FATURADA) VALUES (@ordem, @item, @nota, @itemNota, @quantidade)",
                        new DataParameter("ordem", item.CodigoOrdemCompra), new DataParameter("item", item.CodigoItem), new DataParameter("nota", codigoNota),
                        new DataParameter("itemNota", itemNota), new DataParameter("quantidade", quantidade));
                }
                // Runs after every link is written, so each order's balance includes this note's
                // links.
                foreach (var ordem in codigosOrdensCompra)
                {
                    // The order's balance is the sum over its items of quantity less invoiced. For
                    // example, items of 10 and 5 with 10 and 3 invoiced leave 2.
                    var saldo = c.Query<decimal?>(
                        "SELECT SUM(I.NR_QUANTIDADE - ISNULL((SELECT SUM(V.NR_QUANTIDADE_FATURADA) FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS V WHERE V.CD_ORDEM_COMPRA = I.CD_ORDEM_COMPRA AND V.CD_ITEM = I.CD_ITEM), 0)) " +
                        "FROM TBL_COMPRAS_ORDEM_COMPRA_ITENS I WHERE I.CD_ORDEM_COMPRA = @ordem", new DataParameter("ordem", ordem)).FirstOrDefault() ?? 0m;
                    // Without consumirParcialmente an order is set Finalizado even when it still
                    // has a balance.
                    c.Execute("UPDATE TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = @status WHERE CD_ORDEM_COMPRA = @ordem",
                        new DataParameter("status", consumirParcialmente && saldo > 0 ? (int)EStatusLancamento.FinalizadoParcial : (int)EStatusLancamento.Finalizado), new DataParameter("ordem", ordem));
                }
            });
        }

        /// <summary>Recalculates the imported note's taxes with the note's CME and its totals (SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS per item, SP_TOTAL_NOTAS_EMITIDAS).</summary>
        public void GravarValorTotalOutrasNotasImportacao(int codigoNota, int codigoCme)
        {
            Contexto(c =>
            {
                // Each item's taxes are recalculated with the CME passed in, replacing the item's
                // own. ToList reads the items before any procedure runs.
                foreach (var item in c.Query<ItemNota>("SELECT CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMaterial FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota", new DataParameter("nota", codigoNota)).ToList())
                    c.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS @nota, @item, @cme, @material",
                        new DataParameter("nota", codigoNota), new DataParameter("item", item.CodigoItem), new DataParameter("cme", codigoCme), new DataParameter("material", item.CodigoMaterial));
                // Totals are computed after every item's taxes, so they add up the recalculated
                // values.
                c.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS @nota", new DataParameter("nota", codigoNota));
            });
        }

        /// <summary>
        /// The transfer note (TBL_NOTAS_EMITIDAS) from the budgets' transfer branch (TBL_CONFIGURACOES_ORCAMENTOS.CD_FILIAL_ORIGEM_TRANSFERENCIA) to the
        /// budget's branch, with the budget's items, when the company sets such a branch and it is not the budget's; the codes of the notes made.
        /// </summary>
        public List<int> GerarAutomaticamenteNotaTransferenciaPorOrcamento(int codigoOrcamento)
        {
            return ComContexto(c =>
            {
                var codigos = new List<int>();
                // The INNER JOIN gives no row when the quote's company has no
                // TBL_CONFIGURACOES_ORCAMENTOS row. The entity is the entity of the quote's
                // branch, which receives the transfer.
                var orcamento = c.Query<OrcamentoTransferencia>(
                    "SELECT O.CD_EMPRESA AS CodigoEmpresa, O.CD_FILIAL AS CodigoFilial, C.CD_FILIAL_ORIGEM_TRANSFERENCIA AS FilialOrigem, C.CD_CME_TRANSFERENCIA AS CodigoCme, " +
                    "(SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = O.CD_FILIAL) AS CodigoEntidadeFilial " +
                    "FROM TBL_ORCAMENTOS O INNER JOIN TBL_CONFIGURACOES_ORCAMENTOS C ON C.CD_EMPRESA = O.CD_EMPRESA WHERE O.CD_ORCAMENTO = @orcamento",
                    new DataParameter("orcamento", codigoOrcamento)).FirstOrDefault();
                // Returns an empty list when there is no quote or configuration, no transfer
                // branch, or when the transfer branch is the quote's own branch.
                if (orcamento?.FilialOrigem == null || orcamento.FilialOrigem == orcamento.CodigoFilial)
                    return codigos;

                // The note is issued by the transfer branch and created EmAberto. SCOPE_IDENTITY
                // in the same batch returns its new CD_NOTA.
                var codigo = c.Query<int>("INSERT INTO TBL_NOTAS_EMITIDAS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_STATUS, DT_EMISSAO, DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS) " +
                    "VALUES (@empresa, @filial, @entidade, @status, GETDATE(), GETDATE(), GETDATE(), GETDATE(), @obs); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                    new DataParameter("empresa", orcamento.CodigoEmpresa), new DataParameter("filial", orcamento.FilialOrigem), new DataParameter("entidade", orcamento.CodigoEntidadeFilial),
                    new DataParameter("status", (int)EStatusLancamento.EmAberto), new DataParameter("obs", $"Transferência do orçamento {codigoOrcamento}")).First();
                // Copies the quote's items with their own CD_ITEM numbers and values, all under
                // the configured transfer CME.
                c.Execute("INSERT INTO TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_MATERIAL, CD_CME, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO) " +
                    "SELECT @nota, CD_ITEM, CD_MATERIAL, @cme, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, GETDATE(), GETDATE() FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = @orcamento",
                    new DataParameter("nota", codigo), new DataParameter("cme", orcamento.CodigoCme), new DataParameter("orcamento", codigoOrcamento));
                c.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS @nota", new DataParameter("nota", codigo));
                codigos.Add(codigo);
                // The list holds at most one code.
                return codigos;
            });
        }

        /// <summary>
        /// The message for the note's weapons (CD_CONTROLE_ARMAMENTO 1) whose entity has no weapon registration (TBL_REGISTRO_ARMAMENTO) yet;
        /// empty when none is pending.
        /// </summary>
        public string RetornaMensagemRegistroPendente(string tipoDocumento, string codigoNota)
        {
            // A note code that is not an integer yields no message.
            if (!int.TryParse(codigoNota, out var nota))
                return "";
            // Each pending weapon becomes "code - description". A material appears once for each
            // note item it has.
            var pendentes = ComContexto(c => c.Query<string>(
                "SELECT CONVERT(VARCHAR, I.CD_MATERIAL) + ' - ' + M.DS_MATERIAL FROM TBL_NOTAS_EMITIDAS_ITENS I INNER JOIN TBL_NOTAS_EMITIDAS N ON N.CD_NOTA = I.CD_NOTA " +
                "INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = @nota AND M.CD_CONTROLE_ARMAMENTO = 1 " +
                "AND NOT EXISTS (SELECT 1 FROM TBL_REGISTRO_ARMAMENTO A WHERE A.CD_CLIENTE = N.CD_ENTIDADE AND A.CD_MATERIAL = I.CD_MATERIAL)",
                new DataParameter("nota", nota)).ToList());
            // Lists the pending weapons one per line under a header line.
            return pendentes.Count == 0 ? "" : "Registro de armamento pendente para:" + Environment.NewLine + string.Join(Environment.NewLine, pendentes);
        }

        /// <summary>The item's relieved ICMS ST (VL_ICMS_ST_DESONERADO): its ICMS ST when its CME deducts relieved ICMS (X_DEDUZIR_ICMS_DESONERADO), else 0.</summary>
        public void RecalcularDesoneradoIcmsSt(int codigoNota, int codigoItem)
        {
            // The LEFT JOIN keeps items whose CME has no TBL_CME row; for them the value is 0.
            Contexto(c => c.Execute(
                "UPDATE I SET VL_ICMS_ST_DESONERADO = CASE WHEN ISNULL(C.X_DEDUZIR_ICMS_DESONERADO, 0) = 1 THEN ISNULL(I.VL_ICMS_SUBST, 0) ELSE 0 END " +
                "FROM TBL_NOTAS_EMITIDAS_ITENS I LEFT JOIN TBL_CME C ON C.CD_CME = I.CD_CME WHERE I.CD_NOTA = @nota AND I.CD_ITEM = @item",
                new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem)));
        }

        /// <summary>
        /// Codigo holds the warehouse (CD_ALMOXARIFADO) and CodigoMaterial the material, passed in
        /// that order to SP_CALCULA_ESTOQUE_ALMOXARIFADO.
        /// </summary>
        private class SaldoMaterial
        {
            public long Codigo { get; set; }
            public long CodigoMaterial { get; set; }
        }

        private class ItemNota
        {
            public int CodigoItem { get; set; }
            public int CodigoMaterial { get; set; }
        }

        /// <summary>
        /// The configuration columns can be NULL. FilialOrigem NULL means the company makes no
        /// transfer notes.
        /// </summary>
        private class OrcamentoTransferencia
        {
            public int CodigoEmpresa { get; set; }
            public int CodigoFilial { get; set; }
            public int? FilialOrigem { get; set; }
            public int? CodigoCme { get; set; }
            public int? CodigoEntidadeFilial { get; set; }
        }
    }
}
