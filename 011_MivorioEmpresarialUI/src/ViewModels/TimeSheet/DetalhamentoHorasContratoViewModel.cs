/*
 * Lists and maintains the hour details of one contract. ConfigurarUserControl reads the contract
 * from the screen parameters, limits the search to that contract, ties the edited object to it and
 * loads the list. Clearing the object ties the new object to the contract again, and every save or
 * delete reloads the list from the service.
 */
using System;
using System.Collections.ObjectModel;
using System.Threading.Tasks;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// The hour details (value of each kind of hours) of the contract open in 026
    /// frm_Contratos_Gestao: the contract's list, and the maintenance of one detail.
    /// </summary>
    public class DetalhamentoHorasContratoViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.ContratoDetalhamentoHoras, Servico.TimeSheet.DetalhamentoHorasContrato>
    {
        private int codigoContrato;

        public DetalhamentoHorasContratoViewModel(ucDetalhamentoHorasContrato userControl) : base(userControl)
        {
        }

        public int codigoEmpresa { get; private set; }

        public int codigoFilial { get; private set; }

        public string entidadeContrato { get; private set; }

        public ObservableCollection<Dominio.Entidades.TimeSheet.ContratoDetalhamentoHoras> detalhamentos { get; private set; } = new ObservableCollection<Dominio.Entidades.TimeSheet.ContratoDetalhamentoHoras>();

        /// <summary>parametros: company, branch, the contract's code and its entity (texts of the contract screen).</summary>
        public override void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params object[] parametros)
        {
            base.ConfigurarUserControl(configuracaoPesquisa, permissoesUsuario, parametros);
            codigoEmpresa = Convert.ToInt32(parametros[0]);
            codigoFilial = Convert.ToInt32(parametros[1]);
            // If the contract text is not a number, TryParse leaves the code at 0, so the filter
            // becomes ID_CONTRATO = 0.
            int.TryParse(Convert.ToString(parametros[2]), out codigoContrato);
            entidadeContrato = Convert.ToString(parametros[3]);

            // The search lists this contract's details only.
            configuracaoPesquisa.filtro = $"ID_CONTRATO = {codigoContrato}";
            // A new detail belongs to this contract from the start.
            objeto.idContrato = codigoContrato;
            CarregarDetalhamentos();
        }

        protected override void LimparObjeto()
        {
            base.LimparObjeto();
            // The base class clears the object first, and the contract code is then set again on
            // the object it leaves.
            objeto.idContrato = codigoContrato;
        }

        protected override void SalvarCallback(Task<bool> resultado)
        {
            base.SalvarCallback(resultado);
            // The list is reloaded after the base class has handled the save result;
            // ExcluirCallback does the same after a delete.
            CarregarDetalhamentos();
        }

        protected override void ExcluirCallback(Task<bool> resultado)
        {
            base.ExcluirCallback(resultado);
            CarregarDetalhamentos();
        }

        /// <summary>A detail needs its kind of hours.</summary>
        protected override bool ContemErros()
        {
            base.ContemErros();
            // The result is true, meaning an error, when the detail has no kind of hours, either
            // null or not positive.
            return objeto.idHorasContrato == null || objeto.idHorasContrato <= 0;
        }

        private void CarregarDetalhamentos()
        {
            // A new collection is created on each load, and null is raised, which by the
            // INotifyPropertyChanged convention marks every property as changed.
            detalhamentos = new ObservableCollection<Dominio.Entidades.TimeSheet.ContratoDetalhamentoHoras>(servico.BuscarPorContrato(codigoContrato));
            OnPropertyChanged(null);
        }
    }
}
