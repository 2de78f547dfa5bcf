namespace Mivorio.Empresarial.Entities.Faturamento.Orcamento
{
    /// <summary>A quotation (TBL_ORCAMENTOS) as the payment-term rules see it.</summary>
    public class Orcamento : LancamentoFaturamento
    {
        public int CodigoStatusSituacao { get; set; }

        /// <summary>The quotation's number (<see cref="LancamentoFaturamento.Codigo"/>, CD_ORCAMENTO) under the name 026's functions read.</summary>
        public int CodigoOrcamento => Codigo;

        /// <summary>The number of volumes on the quotation (NR_QUANTIDADE), copied to the note it generates.</summary>
        public decimal NumeroQuantidade { get; set; }

        // The totals the instalments of the note generated from the quotation are adjusted by.
        public decimal ValorTotal { get; set; }
        public decimal ValorIpi { get; set; }
        public decimal ValorIcmsSubst { get; set; }
        public decimal ValorOutras { get; set; }
        public decimal ValorFrete { get; set; }
        public decimal ValorDescontoItens { get; set; }
        public decimal ValorDescontoServicos { get; set; }

        /// <summary>The SELECT (without WHERE) whose aliases fill this class.</summary>
        public static string ObterSQL()
        {
            return "SELECT CD_ORCAMENTO AS Codigo, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, CD_FORMA_PAGAMENTO AS CodigoFormaPagamento, " +
                   "ISNULL(VL_TOTAL, 0) AS ValorTotal, ISNULL(VL_IPI, 0) AS ValorIpi, ISNULL(VL_ICMS_SUBST, 0) AS ValorIcmsSubst, ISNULL(VL_OUTRAS, 0) AS ValorOutras, " +
                   "ISNULL(VL_FRETE, 0) AS ValorFrete, ISNULL(VL_DESCONTO, 0) AS ValorDesconto, ISNULL(VL_DESCONTO_ITENS, 0) AS ValorDescontoItens, " +
                   "ISNULL(VL_DESCONTO_SERVICOS, 0) AS ValorDescontoServicos FROM TBL_ORCAMENTOS";
        }
    }
}
