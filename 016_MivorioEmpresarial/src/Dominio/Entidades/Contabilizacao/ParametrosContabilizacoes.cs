using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;

namespace Mivorio.Empresarial.Dominio.Entidades.Contabilizacao
{
    /// <summary>
    /// What one posting to the ledger is made for: the entry (CD_LANCAMENTO), its instalment and item, and the
    /// origin of the posting (a settlement of receivables, of payables ...).
    /// </summary>
    public class ParametrosContabilizacoes
    {
        public int CodigoLancamento { get; set; }

        public int NumeroParcela { get; set; }

        public int CodigoItem { get; set; }

        public OrigemContabilizacao OrigemContabilizacao { get; set; }
    }
}
