/*
 * Maps apportionment models, whose items sit in TBL_CONTABIL_MODELO_RATEIO_ITENS under the same
 * CD_MODELO. The code is an identity, so the database assigns it on insert.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>An apportionment model (TBL_CONTABIL_MODELO_RATEIO), as the model screen copies it.</summary>
    [Table("TBL_CONTABIL_MODELO_RATEIO")]
    public class ModeloRateio
    {
        [Column("CD_MODELO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("DS_MODELO")]
        public string Descricao { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }
    }
}
