using System;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// Maintenance of the kinds of contract hours (026 frmTimeSheetHorasContrato), with the hour
    /// value shown in the branch's decimal places for unit values.
    /// </summary>
    public class HorasContratoViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.HorasContrato, Servico.TimeSheet.HorasContrato>
    {
        public HorasContratoViewModel(ucHorasContrato userControl) : base(userControl)
        {
        }

        public int casasDecimais { get; set; } = 2;

        public string formatoValor => "N" + casasDecimais;

        /// <summary>parametros: the branch's decimal places for unit values.</summary>
        public override void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params object[] parametros)
        {
            base.ConfigurarUserControl(configuracaoPesquisa, permissoesUsuario, parametros);
            if (parametros.Length > 0 && parametros[0] != null)
                casasDecimais = Convert.ToInt32(parametros[0]);
            OnPropertyChanged(null);
        }

        /// <summary>A kind of hours needs its description.</summary>
        protected override bool ContemErros()
        {
            base.ContemErros();
            return string.IsNullOrWhiteSpace(objeto.dsDescricao);
        }
    }
}
