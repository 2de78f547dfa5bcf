using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.Entities.ConfiguracoesEmpresa
{
    /// <summary>
    /// A technical note marked as read by a user (TBL_NOTAS_TECNICAS_LIDAS: CD_ID_NOTA_TECNICA,
    /// X_LEU_NOTA_TECNICA, CD_USUARIO as Notas_Tecnicas writes them; the reading date is
    /// DT_LEITURA_NOTA_TECNICA, after the screen's Dt_Leitura_Nota_Tecnica).
    /// </summary>
    [Table("TBL_NOTAS_TECNICAS_LIDAS")]
    public class NotaTecnicaLida
    {
        [Column("CD_ID_NOTA_TECNICA"), PrimaryKey(1)]
        public string CodigoNotaTecnica { get; set; }

        [Column("CD_USUARIO"), PrimaryKey(2)]
        public int CodigoUsuario { get; set; }

        [Column("X_LEU_NOTA_TECNICA")]
        public bool LeuNotaTecnica { get; set; }

        [Column("DT_LEITURA_NOTA_TECNICA")]
        public DateTime DataLeitura { get; set; }
    }
}
