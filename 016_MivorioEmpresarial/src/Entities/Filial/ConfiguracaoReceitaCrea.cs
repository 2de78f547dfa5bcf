using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.Entities.Filial
{
    /// <summary>
    /// A block of agronomic prescription numbers of a technician in a branch
    /// (TBL_EMPRESAS_FILIAIS_RECEITAS_CREA, kept by frm_Filial_Receita_Crea): the last number used and
    /// the last number of the block.
    /// </summary>
    [Table("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA")]
    public class ConfiguracaoReceitaCrea
    {
        [Column("CD_RECEITA"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_RESPONSAVEL")]
        public int CodigoResponsavel { get; set; }

        [Column("DS_SERIE")]
        public string Serie { get; set; }

        [Column("NR_ART")]
        public string NumeroArt { get; set; }

        [Column("NR_ULTIMA_RECEITA")]
        public int NumeroUltimaReceita { get; set; }

        /// <summary>Last number of the block; 0 when the block has no end.</summary>
        [Column("NR_ULTIMA_RECEITA_BLOCO")]
        public int NumeroUltimaReceitaBloco { get; set; }

        /// <summary>X_ARTTRT (cmb_ArtTrt index 1): the block is an ART/TRT, which may go past its last number.</summary>
        [Column("X_ARTTRT")]
        public bool ArtTrt { get; set; }

        /// <summary>Month of the block, part of the RS prescription number.</summary>
        [Column("DT_ANO_MES_BLOCO")]
        public DateTime? DataAnoMesBloco { get; set; }
    }
}
