using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Temporarias
{
    /// <summary>A row of the launch import work table (TMP_IMPORTAR_LANCAMENTOS) of a user: the imported document (CD_IMPORTACAO) it belongs to.</summary>
    [Table("TMP_IMPORTAR_LANCAMENTOS")]
    public class ImportarLancamento
    {
        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_IMPORTACAO")]
        public int CodigoImportacao { get; set; }
    }
}
