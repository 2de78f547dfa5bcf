using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>The operation nature's flags 026's screens read (its own SQL on TBL_CME).</summary>
    public partial class Cme
    {
        [Column("X_ESTOQUE")]
        public bool BoolEstoque { get; set; }

        [Column("X_GERAR_IMPOSTOS_RETIDOS")]
        public bool BoolGerarImpostosRetidos { get; set; }

        [Column("X_ATIVO")]
        public bool BoolAtivo { get; set; }

        /// <summary>The nature is used on sales invoices.</summary>
        [Column("X_FATURAMENTO")]
        public bool BoolFaturamento { get; set; }

        /// <summary>The nature's transaction (1 incoming, 2 outgoing, as frm_CME records it).</summary>
        [Column("CD_TRANSACAO")]
        public int? CodigoTransacao { get; set; }

        /// <summary>The own ICMS is deducted from the ICMS ST value (X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST).</summary>
        [Column("X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST")]
        public bool DeduzirIcms { get; set; }

        [Column("X_ICMS_DESONERADO")]
        public bool IcmsDesonerado { get; set; }

        /// <summary>The nature's description (<see cref="Descricao"/>, DS_CME) under the name the import screens read.</summary>
        [NotColumn]
        public string DescricaoCme => Descricao;
    }
}
