using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The document type's columns 026's screens read (its own SQL on TBL_TIPO_DOCUMENTOS).</summary>
    public partial class TipoDocumento
    {
        [Column("CD_TIPO_DEVOLUCAO")]
        public int? CodigoTipoDevolucao { get; set; }

        [Column("DS_TIPODOCUMENTO")]
        public string DescricaoDocumento { get; set; }
    }
}
