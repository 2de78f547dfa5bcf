using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>A document imported into another note (TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS): the note it belongs to.</summary>
    [Table("TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS")]
    public class OutrasNotasDocumentosImportados
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_NOTA")]
        public int CodigoNota { get; set; }
    }
}
