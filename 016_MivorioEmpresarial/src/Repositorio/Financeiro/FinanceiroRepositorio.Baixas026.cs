/*
 * Maps the cash-register column (CD_CAIXA) of receivable settlements, payable settlements and
 * payable instalments, and maps a purchase order's financial projection. It also adds lookups,
 * each opening its own BancoContexto and returning the first match or null. Both settlement
 * lookups return the shared ITituloBaixa, so a caller can read or set CodigoCaixa on either kind
 * the same way. AtualizarEntidade then writes such a row back by its mapped key, CD_ID.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Financeiro;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>A title settlement (receivable or payable) whose cash-register opening the settlement screens set.</summary>
    public interface ITituloBaixa
    {
        /// <summary>
        /// The settlement row's own identity (CD_ID), not the entry code of the title it settles.
        /// </summary>
        int Codigo { get; set; }
        /// <summary>
        /// Nullable, so a settlement with no cash register keeps CD_CAIXA as NULL.
        /// </summary>
        int? CodigoCaixa { get; set; }
    }

    /// <summary>A receivable settlement (TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS) by its own identifier, with its cash-register opening.</summary>
    [Table("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")]
    public class TituloAReceberBaixaCaixa : ITituloBaixa
    {
        /// <summary>
        /// Identity: on insert the database assigns CD_ID, and the lookups below match on it.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CAIXA")]
        public int? CodigoCaixa { get; set; }
    }

    /// <summary>A payable settlement (TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS) by its own identifier, with its cash-register opening.</summary>
    [Table("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS")]
    public class TituloAPagarBaixaCaixa : ITituloBaixa
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CAIXA")]
        public int? CodigoCaixa { get; set; }
    }

    /// <summary>A payable instalment (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS) by its own identifier, with its cash-register opening.</summary>
    [Table("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")]
    public class TituloAPagarParcelaCaixa
    {
        /// <summary>
        /// The instalment's own CD_ID, distinct from the payable's CD_LANCAMENTO below.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        /// <summary>
        /// Links the instalment to its payable; ObterTodasParcelasTituloAPagar filters on this
        /// column.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("CD_CAIXA")]
        public int? CodigoCaixa { get; set; }
    }

    /// <summary>A financial projection (TBL_FINANCEIRO_PROJECOES) of a purchase order.</summary>
    [Table("TBL_FINANCEIRO_PROJECOES")]
    public class ProjecaoFinanceiraOrdemCompra
    {
        /// <summary>
        /// The projection is keyed by CD_LANCAMENTO, but BuscarDadosProjecaoPorCodigoOrdemCompra
        /// searches it by CD_ORDEM_COMPRA.
        /// </summary>
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        /// <summary>
        /// Nullable; a projection with no purchase order never matches the lookup, since NULL
        /// equals no code in SQL.
        /// </summary>
        [Column("CD_ORDEM_COMPRA")]
        public int? CodigoOrdemCompra { get; set; }
    }

    public partial class FinanceiroRepositorio
    {
        /// <summary>
        /// CD_ID is the key, so FirstOrDefault yields the single settlement or null.
        /// </summary>
        public ITituloBaixa ObterTituloAReceberBaixa(int codigoBaixa)
        {
            // FirstOrDefault runs the query before the context is disposed, so the returned row is
            // fully read.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloAReceberBaixaCaixa>().FirstOrDefault(b => b.Codigo == codigoBaixa);
        }

        public ITituloBaixa ObterTituloAPagarBaixa(int codigoBaixa)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloAPagarBaixaCaixa>().FirstOrDefault(b => b.Codigo == codigoBaixa);
        }

        /// <summary>The supplier's ledger account (TBL_ENTIDADES.CD_CONTA_CONTABIL) of the payable; 0 when none.</summary>
        public int ObterCodigoContaContabilFornecedor(int codigoLancamento)
        {
            // Reading int? turns both cases into null and then 0: no row (payable or supplier
            // missing) and a NULL account. For example, a supplier without CD_CONTA_CONTABIL gives
            // 0.
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT E.CD_CONTA_CONTABIL FROM TBL_FINANCEIRO_TITULOS_APAGAR T INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = T.CD_FORNECEDOR WHERE T.CD_LANCAMENTO = @lancamento",
                    new DataParameter("lancamento", codigoLancamento)).FirstOrDefault() ?? 0;
        }

        /// <summary>The daily entry (with its current account and cash register), or null.</summary>
        public LancamentoDiario ObterContaCorrenteLancamentoDiario(int codigoLancamento)
        {
            // Same lookup as ObterLancamentoDiario: the daily entry by its code, or null.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<LancamentoDiario>().FirstOrDefault(l => l.Codigo == codigoLancamento);
        }

        public BandeiraCartao BuscarBandeiraPorCodigo(int codigoBandeira)
        {
            // Returns null when no card brand has this code.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<BandeiraCartao>().FirstOrDefault(b => b.Codigo == codigoBandeira);
        }

        public List<TituloAPagarParcelaCaixa> ObterTodasParcelasTituloAPagar(int codigoLancamento)
        {
            // Sorted by instalment number, 1, 2, 3 and so on; the list is empty when the payable
            // has no instalments.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<TituloAPagarParcelaCaixa>().Where(p => p.CodigoLancamento == codigoLancamento).OrderBy(p => p.NumeroParcela).ToList();
        }

        /// <summary>The purchase order's financial projection, or null.</summary>
        public ProjecaoFinanceiraOrdemCompra BuscarDadosProjecaoPorCodigoOrdemCompra(int codigoOrdemCompra)
        {
            // Returns null when the purchase order has no projection.
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ProjecaoFinanceiraOrdemCompra>().FirstOrDefault(p => p.CodigoOrdemCompra == codigoOrdemCompra);
        }
    }
}
