using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
{
    /// <summary>A service line of a sales invoice (TBL_NOTAS_FATURAMENTO_SERVICOS), as the commission detail screen receives it.</summary>
    [Table("TBL_NOTAS_FATURAMENTO_SERVICOS")]
    public class NotaFiscalServicoItem
    {
        [Column("CD_LANCAMENTO"), PrimaryKey(1)]
        public int CodigoLancamento { get; set; }

        [Column("CD_ITEM"), PrimaryKey(2)]
        public int CodigoItem { get; set; }

        [Column("CD_SERVICO")]
        public int CodigoServico { get; set; }
    }
}
