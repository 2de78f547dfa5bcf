using System;

namespace Mivorio.Empresarial.Entities.Faturamento.NotaCompra
{
    /// <summary>A purchase note (TBL_COMPRAS_NOTAFISCAL_ENTRADA) as the payment-term rules see it.</summary>
    public class NotaCompra : LancamentoFaturamento
    {
        /// <summary>The date the goods entered (DT_ENTRADA).</summary>
        public DateTime? DataEntrada { get; set; }

        /// <summary>The note's total (VL_TOTAL).</summary>
        public decimal Valor { get; set; }

        /// <summary>The note's remark (DS_OBSERVACAO).</summary>
        public string Observacao { get; set; }
    }
}
