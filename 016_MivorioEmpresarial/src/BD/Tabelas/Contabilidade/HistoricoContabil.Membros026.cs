using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>What the history adds to an entry's text, as the ledger entry screen reads it (frm_Contabil_Historicos' choices).</summary>
    public partial class HistoricoContabil
    {
        /// <summary>The NFS-e number of the entry's invoice is shown.</summary>
        [Column("X_EXIBIR_NUMERO_NFSE")]
        public bool ExibirNumeroNfse { get; set; }

        /// <summary>The note's remark is appended.</summary>
        [Column("X_COMPLEMENTO_NOTA_FISCAL")]
        public bool ComplementoNotaFiscal { get; set; }

        /// <summary>The daily cash entry's remark is appended.</summary>
        [Column("X_USAR_OBSERVACAO_COMPLEMENTO_LANCAMENTO_DIARIO")]
        public bool UsarObservacaoComplementoLancamentoDiario { get; set; }
    }
}
