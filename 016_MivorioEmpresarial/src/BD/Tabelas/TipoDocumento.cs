/*
 * Maps the document type table's key, operation and issue-form columns with linq2db; the other
 * partial files of the same class add the remaining flags and columns.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Document type (TBL_TIPO_DOCUMENTOS).</summary>
    [Table("TBL_TIPO_DOCUMENTOS")]
    public partial class TipoDocumento
    {
        /// <summary>
        /// The class's only primary key column.
        /// </summary>
        [Column("CD_TIPO_DOCUMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_OPERACAO")]
        public int CodigoOperacao { get; set; }

        [Column("NR_FORMA_EMISSAO")]
        public int NumeroFormaEmissao { get; set; }
    }
}
