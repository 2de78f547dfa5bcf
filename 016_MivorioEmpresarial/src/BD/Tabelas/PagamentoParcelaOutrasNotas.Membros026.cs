using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The instalment's value 026's NFCom import copies to the payable (TBL_NOTAS_EMITIDAS_PARCELAS.VL_PARCELA).</summary>
    public partial class PagamentoParcelaOutrasNotas
    {
        [Column("VL_PARCELA")]
        public decimal Valor { get; set; }
    }
}
