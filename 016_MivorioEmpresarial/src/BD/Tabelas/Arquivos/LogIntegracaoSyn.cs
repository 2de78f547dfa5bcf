/*
 * Maps one row of the Syn integration log to linq2db through its column attributes, so the data
 * context reads and writes it like any other table class.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas.Arquivos
{
    /// <summary>Log of the entries sent to Syn (TBL_LOG_INTEGRACAO_SYN).</summary>
    [Table("TBL_LOG_INTEGRACAO_SYN")]
    public partial class LogIntegracaoSyn
    {
        /// <summary>
        /// The key is an identity: while Codigo is 0, InserirOuAtualizarObjeto inserts the row and
        /// writes the identity the database returns back into it; otherwise it updates by Codigo.
        /// </summary>
        [Column("CD_LOG_INTEGRACAO_SYN"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_LANCAMENTO")]
        public long? CodigoLancamento { get; set; }

        [Column("CD_ORIGEM_CONTABIL")]
        public int? CodigoOrigemContabil { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }

        [Column("DS_ORIGEM_FISCAL")]
        public string DescricaoOrigemFiscal { get; set; }

        [Column("DS_ORIGEM_TABELA")]
        public string DescricaoOrigemTabela { get; set; }

        [Column("CD_ID_INTEGRACAO_SYN")]
        public int? IdIntegracaoSyn { get; set; }

        [Column("NR_DOCUMENTO")]
        public long? NumeroDocumento { get; set; }

        [Column("NR_SERIE")]
        public int? NumeroSerie { get; set; }
    }
}
