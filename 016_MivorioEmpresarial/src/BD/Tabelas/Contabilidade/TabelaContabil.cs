using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>An accounting table (TBL_CONTABIL_TABELA_CONTABIL), whose name the settlement screens show by its code.</summary>
    [Table("TBL_CONTABIL_TABELA_CONTABIL")]
    public class TabelaContabil
    {
        [Column("CD_TABELA_CONTABIL"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_TABELA_CONTABIL")]
        public string Descricao { get; set; }

        /// <summary>A title's settlement is posted on its own, without the title's other entries.</summary>
        [Column("X_CONTABILIZAR_APENAS_BAIXA")]
        public bool ContabilizarApenasBaixa { get; set; }
    }
}
