using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The purchase item's columns 026 reads (its own SQL on TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS).</summary>
    public partial class NotaCompraItens
    {
        [Column("VL_CUSTO_OPERACAO")]
        public decimal ValorCustoOperacao { get; set; }

        [Column("VL_ICMS_DESONERADO")]
        public decimal? ValorIcmsDesonerado { get; set; }
    }
}
