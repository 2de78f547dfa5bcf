using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
{
    /// <summary>A status of the general status list (TBL_STATUS) the documents' status fields are validated against.</summary>
    [Table("TBL_STATUS")]
    public class Status
    {
        [Column("CD_STATUS"), PrimaryKey]
        public int CodigoStatus { get; set; }

        [Column("DS_STATUS")]
        public string DescricaoStatus { get; set; }
    }
}
