using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>The status and origin of an other note (TBL_NOTAS_EMITIDAS), as the other-notes screen reads them by the note's code.</summary>
    [Table("TBL_NOTAS_EMITIDAS")]
    public class NotasEmitidas
    {
        [Column("CD_NOTA"), PrimaryKey]
        public int cdNota { get; set; }

        [Column("CD_STATUS")]
        public int? cdStatus { get; set; }

        [Column("CD_STATUS_NFE_RETORNO")]
        public int? cdStatusNfeRetorno { get; set; }

        /// <summary>Where the note came from (2: imported data).</summary>
        [Column("CD_ORIGEM_DADOS")]
        public int? cdOrigemDados { get; set; }
    }
}
