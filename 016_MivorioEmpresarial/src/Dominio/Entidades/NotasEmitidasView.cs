using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// Another note as its view reads it (SEL_NOTAS_EMITIDAS): the note, and for a return the sales invoice it was
    /// imported from or the note it refers to.
    /// </summary>
    [Table("SEL_NOTAS_EMITIDAS")]
    public class NotasEmitidasView
    {
        [Column("CD_NOTA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_NOTA_FATURAMENTO_IMPORTADA")]
        public int? CodigoNotaFaturamentoImportada { get; set; }

        [Column("CD_NOTA_REFERENCIADA")]
        public int? CodigoNotaReferencia { get; set; }
    }
}
