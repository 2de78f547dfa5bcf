namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A bank account or cash register (TBL_FINANCEIRO_CONTA_CORRENTE).</summary>
    public class ContaCorrente
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
        public int? CodigoEntidade { get; set; }

        /// <summary>The account's bank (CD_BACEN).</summary>
        public int CodigoBacen { get; set; }

        /// <summary>The daily interest percentage a bank slip of the account charges (PR_JUROS_BOLETO).</summary>
        public decimal PorcentagemJurosBoleto { get; set; }

        /// <summary>Days before due date a bank slip of the account still has its discount (NR_DIAS_DESCONTO_BOLETO).</summary>
        public int NumeroDiasDescontoBoleto { get; set; }
    }
}
