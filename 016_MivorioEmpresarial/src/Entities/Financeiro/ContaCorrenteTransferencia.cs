using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A transfer between two bank/cash accounts (TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS), with the cash register it belongs to.</summary>
    [Table("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")]
    public class ContaCorrenteTransferencia
    {
        [Column("CD_TRANSFERENCIA"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CONTA_CORRENTE_SAIDA")]
        public int? CodigoContaCorrenteSaida { get; set; }

        [Column("CD_CONTA_CORRENTE_ENTRADA")]
        public int? CodigoContaCorrenteEntrada { get; set; }

        /// <summary>The cash-register opening (TBL_FINANCEIRO_HISTORICO_CAIXA) the transfer was made in.</summary>
        [Column("CD_CAIXA")]
        public int? CodigoCaixa { get; set; }
    }
}
