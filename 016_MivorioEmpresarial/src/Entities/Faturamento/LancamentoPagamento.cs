using System;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The header of the document whose payments PagamentoLancamentoServico works on.</summary>
    public class LancamentoPagamento : LancamentoFaturamento
    {
        public OrigemPagamento Origem { get; set; }
        public int? CodigoCarteira { get; set; }
        public decimal ValorTotal { get; set; }
        public DateTime? DataEmissao { get; set; }
    }
}
