/*
 * Timesheet entry screen built on BaseViewModel with a Timesheet service. ConfigurarUserControl
 * runs first: it stores the company, branch and employee codes from parametros, and LimparObjeto,
 * Salvar and ToggleFuncionario later read them. The selection commands for contract, hours detail
 * and history take the chosen item or null. They fill the entity, build filter strings for other
 * searches and set the billing flag and whether it can be edited. The menu actions switch between
 * search, new and edit modes. Salvar checks permissions and the closed period, saves on a
 * background task and returns to search mode in SalvarCallback on the UI thread.
 */
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Dominio.Entidades.TimeSheet;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet;
using Mivorio.Empresarial.Enumerador;
using Mivorio.Empresarial.Repositorio;
using Mivorio.Empresarial.Servico;
using Mivorio.Empresarial.UI.Resources.Helpers;
using Mivorio.Empresarial.UI.Views.TimeSheet;
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Input;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    public class TimeSheetViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.TimeSheet, Servico.TimeSheet.Timesheet>
    {
        #region Variáveis

        /// <summary>
        /// Company code from parametros[0]. When it and codigoFilial are both zero, the
        /// registration data is hidden, and with no permission object Salvar takes its first
        /// branch.
        /// </summary>
        private int codigoEmpresa;

        /// <summary>
        /// Branch code from parametros[1], copied into each new entity by LimparObjeto.
        /// </summary>
        private int codigoFilial;

        /// <summary>
        /// Employee code from parametros[2], stored only when positive. While it is above zero, the
        /// employee field stays locked and every cleared entity gets this employee.
        /// </summary>
        private int codigoFuncionario;

        /// <summary>
        /// Entity code of the selected contract, reset to zero when the contract selection is
        /// cleared.
        /// </summary>
        private int codigoEntidadeContrato;

        #endregion Variáveis

        #region Construtores

        /// <summary>
        /// Método construtor
        /// </summary>
        /// <param name="userControl"></param>
        public TimeSheetViewModel(ucTimeSheet userControl) : base(userControl)
        {
            // Item order matters: index 0 is "Não" and index 1 is "Sim", which matches the
            // int-to-bool conversion in indiceComplemento and indiceFaturar.
            itensCombobox = new ObservableCollection<object>();
            itensCombobox.Add(new { Nome = "Não" });
            itensCombobox.Add(new { Nome = "Sim" });

            // These setters write into objeto, so the base constructor must already have created
            // it. The defaults are no complement and bill the hours.
            indiceComplemento = 0;
            indiceFaturar = 1;
            dsComplementarVisibility = Visibility.Collapsed;
        }

        #endregion Construtores

        #region Propriedades

        public ObservableCollection<object> itensCombobox { get; set; }

        public Visibility dsComplementarVisibility { get; set; }

        /// <summary>
        /// Filter text set from the selected contract's foreign flag, empty in search mode or when
        /// no contract is selected.
        /// </summary>
        public string whereHistorico { get; set; }

        /// <summary>
        /// Built from the selected contract: for cdContrato 15 with registered hours it becomes
        /// "15-", and otherwise it is empty.
        /// </summary>
        public string whereContrato { get; set; }

        public virtual Boolean funcionarioHabilitado { get; set; } = true;

        public virtual Boolean faturarHorasHabilitado { get; set; } = true;

        private Visibility visibilityDadosCadastro = Visibility.Hidden;

        /// <summary>
        /// Read-only in effect for callers, since ConfigurarUserControl sets the backing field
        /// directly.
        /// </summary>
        public Visibility VisibilityDadosCadastroProperty { get { return visibilityDadosCadastro; } set { visibilityDadosCadastro = value; } }

        /// <summary>
        /// Maps the boolean xEnviarComplemento to a combobox index: false is 0 and true is 1. Any
        /// nonzero value sets true, so setting 2 stores true and reads back as 1.
        /// </summary>
        public int indiceComplemento
        {
            get
            {
                return Convert.ToInt32(objeto.xEnviarComplemento);
            }
            set
            {
                objeto.xEnviarComplemento = Convert.ToBoolean(value);
            }
        }

        /// <summary>
        /// Same mapping for xFaturarHoras: 0 means do not bill and 1 means bill.
        /// </summary>
        public int indiceFaturar
        {
            get
            {
                return Convert.ToInt32(objeto.xFaturarHoras);
            }
            set
            {
                objeto.xFaturarHoras = Convert.ToBoolean(value);
            }
        }

        #endregion Propriedades

        #region Eventos

        #region Eventos OnSelect

        /// <summary>
        /// User control de Detalhamento
        /// </summary>
        public ICommand OnUcPesqDetalhamentoSelectionChangedCommand
        {
            get
            {
                // A new Command is built on each get. Its action receives the selected
                // HorasContrato, or null when the selection is cleared.
                return new Command(new Action<Object>((item) =>
                {
                    if (item != null)
                    {
                        Dominio.Entidades.TimeSheet.HorasContrato horasContrato = ((Dominio.Entidades.TimeSheet.HorasContrato)item);

                        // The hours value of the chosen detail is copied into the entity before
                        // the billing decision is made.
                        objeto.vlContratoDetalhamentoHoras = horasContrato.vlHoras;

                        // A null answer leaves the choice to the user. A value fixes the index,
                        // and then the service's permission check decides whether the user may
                        // change it.
                        Boolean? faturar = servico.faturarDetalhamento(horasContrato.nrFaturarHoras);
                        if (faturar == null)
                        {
                            // In search mode no question is asked, and indiceFaturar and
                            // faturarHorasHabilitado keep their current values.
                            if (menu != TipoMenuEnum.Pesquisar)
                            {
                                MessageBoxResult messageBoxResult = MessageBox.Show("Faturar horas?", "Atenção", MessageBoxButton.YesNo, MessageBoxImage.Question);
                                if (messageBoxResult == MessageBoxResult.Yes)
                                {
                                    indiceFaturar = 1;
                                }
                                else
                                {
                                    indiceFaturar = 0;
                                }

                                faturarHorasHabilitado = true;
                            }
                        }
                        else
                        {
                            indiceFaturar = faturar.Value ? 1 : 0;
                            faturarHorasHabilitado = servico.permiteAlterarFaturamento(permissoesUsuario);
                        }

                        // Notification is raised only on this branch. The cleared-selection branch
                        // below resets the hours value without raising it.
                        OnPropertyChanged();
                    }
                    else
                    {
                        objeto.vlContratoDetalhamentoHoras = Decimal.Zero;
                    }
                }));
            }
        }

        /// <summary>
        /// User control de historico
        /// </summary>
        public ICommand OnUcPesqHistoricoSelectionChangedCommand
        {
            get
            {
                return new Command(new Action<Object>((item) =>
                {
                    // The cast accepts null, so a cleared selection gives a null history and
                    // dsHistorico becomes null before the else branch sets it to empty.
                    Dominio.Entidades.TimeSheet.Historico history = ((Dominio.Entidades.TimeSheet.Historico)item);
                    objeto.dsHistorico = history?.dsDescricao;
                    if (history != null)
                    {
                        // When the history requires a complementary description, the complement
                        // box is shown and its text kept. Otherwise the text is wiped so the
                        // hidden field holds nothing that ContemErros would not check.
                        if (history.xObrigaDescricaoComplementar)
                        {
                            dsComplementarVisibility = Visibility.Visible;
                        }
                        else
                        {
                            objeto.dsComplementar = String.Empty;
                            dsComplementarVisibility = Visibility.Collapsed;
                        }
                    }
                    else
                    {
                        // Clearing idHistorico makes ContemErros report the entry as incomplete
                        // until a history is chosen again.
                        objeto.idHistorico = null;
                        objeto.dsHistorico = string.Empty;
                        objeto.dsComplementar = string.Empty;
                        dsComplementarVisibility = Visibility.Collapsed;
                    }
                    OnPropertyChanged();
                }));
            }
        }

        /// <summary>
        /// User control de contratos
        /// </summary>
        public ICommand OnUcPesqContratoSelectionChangedCommand
        {
            get
            {
                return new Command(new Action<Object>((item) =>
                {
                    if (item != null)
                    {
                        Contrato contrat = ((Contrato)item);
                        Dominio.Entidades.TimeSheet.ContratoDetalhamentoHoras horas = null;

                        // A separate service instance is created here for the contract lookups
                        // instead of the inherited servico.
                        Servico.TimeSheet.Timesheet log = new Servico.TimeSheet.Timesheet();
                        Boolean flgHorasCadastradas = log.verificarHorasContrato(contrat.cdContrato);

                        if (flgHorasCadastradas)
                        {
                            // For example, contract 15 with registered hours gives "15-".
                            whereContrato = ($"{contrat.cdContrato}-");
                        }
                        else
                        {
                            whereContrato = (String.Empty);
                        }

                        // The contract's default billing setting overrides the index every time a
                        // contract is picked.
                        indiceFaturar = log.faturarContratoPorPadrao(contrat.cdContrato) ? 1 : 0;

                        // Outside search mode, the contract's default hours detail is preselected.
                        // When there is none, idContratoDetalhamentoHoras stays null and
                        // ContemErros fails until a detail is chosen.
                        if (menu != TipoMenuEnum.Pesquisar)
                        {
                            Servico.TimeSheet.DetalhamentoHorasContrato detalhamentoContrato = new Servico.TimeSheet.DetalhamentoHorasContrato();
                            horas = detalhamentoContrato.BuscarPorIDContratoHoraPadrao(contrat.cdContrato);

                            objeto.idContratoDetalhamentoHoras = horas?.idHorasContrato;
                        }

                        codigoEntidadeContrato = contrat.cdEntidade;

                        if (menu != TipoMenuEnum.Pesquisar)
                        {
                            // The contract's foreign flag selects the history filter: true gives
                            // "X_ESTRANGEIRO = 1" and false gives "X_ESTRANGEIRO = 0".
                            if (Convert.ToBoolean(contrat.xEstrangeira))
                            {
                                whereHistorico = "X_ESTRANGEIRO = 1";
                            }
                            else
                            {
                                whereHistorico = "X_ESTRANGEIRO = 0";
                            }
                        }
                        else
                        {
                            whereHistorico = String.Empty;
                        }
                    }
                    else
                    {
                        // Clearing the contract restores the same billing default that
                        // LimparObjeto uses (index 1) and drops the dependent detail and history
                        // filter.
                        codigoEntidadeContrato = 0;
                        objeto.cdContrato = null;
                        indiceFaturar = 1;
                        objeto.idContratoDetalhamentoHoras = null;
                        whereHistorico = String.Empty;
                    }
                    OnPropertyChanged();
                }));
            }
        }

        #endregion

        #endregion Eventos

        #region Métodos

        #region Menu

        /// <summary>
        /// Método para construção do editar
        /// </summary>
        /// <param name="e">objeto de evento</param>
        public override void OnMenuEditarClick(Object e = null)
        {
            // With no permission object, only the closed-period check applies and billing is
            // always editable.
            if (permissoesUsuario == null)
            {
                // A true result lets the edit go ahead; false means the date falls in a closed
                // period and the user is told so.
                if (servico.validarLancamentoFechado(Convert.ToDateTime(objeto.data)))
                {
                    menu = TipoMenuEnum.Editar;
                    camposHabilitados = true;
                    faturarHorasHabilitado = true;
                    // Must follow the camposHabilitados change, since ToggleFuncionario copies
                    // that flag when no employee is fixed.
                    ToggleFuncionario();
                    OnPropertyChanged();
                    Teclado.SendKey(Key.Tab);
                }
                else
                {
                    MessageBox.Show("Período de Lançamentos Fechado - Não é Possível Editar os Registros", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                }
                return;
            }

            // With a permission object lacking xAlterar, the method does nothing and shows no
            // message.
            if (permissoesUsuario.xAlterar)
            {
                if (servico.validarLancamentoFechado(Convert.ToDateTime(objeto.data)))
                {
                    menu = TipoMenuEnum.Editar;
                    camposHabilitados = true;
                    // Unlike the branch without permissions, whether billing can be changed here
                    // depends on the service's check of the user's permissions.
                    faturarHorasHabilitado = servico.permiteAlterarFaturamento(permissoesUsuario);
                    ToggleFuncionario();
                    OnPropertyChanged();
                    Teclado.SendKey(Key.Tab);
                }
                else
                {
                    MessageBox.Show("Período de Lançamentos Fechado - Não é Possível Editar os Registros", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                }
            }
        }

        /// <summary>
        /// Método para construção do adicionar
        /// </summary>
        /// <param name="e">objeto de evento</param>
        public override void OnMenuNovoClick(Object e = null)
        {
            // The entity is cleared first so its defaults are in place before the fields are
            // enabled and notified.
            LimparObjeto();
            codigoHabilitado = camposHabilitados = true;
            faturarHorasHabilitado = true;
            ToggleFuncionario();
            menu = TipoMenuEnum.Novo;
            OnPropertyChanged();
            // validarCampos is set to false and notified, then left null without another
            // notification.
            validarCampos = false;
            OnPropertyChanged("validarCampos");
            validarCampos = null;

            Teclado.SendKey(Key.Tab);
        }

        #endregion

        /// <summary>
        /// Salvar
        /// </summary>
        protected override void Salvar()
        {
            // With no permission object and both company and branch codes zero, the entry is saved
            // after only the closed-period check, without calling ContemErros.
            if (permissoesUsuario == null && codigoEmpresa == 0 && codigoFilial == 0)
            {
                if (servico.validarLancamentoFechado(Convert.ToDateTime(objeto.data)))
                {
                    // The save runs on the thread pool, and the continuation is scheduled on the
                    // captured UI context so SalvarCallback can show dialogs and change bindings.
                    Task.Factory.StartNew(() =>
                    {
                        // Salvar is invoked by reflection, so GetMethod needs exactly one public
                        // method by that name. Any exception it throws reaches the task wrapped in
                        // a TargetInvocationException.
                        var executar = typeof(Servico.TimeSheet.Timesheet).GetMethod("Salvar").Invoke(servico, new Object[] { objeto });
                        // The log is written only when the service reports success, still on the
                        // background thread.
                        if ((Boolean)executar) CreateLog();
                        return (Boolean)executar;
                    }).ContinueWith(r => SalvarCallback(r), TaskScheduler.FromCurrentSynchronizationContext());
                }
                else
                {
                    MessageBox.Show("Período de Lançamentos Informado Fechado - Não é Possível Salvar o Registro", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                }
                return;
            }
            // This branch also allows a null permission object when the company or branch code is
            // nonzero. Otherwise the user needs xAlterar or xIncluir.
            if (permissoesUsuario == null || permissoesUsuario.xAlterar || permissoesUsuario.xIncluir)
            {
                // Required-field errors are reported before the closed-period check, so an
                // incomplete entry never reaches the service.
                if (ContemErros())
                {
                    MessageBox.Show("Existem erros que precisam ser corrigidos antes de salvar.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return;
                }
                if (servico.validarLancamentoFechado(Convert.ToDateTime(objeto.data)))
                {
                    Task.Factory.StartNew(() =>
                    {
                        var executar = typeof(Servico.TimeSheet.Timesheet).GetMethod("Salvar").Invoke(servico, new Object[] { objeto });
                        if ((Boolean)executar) CreateLog();
                        return (Boolean)executar;
                    }).ContinueWith(r => SalvarCallback(r), TaskScheduler.FromCurrentSynchronizationContext());
                }
                else
                {
                    MessageBox.Show("Período de Lançamentos Informado Fechado - Não é Possível Salvar o Registro", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                }
            }
        }

        /// <summary>
        /// Método de retorno da pesquisa
        /// </summary>
        protected override void PesquisarCallback(Task<Object> resultado)
        {
            // The search result is not read; only the employee field's enabled state is
            // re-evaluated.
            ToggleFuncionario();
        }

        /// <summary>
        /// Método para limpar formularios do controller PadraoUserControl
        /// </summary>
        protected override void LimparFormulario()
        {
            menu = TipoMenuEnum.Pesquisar;
            // The chained assignment sets all four flags to false in one statement.
            codigoHabilitado = camposHabilitados = funcionarioHabilitado = faturarHorasHabilitado = false;
            OnPropertyChanged();
        }

        /// <summary>
        /// Método para limpar o objeto
        /// </summary>
        protected override void LimparObjeto()
        {
            // The base method runs first, so the defaults below override whatever it leaves in the
            // new entity.
            base.LimparObjeto();

            indiceComplemento = 0;
            indiceFaturar = 1;
            // Each new entry starts dated now, and the company and branch come from
            // ConfigurarUserControl.
            objeto.data = DateTime.Now;
            objeto.cdEmpresa = codigoEmpresa;
            objeto.cdFilial = codigoFilial;
            dsComplementarVisibility = Visibility.Collapsed;
            // The employee is filled in only when it is fixed; otherwise the base-cleared value
            // stays.
            if (codigoFuncionario > 0)
            {
                objeto.cdFuncionario = codigoFuncionario;
            }
        }

        /// <summary>
        /// Método para configurar o USer control
        /// </summary>
        /// <param name="configuracaoPesquisa">Objeto de configuração</param>
        /// <param name="permissoesUsuario">Objeto das permissões</param>
        /// <param name="parametros">Paramentros nulos</param>
        public override void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params Object[] parametros)
        {
            // parametros must hold at least three values (company, branch, employee), or indexing
            // throws. Convert.ToInt32 turns a null value into 0.
            base.ConfigurarUserControl(configuracaoPesquisa, permissoesUsuario, parametros);

            objeto.cdEmpresa = codigoEmpresa = Convert.ToInt32(parametros[0]);
            objeto.cdFilial = codigoFilial = Convert.ToInt32(parametros[1]);
            objeto.data = DateTime.Now;

            // For example, parametros {0, 0, 7} locks employee 7, and because company and branch
            // are both 0 the registration data is collapsed.
            if (Convert.ToInt32(parametros[2]) > 0)
            {
                objeto.cdFuncionario = codigoFuncionario = Convert.ToInt32(parametros[2]);
            }

            if (codigoEmpresa == 0 && codigoFilial == 0)
            {
                visibilityDadosCadastro = Visibility.Collapsed;
            }
            else
            {
                visibilityDadosCadastro = Visibility.Visible;
            }
            ToggleFuncionario();
            OnPropertyChanged();
        }

        /// <summary>
        /// Método de verificação de erros
        /// </summary>
        /// <returns>Está com erros?</returns>
        protected override Boolean ContemErros()
        {
            base.ContemErros();
            // Returns false only when all of these hold: every code and id is positive,
            // dsHistorico has text, the date and both times are set and not MinValue, and
            // dsComplementar has text when its box is visible. Any single gap, such as a null
            // hrInicio, gives true.
            if (objeto.cdEmpresa != null && objeto.cdEmpresa > 0 &&
                objeto.cdFilial != null && objeto.cdFilial > 0 &&
                objeto.cdFuncionario != null && objeto.cdFuncionario > 0 &&
                objeto.cdContrato != null && objeto.cdContrato > 0 &&
                objeto.idContratoDetalhamentoHoras != null && objeto.idContratoDetalhamentoHoras > 0 &&
                objeto.idHistorico != null && objeto.idHistorico > 0 &&
                !string.IsNullOrWhiteSpace(objeto.dsHistorico) &&
                objeto.data != null && objeto.data != DateTime.MinValue &&
                objeto.hrFim != null && objeto.hrFim != TimeSpan.MinValue &&
                objeto.hrInicio != null && objeto.hrInicio != TimeSpan.MinValue &&
            (dsComplementarVisibility == Visibility.Visible ? !string.IsNullOrWhiteSpace(objeto.dsComplementar) : true))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Método que mostra se salvou ou não
        /// </summary>
        /// <param name="resultado">Retorno da task</param>
        protected override void SalvarCallback(Task<Boolean> resultado)
        {
            // Result is read only when Exception is null, because reading Result on a faulted task
            // would throw again.
            if (resultado.Exception == null && resultado.Result)
            {
                LimparFormulario();
            }
            else
            {
                // Exception is an AggregateException. After the reflective call, its inner
                // exception is the TargetInvocationException, whose inner exception holds the
                // service's own message, so that deepest message is tried first. A plain false
                // result shows no detail.
                MessageBox.Show(string.Format("Não foi possível salvar.{0}{1}", Environment.NewLine, resultado.Exception?.InnerException?.InnerException?.Message ?? resultado.Exception?.InnerException?.Message), "Atenção", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        /// <summary>
        /// The employee field stays locked while an employee is fixed. Otherwise it follows
        /// camposHabilitados, so callers must set that flag first.
        /// </summary>
        private void ToggleFuncionario()
        {
            if (codigoFuncionario > 0)
            {
                funcionarioHabilitado = false;
            }
            else
            {
                funcionarioHabilitado = camposHabilitados;
            }
        }

        /// <summary>
        /// Applies the same rule to the billing flag: it is locked for a fixed employee and
        /// otherwise mirrors camposHabilitados.
        /// </summary>
        private void ToggleFaturarHorasHabilitado()
        {
            if (codigoFuncionario > 0)
            {
                faturarHorasHabilitado = false;
            }
            else
            {
                faturarHorasHabilitado = camposHabilitados;
            }
        }

        #endregion Métodos
    }
}
