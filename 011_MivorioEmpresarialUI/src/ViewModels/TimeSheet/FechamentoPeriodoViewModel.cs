using System;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// Maintenance of the closed periods of the time sheet (026 frmTimeSheetFechamentoPeriodo) of the
    /// logged company and branch.
    /// </summary>
    public class FechamentoPeriodoViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.FechamentoPeriodo, Servico.TimeSheet.FechamentoPeriodo>
    {
        private int codigoEmpresa;
        private int codigoFilial;

        public FechamentoPeriodoViewModel(ucFechamentoPeriodo userControl) : base(userControl)
        {
        }

        /// <summary>parametros: company and branch.</summary>
        public override void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params object[] parametros)
        {
            base.ConfigurarUserControl(configuracaoPesquisa, permissoesUsuario, parametros);
            objeto.cdEmpresa = codigoEmpresa = Convert.ToInt32(parametros[0]);
            objeto.cdFilial = codigoFilial = Convert.ToInt32(parametros[1]);
            OnPropertyChanged(null);
        }

        protected override void LimparObjeto()
        {
            base.LimparObjeto();
            objeto.cdEmpresa = codigoEmpresa;
            objeto.cdFilial = codigoFilial;
        }

        /// <summary>A period needs both dates, the first not after the last.</summary>
        protected override bool ContemErros()
        {
            base.ContemErros();
            return objeto.dtInicial == null || objeto.dtFinal == null || objeto.dtInicial > objeto.dtFinal;
        }
    }
}
