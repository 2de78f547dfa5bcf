namespace Mivorio.Empresarial.UI.ViewModels.Financeiro
{
    public partial class ConciliacaoFinanceiraViewModel
    {
        /// <summary>
        /// The cost center of the managerial account chosen for the daily entry (none without an
        /// account).
        /// </summary>
        private void PesquisaCentroCusto(int? codigoContaGerencial)
        {
            CodigoCentroCustoGerarLancamento = servico?.BuscarCentroCustoContaGerencial(codigoContaGerencial);
            OnPropertyChanged(nameof(CodigoCentroCustoGerarLancamento));
        }
    }
}
