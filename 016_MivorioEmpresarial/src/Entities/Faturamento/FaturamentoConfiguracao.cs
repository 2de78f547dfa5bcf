using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>Invoicing settings of a branch (TBL_NOTAS_FATURAMENTO_CONFIGURACOES), as frm_Notas_Faturamento_Configuracoes saves them.</summary>
    [Table("TBL_NOTAS_FATURAMENTO_CONFIGURACOES")]
    public partial class FaturamentoConfiguracao
    {
        [Column("CD_EMPRESA"), PrimaryKey(1)]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(2)]
        public int CodigoFilial { get; set; }

        /// <summary>Freight type suggested on a new invoice.</summary>
        [Column("CD_FRETE")]
        public int? CodigoFrete { get; set; }

        [Column("X_TRANSMITIR_NFE_AUTOMATICAMENTE_APOS_PAGAMENTO")]
        public bool TransmitirNfeAutomaticamenteAposPagamento { get; set; }

        /// <summary>Contracts may be invoiced with an out-of-date currency quotation.</summary>
        [Column("X_FATURAR_CONTRATO_COTACAO_DESATUALIZADA")]
        public bool FaturarContratoCotacaoDesatualizada { get; set; }

        /// <summary>Contract services are listed only when not yet invoiced in the month.</summary>
        [Column("X_SERVICO_SEM_FATURAMENTO_MES")]
        public bool ServicoSemFaturamentoMes { get; set; }
    }
}
