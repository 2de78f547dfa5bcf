/*
 * Maps an accounting entry: debit and credit accounts, one amount, the date, history code,
 * complement, document, instalment, the entity and the origin that produced it. Both account codes
 * are nullable, so an entry may carry only one side.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Accounting entry (TBL_CONTABIL_LANCAMENTOS_CTB).</summary>
    [Table("TBL_CONTABIL_LANCAMENTOS_CTB")]
    public partial class LancamentoContabil
    {
        /// <summary>
        /// CD_LANCAMENTO_CTB is the key; CD_LANCAMENTO below is a separate column.
        /// </summary>
        [Column("CD_LANCAMENTO_CTB"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_CONTA_CREDITO")]
        public int? CodigoContaCredito { get; set; }

        [Column("CD_CONTA_DEBITO")]
        public int? CodigoContaDebito { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_HISTORICO")]
        public int CodigoHistorico { get; set; }

        /// <summary>
        /// A long, unlike the int codes around it.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public long CodigoLancamento { get; set; }

        [Column("DS_COMPLEMENTO")]
        public string Complemento { get; set; }

        [Column("DT_LANCAMENTO")]
        public DateTime DataLancamento { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        /// <summary>
        /// Read into the OrigemContabilizacao enum from CD_ORIGEM.
        /// </summary>
        [Column("CD_ORIGEM")]
        public OrigemContabilizacao Origem { get; set; }

        [Column("DS_REFERENTE")]
        public string Referente { get; set; }

        /// <summary>
        /// A single decimal, so both the debit and the credit side of the row carry the same
        /// amount.
        /// </summary>
        [Column("VL_VALOR")]
        public decimal Valor { get; set; }
    }
}
