using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Key of a note referenced by an other note (TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA).</summary>
    [Table("TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA")]
    public partial class OutrasNotasChaveReferencia
    {
        [Column("CD_LANCAMENTO")]
        public int CodigoNota { get; set; }

        [Column("NR_CHAVE_NFE")]
        public string NumeroChaveNfe { get; set; }
    }
}
