namespace Mivorio.Empresarial.Dominio.Entidades.AcertoFinanceiro
{
    /// <summary>A cheque redeemed in a financial settlement: its entry and where the money goes.</summary>
    public class ChequeMovimentacao
    {
        public int CodigoLancamento { get; set; }
        /// <summary>Current account the cheque is deposited into (CD_CONTA_CORRENTE_BAIXA).</summary>
        public int CodigoContaCorrenteEntrada { get; set; }
        /// <summary>History of the settlement (CD_HISTORICO_BAIXA).</summary>
        public int CodigoHistorico { get; set; }
    }

    /// <summary>An amount of a financial settlement kept as the entity's advance (TBL_ENTIDADES_ADIANTAMENTOS).</summary>
    public class LancamentoAdiantamento
    {
        public int CodigoLancamento { get; set; }
        /// <summary>What the advance refers to (DS_REFERENTE).</summary>
        public string Referente { get; set; }
        public decimal ValorSaida { get; set; }
    }
}
