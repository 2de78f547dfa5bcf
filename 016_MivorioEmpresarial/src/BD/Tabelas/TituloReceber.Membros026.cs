using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The sale invoice a receivable came from (TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO).</summary>
    public partial class TituloReceber
    {
        [Column("CD_NOTA_FATURAMENTO")]
        public int? CodigoNotaFaturamento { get; set; }
    }
}
