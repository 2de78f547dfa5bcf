using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.OutrasNotas
{
    /// <summary>
    /// An export (drawback) line of an item of another note (TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO,
    /// frm_Outras_Notas_Itens_Exportacao_Draw): per item CD_ITEM_NF of CD_NOTA the key of the exported NF-e
    /// and the quantity exported.
    /// </summary>
    [Table("TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO")]
    public class OutrasNotasItemExportacao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_NOTA")]
        public int CodigoNota { get; set; }

        [Column("CD_ITEM_NF")]
        public int CodigoItemNf { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("NR_DRAW")]
        public string NumeroDraw { get; set; }

        [Column("NR_NRE")]
        public string NumeroNre { get; set; }

        [Column("NR_CHNFE")]
        public string NumeroChNfe { get; set; }

        [Column("NR_QUANTIDADE_EXPORTACAO")]
        public decimal NumeroQuantidadeExportacao { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAt { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }
    }
}
