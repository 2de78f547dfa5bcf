/*
 * Totals for one NFS-e: base, rate, ISSQN, withheld and net amounts as strings, tied to the note
 * by the numeric NfseId.
 */
namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    public class ValorTotal
    {
        public string ValorBaseCalculo { get; set; }
        public string PercentualAliquotaAplicacao { get; set; }
        public string ValorISSSQN { get; set; }
        public string ValorTotalRetido { get; set; }
        public string ValorLiqudo { get; set; }

        public long NfseId { get; set; }

    }
}
