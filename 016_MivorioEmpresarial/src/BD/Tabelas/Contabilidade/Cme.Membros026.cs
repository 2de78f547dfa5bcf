using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>The operation nature's flags 026's screens read (its own SQL on TBL_CME).</summary>
    public partial class Cme
    {
        [Column("X_ESTOQUE")]
        public bool BoolEstoque { get; set; }

        [Column("X_GERAR_IMPOSTOS_RETIDOS")]
        public bool BoolGerarImpostosRetidos { get; set; }
    }
}
