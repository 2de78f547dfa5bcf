using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>A value read by the integration: a receivable's balance, a cheque's amount, a credit limit or a currency rate.</summary>
    public class DadosValorMercos
    {
        [Column("VL_VALOR")]
        public decimal Valor { get; set; }

        [Column("VL_SALDO")]
        public decimal ValorSaldo { get; set; }

        [Column("VL_LIMITE")]
        public decimal ValorLimite { get; set; }

        [Column("VL_COTACAO")]
        public decimal ValorCotacao { get; set; }
    }
}
