using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// One opening of a user's cash register (TBL_FINANCEIRO_HISTORICO_CAIXA): open until it has a closing date.
    /// The code, user and dates are the columns 026's cash-history search reads; the two values follow their naming.
    /// </summary>
    [Table("TBL_FINANCEIRO_HISTORICO_CAIXA")]
    public class HistoricoCaixa
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("DT_ABERTURA")]
        public DateTime DataAbertura { get; set; }

        [Column("DT_FECHAMENTO")]
        public DateTime? DataFechamento { get; set; }

        [Column("VL_ABERTURA")]
        public decimal ValorAbertura { get; set; }

        [Column("VL_FECHAMENTO")]
        public decimal ValorFechamento { get; set; }
    }
}
