using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.NotaCompra
{
    /// <summary>
    /// The layout of one grid column a user keeps for a screen (TBL_CONFIGURACOES_PESQUISAS, which
    /// Procedures.ConfigurarExibicaoColunasGrid reads by DS_FORM_PESQUISA, DS_NOME_GRID and CD_CODUSUARIO).
    /// DS_CABECALHO_COLUNA and DS_PROPRIEDADE_COLUNA (the header text and the bound property) are named
    /// here; 026's SQL reads neither.
    /// </summary>
    [Table("TBL_CONFIGURACOES_PESQUISAS")]
    public class ConfiguracaoPesquisa
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CODUSUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("DS_FORM_PESQUISA")]
        public string FormPesquisa { get; set; }

        [Column("DS_NOME_GRID")]
        public string NomeGrid { get; set; }

        /// <summary>Name of the column (DataGridViewColumn.Name).</summary>
        [Column("DS_COLUNA")]
        public string DescricaoColuna { get; set; }

        [Column("DS_CABECALHO_COLUNA")]
        public string ColunaCabecalho { get; set; }

        [Column("DS_PROPRIEDADE_COLUNA")]
        public string ColunaPropriedadeDados { get; set; }

        /// <summary>Number of columns of the grid when the layout was saved.</summary>
        [Column("NR_COLUNAS")]
        public int Colunas { get; set; }

        [Column("CD_INDICE_COLUNA")]
        public int IndiceColuna { get; set; }

        /// <summary>0 keeps the grid's own width.</summary>
        [Column("NR_LARGURA_COLUNA")]
        public int LarguraColuna { get; set; }

        [Column("X_VISIVEL")]
        public bool Visivel { get; set; }
    }
}
