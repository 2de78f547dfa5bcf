/*
 * Maps a CNAE row whose key has no identity, so InserirOuAtualizarObjeto updates by the given code
 * and inserts when no row matched.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Federal activity, CNAE (TBL_ATIVIDADE_FEDERAL).</summary>
    [Table("TBL_ATIVIDADE_FEDERAL")]
    public partial class AtividadeFederal
    {
        [Column("CD_ATIVIDADE_FEDERAL"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_CNAE")]
        public string NumeroCnae { get; set; }
    }
}
