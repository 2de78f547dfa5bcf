/*
 * Adds audit columns, a free-text note, and the product and unit descriptions to the counted
 * serial-number row. All are nullable, so rows written without them still read back.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque
{
    /// <summary>The note and audit columns 026's serial-number count screen writes and reads back (TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE).</summary>
    public partial class ContagemEstoqueItemNumeroSerie
    {
        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizou { get; set; }

        [Column("DS_OBS")]
        public string DescricaoObs { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }

        /// <summary>
        /// The product and unit descriptions are stored on the serial-number row itself, next to
        /// the product code.
        /// </summary>
        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidade { get; set; }
    }
}
