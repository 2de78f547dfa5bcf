using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>A sales return as the management panel adds it to its billing table: who, what, where, when and how much.</summary>
    public class DevolucaoFaturamentoPainelGerencial
    {
        public int cdEntidade { get; set; }
        public int cdMaterial { get; set; }
        public int cdEstado { get; set; }
        public int cdCidade { get; set; }
        public int cdTipoPagamento { get; set; }
        public int cdFormaPagamento { get; set; }
        public DateTime dtEmissao { get; set; }
        public decimal vlDevolucao { get; set; }
        public decimal quantidade { get; set; }
    }
}
