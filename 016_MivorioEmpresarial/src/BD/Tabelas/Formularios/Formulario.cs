using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Formularios
{
    /// <summary>A screen of the program (TBL_FORMULARIOS): its form name and the report layout file it prints with.</summary>
    [Table("TBL_FORMULARIOS")]
    public class Formulario
    {
        [Column("CD_FORMULARIO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_NOMEFORM")]
        public string DescricaoNomeForm { get; set; }

        [Column("DS_NOME_RELATORIO")]
        public string DescricaoNomeRelatorio { get; set; }
    }
}
