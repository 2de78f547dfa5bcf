using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// A bank-slip agreement (TBL_FINANCEIRO_BOLETOS_CONVENIOS) as the remittance files read it: the bank's
    /// layout (NR_TIPO_BOLETO), where and under which prefix the file is written, the fine settings and the
    /// bank's command codes for a write-off and a due-date change.
    /// </summary>
    [Table("TBL_FINANCEIRO_BOLETOS_CONVENIOS")]
    public class Convenio
    {
        [Column("CD_CONVENIO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_CONVENIO")]
        public string Descricao { get; set; }

        [Column("NR_TIPO_BOLETO")]
        public int? NumeroTipoBoleto { get; set; }

        [Column("DS_CAMINHO_REMESSA")]
        public string DescricaoCaminhoRemessa { get; set; }

        /// <summary>The start of the remittance file's name (required by some banks).</summary>
        [Column("DS_PREFIXO_ARQUIVO_REMESSA")]
        public string PrefixoArquivoRemessa { get; set; }

        [Column("X_MOSTRAR_VALOR_MULTA")]
        public bool MostrarValorMulta { get; set; }

        [Column("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO")]
        public int NumeroDiasCobrarMultaAposVencimento { get; set; }

        [Column("CD_COMANDO_BAIXA")]
        public int? CodigoComandoBaixa { get; set; }

        [Column("CD_COMANDO_ALTERACAO_VENCIMENTO")]
        public int? CodigoComandoAlteracaoVencimento { get; set; }

        /// <summary>The slips of the agreement are issued through the payment gateway (MundiPagg / Pagar.me).</summary>
        [Column("X_BOLETO_MUNDIPAGG")]
        public bool BoletoMundiPagg { get; set; }

        /// <summary>The bank's fee is posted as a discount on the receivable's settlement.</summary>
        [Column("X_LANCAR_TARIFA_EM_DESCONTO_BAIXA_CR")]
        public bool LancarTarifaDescontoBaixaContasReceber { get; set; }
    }
}
