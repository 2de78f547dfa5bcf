using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// Maintenance of the time-sheet histories (026 frmTimeSheetHistorico).
    /// </summary>
    public class HistoricoViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.Historico, Servico.TimeSheet.Historico>
    {
        public HistoricoViewModel(ucHistorico userControl) : base(userControl)
        {
        }

        /// <summary>A history needs its description.</summary>
        protected override bool ContemErros()
        {
            base.ContemErros();
            return string.IsNullOrWhiteSpace(objeto.dsDescricao);
        }
    }
}
