using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>
    /// A material's new-vehicle data (TBL_MATERIAIS_VEICULOS_NOVOS: one row per entry CD_LANCAMENTO for the material CD_MATERIAL),
    /// the table of the vehicle data screen (026 names it SysMaterial_Dados_Veiculos_Novos / tbMateriais through Imports aliases).
    /// Only the key, the material and the users/dates are mapped; the screen edits the rest through its recordset.
    /// </summary>
    [Table("TBL_MATERIAIS_VEICULOS_NOVOS")]
    public class MaterialDadosVeiculosNovos
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int CodigoLancamento { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_CHASSI")]
        public string Chassi { get; set; }

        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizacao { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
