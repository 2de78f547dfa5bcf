using System;
using LinqToDB.Mapping;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
{
    /// <summary>
    /// The sales invoice as 026's screens read and write it through the context (TBL_NOTAS_FATURAMENTO; the
    /// column names are those of the BD table class and of 026's own SQL on the table). The header values
    /// it takes from LancamentoFaturamento are mapped here by name.
    /// </summary>
    [Table("TBL_NOTAS_FATURAMENTO")]
    [Column("CD_LANCAMENTO", nameof(Codigo), IsPrimaryKey = true)]
    [Column("CD_EMPRESA", nameof(CodigoEmpresa))]
    [Column("CD_FILIAL", nameof(CodigoFilial))]
    [Column("CD_ENTIDADE", nameof(CodigoEntidade))]
    [Column("CD_FORMA_PAGAMENTO", nameof(CodigoFormaPagamento))]
    public partial class NotaFiscal
    {
        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("CD_STATUS")]
        public EStatusLancamento Status { get; set; }

        [Column("VL_VALOR")]
        public decimal Valor { get; set; }

        [Column("CD_FRETE")]
        public int CodigoFrete { get; set; }

        [Column("CD_CARTEIRA")]
        public int? CodigoCarteira { get; set; }

        [Column("CD_VENDEDOR")]
        public int? CodigoVendedor { get; set; }

        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }

        [Column("DT_COMPETENCIA")]
        public DateTime? DataCompetencia { get; set; }

        [Column("DS_OBSERVACAO")]
        public string Observacao { get; set; }

        [Column("NR_NUMERO_NFSE")]
        public long? NumeroNFSe { get; set; }

        /// <summary>The NFS-e's verification code.</summary>
        [Column("DS_VERIFICACAO_NFSE")]
        public string CodigoVerificador { get; set; }

        /// <summary>The link the issued NFS-e is viewed and printed at.</summary>
        [Column("DS_LINK_IMPRESSAO_RPS_NFSE")]
        public string LinkNfse { get; set; }

        [Column("X_CANCELAMENTO_NFSE")]
        public bool Cancelamento { get; set; }

        /// <summary>The customer's delivery address (its item) the note goes to; 0 for the main address.</summary>
        [Column("NR_ITEM_ENDERECO_ENTREGA_NF")]
        public int CodigoItemEntrega { get; set; }

        [Column("NR_LOTE_NFSE")]
        public string NumeroLote { get; set; }

        [Column("DT_CANCELAMENTO_NFSE")]
        public DateTime? DataCancelamentoNfse { get; set; }
    }
}
