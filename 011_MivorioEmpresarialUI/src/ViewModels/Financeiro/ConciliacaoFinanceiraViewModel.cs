/*
 * Drives a bank reconciliation screen. It reads a bank statement file, either OFX or a Santander
 * 240 text layout, into one list, loads the account's entries from the system into another, and
 * builds labelled totals for both sides. A search reads the file first, because that read fills
 * the account and date filters the system query then uses, and only afterwards asks the service to
 * flag system entries that match file lines. The user then ticks system entries to reconcile or
 * unreconcile, or selects file lines and opens a posting panel that creates daily entries for
 * lines not already found. Menu, button and key commands from the hosting WinForms form route into
 * these steps, and the data work is handed to the ConciliacaoFinanceira service instance.
 */
namespace Mivorio.Empresarial.UI.ViewModels.Financeiro
{
    using Caliburn.Micro;
    using Mivorio.Empresarial.Dominio.ObjetosDeValor;
    using Mivorio.Empresarial.Servico;
    using Mivorio.Empresarial.UI.Resources.Helpers;
    using Mivorio.Empresarial.UI.Views.Financeiro;
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Linq;
    using System.Text;
    using System.Windows;
    using System.Windows.Input;
    using System.Windows.Interop;

    public partial class ConciliacaoFinanceiraViewModel : Caliburn.Micro.PropertyChangedBase, INotifyPropertyChanged
    {
        //codigo da conta gerencia para gerar o credito na entidade escolhida
        private int? _codigoContaGerencialGerarLancamento = default(int?);

        //codigos para geracao na base de dados
        public int codigoEmpresa;
        /// <summary>
        /// These values, together with codigoEmpresa, are filled by ConfigurarUserControl and
        /// passed to the service when posting daily entries; they stay 0 until that method runs.
        /// </summary>
        public int codigoFilial;
        public int codigoUsuario;
        //- Pesquisa -//

        public FiltrosConciliacaoFinanceira objeto { get; set; }
        /// <summary>
        /// The hosted view; ObterFormulario walks from it up to the WinForms form that owns it, and
        /// the information menu reports its type name.
        /// </summary>
        ucConciliacaoFinanceira userControl { get; set; }


        #region Eventos - OnPropertyChanged
        /// <summary>
        /// OnPropertyChanged raises this event; a null or empty property name, used throughout
        /// after whole lists are replaced, tells WPF bindings to re-read every property.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        public void OnPropertyChanged(string property = "")
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(property));
            }
        }
        #endregion

        #region Itens Comboboxes

        /// <summary>
        /// Combo source whose positions match indiceConciliacao: position 0 is not reconciled and 1
        /// is reconciled.
        /// </summary>
        public ObservableCollection<Object> itensConciliacao { get; set; }
        #endregion

        #region Itens Comboboxes
        /// <summary>
        /// Position 0 selects OFX reading and position 1 the Santander 240 text layout, as mapped
        /// through indiceTipoArquivo.
        /// </summary>
        public ObservableCollection<Object> itensTipoArquivo { get; set; }
        #endregion

        /// <summary>
        /// false means OFX and true the 240 layout; it is converted to and from the combo index.
        /// </summary>
        public bool tipoArquivo { get; set; }

        //verifica o id do banco para tratar execôes necessárias referentes ao mesmo
        public int idBanco { get; set; }

        //conta corrente realcionada com a conciliacao
        public int idContaCorrente { get; set; }

        //- Registro do Arquivo -//
        public ObservableCollection<DadosConciliacaoFinanceiraArquivo> registrosArquivo { get; set; }

        //- Registro do Sistema -//
        public ObservableCollection<DadosConciliacaoFinanceiraSistema> registrosSistema { get; set; }

        //- Servico -//
        public ConciliacaoFinanceira servico { get; set; }

        //- Verifica qual informacao deve ser mostrada
        public bool mostrarInformacoesLancamento { get; set; }

        #region 

        //codigo da entidade a gerar credito
        public int cdEntidadeGerarLancamento { get; set; }

        //codigo da conta gerencial a gerar o credito na entidade escolhida
        public int? CodigoContaGerencialGerarLancamento
        {
            get
            {
                return _codigoContaGerencialGerarLancamento;
            }
            set
            {
                _codigoContaGerencialGerarLancamento = value;
                // Every assignment, including null or an unchanged value, runs PesquisaCentroCusto
                // with the new value.
                PesquisaCentroCusto(value);
            }
        }

        //codigo do centro de custo referente a conta gerencial a gerar o credito na entidade escolhida
        public int? CodigoCentroCustoGerarLancamento { get; set; }

        //campo de observacao
        public string dsObservacaoGerarLancamento { get; set; }

        //campo de complemento
        public string dsReferenteGerarLancamento { get; set; }
        #endregion

        //- Variaveis -//
        public IList itensSelecionados { get; private set; }
        /// <summary>
        /// Path of the statement file; while it is null a search skips the file read and keeps the
        /// previous file records.
        /// </summary>
        public string arquivo { get; set; }
        public object itemSelecionado { get; set; }
        /// <summary>
        /// These labels carry currency text formatted for the current culture and are rebuilt on
        /// each search.
        /// </summary>
        public string valorTotalSistema { get; set; }
        public string valorTotalArquivo { get; set; }
        public string valorTotalArquivoDebito { get; set; }
        public string valorTotalArquivoCredito { get; set; }
        public string valorTotalSaidaLocalizado { get; set; }
        public string valorTotalEntradaLocalizado { get; set; }
        public string valorTotalDiferencaSistema { get; set; }
        public string valorTotalDiferencaArquivo { get; set; }
        /// <summary>
        /// Filter text built by ConfigurarUserControl, for example "CD_EMPRESA = 5" for company 5.
        /// </summary>
        public string whereConta { get; set; }

        /// <summary>
        /// Copy of the grid selection taken when the posting panel opens, so selection changes made
        /// afterwards don't alter what gerarLancamentoDiario posts.
        /// </summary>
        private System.Collections.IList listaArquivosSelecionados { get; set; }

        #region Binding de itens marcados

        public ICommand OnDataGridSelectionChangedCommand
        {
            get
            {
                // Each get builds a new Command; the view passes the grid's selected items as the
                // parameter.
                return new Command(OnDataGridSelectionChanged);
            }
        }

        //Método que recebe todos os itens marcados
        void OnDataGridSelectionChanged(object itens)
        {
            // Keeps the grid's selection list; gerarLancamento later copies it and expects file
            // records in it.
            itensSelecionados = (IList)itens;
        }
        #endregion

        /*Propriedade referente a selecao de combo's*/
        #region Propriedade de Combos
        public int indiceConciliacao
        {
            // Index 0 maps to isConciliado false and 1 to true, matching the order in
            // itensConciliacao; any nonzero value that is set becomes true.
            get { return Convert.ToInt32(objeto.isConciliado); }
            set { objeto.isConciliado = Convert.ToBoolean(value); }
        }

        public int indiceTipoArquivo
        {
            // Index 0 maps to false (OFX) and 1 to true (240 layout); any nonzero value that is
            // set becomes true.
            get { return Convert.ToInt32(tipoArquivo); }
            set { tipoArquivo = Convert.ToBoolean(value); }
        }
        #endregion


        public ICommand OnKeyDownCommand
        {
            get { return new Command(OnKeyDown); }
        }

        //- Ativa Utilizacao da Tecla -//
        public virtual void OnKeyDown(object e)
        {
            // The parameter is either a KeyEventArgs or an integer virtual key code, which
            // KeyInterop converts into a WPF Key.
            var key = (e as KeyEventArgs)?.Key ?? KeyInterop.KeyFromVirtualKey((int)e);

            // Escape first hides an open posting panel and closes the hosting form only when no
            // panel is showing.
            if (key == Key.Escape)
            {
                if (mostrarInformacoesLancamento)
                {
                    mostrarInformacoesLancamento = false;
                    OnPropertyChanged("mostrarInformacoesLancamento");
                }
                else
                {
                    this.ObterFormulario()?.Close();
                }
            }

            // F4 runs the same search as the search menu.
            if (key == Key.F4)
            {
                buscarRegistros();
            }
            
        }

        public ICommand OnMenuInformacaoCommand
        {
            get { return new Command(OnMenuInformacaoClick); }
        }

        //- Menu Informacao -//
        public virtual void OnMenuInformacaoClick(object obj)
        {
            // Shows the hosted control's type name and this view model's type name.
            MessageBox.Show(String.Format("UserControl: {0}{1}Tipo: {2}", this.userControl.GetType().Name, Environment.NewLine, typeof(ConciliacaoFinanceiraViewModel).Name), "Mivorio Empresarial", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }

        public ICommand OnMenuFecharCommand
        {
            get { return new Command(OnMenuFecharClick); }
        }

        //- Menu Fechar -//
        public virtual void OnMenuFecharClick(object e)
        {
            // When the control is not yet inside a window, ObterFormulario returns null and
            // nothing is closed.
            this.ObterFormulario()?.Close();
        }
        /// <summary>
        /// Expects the parameters in the order company, filial, user; company and filial go both
        /// into the search filters and into the posting fields.
        /// </summary>
        public void ConfigurarUserControl(params object[] parametros)
        {
            objeto.cdEmpresa = Convert.ToInt32(parametros[0]);
            objeto.cdFilial = Convert.ToInt32(parametros[1]);
            codigoEmpresa = Convert.ToInt32(parametros[0]);
            codigoFilial = Convert.ToInt32(parametros[1]);
            codigoUsuario = Convert.ToInt32(parametros[2]);

            whereConta = string.Format("CD_EMPRESA = {0}", codigoEmpresa);

            // Refreshes all bindings so the new filter values appear.
            OnPropertyChanged(null);
        }

        //- Obetem Formulário -//
        private System.Windows.Forms.Form ObterFormulario()
        {
            // The hosting ElementHost and its parent form can only be found once the control is
            // rendered into a window handle; otherwise null is returned and callers' ?.Close()
            // does nothing.
            if (PresentationSource.FromVisual(this.userControl) is System.Windows.Interop.HwndSource source)
            {
                return (System.Windows.Forms.Control.FromChildHandle(source.Handle) as System.Windows.Forms.Integration.ElementHost)
                    .Parent as System.Windows.Forms.Form;
            }

            return null;
        }

        #region - Menu das Telas de Lancamento -
        public ICommand OnBtnConfirmarCommand
        {
            get { return new Command(OnBtnConfirmarClick); }
        }

        public ICommand OnBtnFecharCommand
        {
            get { return new Command(OnBtnFecharClick); }
        }

        public virtual void OnBtnFecharClick(object e)
        {
            fecharJanelaLancamento();
        }

        /// <summary>
        /// fecha janela de lancamentos
        /// </summary>
        private void fecharJanelaLancamento()
        {
            // Hiding the panel needs the explicit notification because this property has no setter
            // logic of its own.
            mostrarInformacoesLancamento = false;
            OnPropertyChanged("mostrarInformacoesLancamento");
        }
        #endregion

        #region Menu Executar
        public ICommand OnMenuExecutarCommand
        {
            get { return new Command(OnMenuExecutarClick); }
        }

        //- Menu executar -//
        public virtual void OnMenuExecutarClick(object e)
        {
            // Reconciles the ticked system records that the service marked as found.
            executarConciliacao();
        }

        /// <summary>
        /// click em confirmar lancamentos
        /// </summary>
        public virtual void OnBtnConfirmarClick(object e)
        {
            // Posts daily entries for the file lines captured when the panel was opened.
            gerarLancamentoDiario();
        }
        #endregion

        public ICommand OnMenuDesconciliarCommand
        {
            get { return new Command(OnDesconciliarClick); }
        }

        //- Menu Desconciliar -//
        public virtual void OnDesconciliarClick(object e)
        {
            desconciliarRegistros();
        }


        private void desconciliarRegistros()
        {
            // Only system records with the selection flag set are sent; each type code maps to a
            // mode number for the service: CP 1, CR 2, LD 3, any other code 4.
            IEnumerable<DadosConciliacaoFinanceiraSistema> selecionados = registrosSistema?.Where(i => i.selecionar);

            if (selecionados.Count() > 0)
            {
                foreach (DadosConciliacaoFinanceiraSistema item in selecionados)
                {
                    if (item.tipo == "CP")
                    {
                        servico.desconciliarRegistros(item, 1);
                    }
                    else if (item.tipo == "CR")
                    {
                        servico.desconciliarRegistros(item, 2);
                    }
                    else if (item.tipo == "LD")
                    {
                        servico.desconciliarRegistros(item, 3);
                    }
                    else
                    {
                        servico.desconciliarRegistros(item, 4);
                    }
                }

                // The lists are not reloaded here, so the grid shows the old states until the next
                // search.
                MessageBox.Show("Registros desconciliados com sucesso!", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
            else
            {
                MessageBox.Show("Selecione um registro para desconciliar!", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
        }
        public ICommand OnMenuPesquisarCommand
        {
            get { return new Command(OnMenuPesquisarClick); }
        }

        //- Menu Pesquisar -//
        public virtual void OnMenuPesquisarClick(object e)
        {
            buscarRegistros();
        }

        public ICommand lancamentoCommand
        {
            get { return new Command(lancamentoClick); }
        }

        //- Menu Pesquisa - Lancamento dos registros selecionados -//
        public virtual void lancamentoClick(object e)
        {
            // Opens the posting panel for the file lines currently selected in the grid.
            gerarLancamento();
        }

        public ICommand OnMenuMarcarCommand
        {
            get { return new Command(OnMarcarClick); }
        }

        //- Menu Marcar -//
        public virtual void OnMarcarClick(object e)
        {
            marcarTodos();
        }

        public ICommand OnMenuDesmarcarCommand
        {
            get { return new Command(OnDesmarcarClick); }
        }

        //- Menu Desmarcar -//
        public virtual void OnDesmarcarClick(object e)
        {
            desmarcarTodos();
        }

        //codigo do historico padrao //codigo da conta referente ao banco que esta sendo conciliado
        #region

        //propriedade de codigo de historico a gerar o lançamento
        public int cdHistoricoGerarLancamento { get; set; } = -1;

        //codigo da conta referente a entidade que esta sendo conciliada
        public int cdContaGerarLancamento { get; set; } = -1;

        public ConciliacaoFinanceiraViewModel(ucConciliacaoFinanceira userControl)
        {
            itensConciliacao = new ObservableCollection<Object>() { new { Descricao = "Não Conciliados" }, new { Descricao = "Conciliados" } };

            itensTipoArquivo = new ObservableCollection<Object>() { new { Descricao = "OFX" }, new { Descricao = "Santander 240 (txt)" } };


            // objeto must exist before the index setters below run, because indiceConciliacao
            // writes straight into it.
            objeto = new FiltrosConciliacaoFinanceira();

            this.userControl = userControl;

            // The screen starts on not-reconciled records and OFX files.
            indiceConciliacao = 0;

            indiceTipoArquivo = 0;

            servico = new ConciliacaoFinanceira();

            //limpar registros
            registrosArquivo = new ObservableCollection<DadosConciliacaoFinanceiraArquivo>();

            // Both lists start empty so the clear, count and loop code has a collection to work on
            // before the first search.
            registrosSistema = new ObservableCollection<DadosConciliacaoFinanceiraSistema>();
        }

        #endregion

        //- Métodos -//
        private void marcarTodos()
        {
            // Sets the flag on every loaded system record, then refreshes all bindings with an
            // empty property name.
            if (registrosSistema != null)
            {
                foreach (DadosConciliacaoFinanceiraSistema item in registrosSistema)
                {
                    item.selecionar = true;
                }

                OnPropertyChanged();
            }
        }

        private void desmarcarTodos()
        {
            if (registrosSistema != null)
            {
                foreach (DadosConciliacaoFinanceiraSistema item in registrosSistema)
                {
                    item.selecionar = false;
                }
                OnPropertyChanged();
            }
        }

        private void buscarRegistros()
        {
            //Força o bindin acontece e lê o campo (conta do banco)
            Teclado.SendKey(Key.Tab);

            // File records are read before system records: the file read sets the account and date
            // filters the system query uses, and the matching step needs both lists loaded.
            OnPropertyChanged(null);

            //preenche os registros do arquivo
            buscarRegistrosArquivo();

            //preenche os registros do sistema
            buscarRegistrosSistema();
        }

        /// <summary>
        /// Verifica se os registros em ambas as listas sao iguais e altera a cor da linha
        /// </summary>
        private void verificaRegistrosIguais()
        {
            // Matching is skipped when either side is missing or empty, so the found flags stay as
            // the service returned them.
            if (registrosArquivo == null || registrosSistema == null)
            {
                return;
            }

            if (registrosArquivo.Count == 0 || registrosSistema.Count == 0)
            {
                return;
            }

            // Marks the system records matched by a statement line (service rule).
            servico.verificarRegistrosIguais(registrosArquivo, registrosSistema);

            OnPropertyChanged(null);
        }

        private void buscarRegistrosArquivo()
        {
            if (arquivo == null)
            {
                return;
            }

            #region Leitura arquivo OFX
            // Index 0 reads OFX and any other index reads the 240 layout. Either result replaces
            // the whole collection, so the view learns of it only through the later full refresh.
            if (indiceTipoArquivo == 0)
            {
                registrosArquivo = new ObservableCollection<DadosConciliacaoFinanceiraArquivo>(servico.lerExtratoOFX(arquivo));
            }
            else
            {
                registrosArquivo = new ObservableCollection<DadosConciliacaoFinanceiraArquivo>(servico.lerExtrato240(arquivo));
            }
            #endregion

            //validacao para verificar se a conta que o arquivo pertence existe no sistema caso positivo
            //suas informacoes sao automaticamente definidas nos campos correspondentes
            //caso negativo, tira da tela
            if (registrosArquivo.Count > 0)
            {
                //pesquisa se a conta existe no sistema
                int idRetornado = servico.verificarExistenciaContaArquivo(Convert.ToInt64(registrosArquivo[0].idContaCorrente), Convert.ToInt32(registrosArquivo[0].digitoContaCorrente));

                //se o id retornado for diferente de 0, ou seja, foi encontrado algo coerente
                if (idRetornado != 0)
                {
                    //define todas as strings atreladas a conta para nao haver vicios nas proximas pesquisas
                    objeto.cdContaCorrente = idRetornado;
                }
                else
                {
                    // A service result of 0 means no account was found; the null account then
                    // stops the system search with a warning.
                    objeto.cdContaCorrente = null;
                }

                //mesmo que a conta exista no sistema, ela esta atribuida a qual empresa?
                if (Convert.ToInt32(objeto.cdContaCorrente) == 0)
                {
                    // Convert.ToInt32 of null gives 0, so this also covers an account left null
                    // above.
                    objeto.cdContaCorrente = null;
                }

                //Datas do arquivo
                #region

                if (registrosArquivo[0].dataFinalArquivo.Year != 1)
                {
                    // A date whose year is 1 is DateTime's default and means the file gave no
                    // period, so the date typed in the filter is kept.
                    objeto.dtFinal = registrosArquivo[0].dataFinalArquivo;
                }

                if (registrosArquivo[0].dataInicialArquivo.Year != 1)
                {
                    objeto.dtInicial = registrosArquivo[0].dataInicialArquivo;
                }
                #endregion

                //busca os valores de crédito e débito do arquivo
                #region

                //valor total débito
                valorTotalArquivoDebito = "Valor Total Débito Arquivo: " + registrosArquivo.Where(c => c.valor < 0).Select(c => c.valor * -1).Sum().ToString("C");

                //valor total crédito
                valorTotalArquivoCredito = "Valor Total Crédito Arquivo: " + registrosArquivo.Where(c => c.valor > 0).Select(c => c.valor).Sum().ToString("C");

                //soma débito e crédito
                decimal somaArquivo = registrosArquivo.Where(c => c.valor < 0).Select(c => c.valor * -1).Sum() + registrosArquivo.Where(c => c.valor > 0).Select(c => c.valor).Sum();

                //diferença entre as somas
                decimal diferencaArquivo = registrosArquivo.Where(c => c.valor > 0).Select(c => c.valor).Sum() - registrosArquivo.Where(c => c.valor < 0).Select(c => c.valor * -1).Sum();

                //valor total arquivo
                valorTotalArquivo = "Valor Total Arquivo: " + somaArquivo.ToString("C");

                //diferenca total arquivo
                valorTotalDiferencaArquivo = "Diferença (Crédito - Débito): " + diferencaArquivo.ToString("C");

                #endregion

                // Example: line values 100, -30 and -20 give debit 50, credit 100, total 150 and
                // difference 50; zero values count in neither sum.
                OnPropertyChanged(null);
            }
            else
            {
                OnPropertyChanged(null);

                // With no lines the previous account and date filters stay in place, and the
                // system search still runs afterwards.
                MessageBox.Show("Nenhum registro encontrado no arquivo.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
            }
        }

        private void buscarRegistrosSistema()
        {
            if (objeto.cdContaCorrente == null)
            {
                // Without an account the list is cleared in place rather than replaced, so bound
                // grids update through the collection's own change events.
                registrosSistema.Clear();

                MessageBox.Show("Conta Corrente Não Localizada! Favor Informar a Conta Corrente Para Pesquisa dos Títulos."
                    , "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);

                return;
            }

            // The query uses every filter in objeto, including the account and dates taken from
            // the file.
            registrosSistema = new ObservableCollection<DadosConciliacaoFinanceiraSistema>(servico.BuscarDadosConciliacaoSistema(objeto));

            if (registrosSistema.Count > 0)
            {
                //metodo que valida os registros do arquivo com os do sistema.
                verificaRegistrosIguais();
                //valida o filtro de conciliação
                if (objeto.isConciliado)
                {
                    // Matching has already run over all fetched records before this filter. A
                    // conciliation date with year 1 means not reconciled, so the combo choice
                    // keeps either dated or undated records.
                    registrosSistema = new ObservableCollection<DadosConciliacaoFinanceiraSistema>(
                                       registrosSistema.Where(r => r.dataConciliacao.Year != 1)
                                       );
                }
                else
                {
                    registrosSistema = new ObservableCollection<DadosConciliacaoFinanceiraSistema>(
                                       registrosSistema.Where(r => r.dataConciliacao.Year == 1)
                                       );
                }

                //valor total do sistema
                valorTotalSistema = "Valor Total Sistema: " + registrosSistema.Select(c => c.vlLancamento).Sum().ToString("C");
                //valor total entrada encontrado no sistema
                valorTotalEntradaLocalizado = "Valor Total Entrada Localizado: " + registrosSistema.Where(c => c.encontrado == true && (c.dsOrigem == "LDE" || c.dsOrigem == "CRB")).Select(c => c.vlLancamento).Sum().ToString("C");
                //valor total saida encontrado no sistema
                valorTotalSaidaLocalizado = "Valor Total Saída Localizado: " + registrosSistema.Where(c => c.encontrado == true && (c.dsOrigem == "LDS" || c.dsOrigem == "CPB")).Select(c => c.vlLancamento).Sum().ToString("C");
                //diferença entre as somas
                decimal diferencaSistema = registrosSistema.Where(c => c.encontrado == true && (c.dsOrigem == "LDE" || c.dsOrigem == "CRB")).Select(c => c.vlLancamento).Sum()
                                         - registrosSistema.Where(c => c.encontrado == true && (c.dsOrigem == "LDS" || c.dsOrigem == "CPB")).Select(c => c.vlLancamento).Sum();

                //diferenca total sistema
                valorTotalDiferencaSistema = "Diferença (Entrada - Saída): " + diferencaSistema.ToString("C");

                // Example: found records LDE 200, CRB 50 and CPB 120 give entrada 250, saída 120
                // and difference 130; records not found count only in the overall total.
                OnPropertyChanged(null);
            }
            else
            {
                OnPropertyChanged(null);

                MessageBox.Show("Nenhum registro encontrado no sistema.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
            }


        }
        /// <summary>
        /// Funcao para gerar o lancamento diario para um grupo de extratos definido (exemplo: "COB" - Cobranca)
        /// </summary>
        public void gerarLancamentoDiario()
        {

            // The -1 defaults on conta and histórico and 0 on entidade mean nothing was chosen;
            // the checks run in this order and stop at the first missing value with a message.
            if (cdContaGerarLancamento == -1)
            {
                MessageBox.Show("Informe uma conta contábil para gerar o lançamento diário."
                               , "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return;
            }

            if (cdEntidadeGerarLancamento == 0)
            {
                MessageBox.Show("Informe uma entidade para gerar o lançamento diário."
                               , "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return;
            }

            if (cdHistoricoGerarLancamento == -1)
            {
                MessageBox.Show("Informe um histórico para gerar o lançamento diário."
                               , "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return;
            }

            // The account comes from the file read or the filter field; without it nothing is
            // posted.
            if (objeto.cdContaCorrente == null)
            {
                MessageBox.Show("Conta Corrente do arquivo inexistente no sistema.", "Atenção", MessageBoxButton.OK,
                        MessageBoxImage.Exclamation);
                return;
            }

            // The panel closes before posting, even when no line ends up being posted.
            mostrarInformacoesLancamento = false;
            OnPropertyChanged("mostrarInformacoesLancamento");

            // Collects the document numbers of skipped lines, comma-separated, for example
            // "1001,1002".
            StringBuilder nrDocumentosNaoGeraramLancamento = new StringBuilder();

            // Holds only the result of the most recent service call, so the success message and
            // reload follow the last posted line.
            bool retorno = false;
            //caso nao haja itens que ficaram de fora na verificacao abaixo, contabiliza o lancamento
            if (listaArquivosSelecionados != null && listaArquivosSelecionados.Count > 0)
            {

                // Read once and passed unchanged for every line in this batch.
                bool contabilizarLancamentoDiario = servico.isContabilizarLancamentoDiario();

                //loop nos itens a serem contabilizados
                foreach (DadosConciliacaoFinanceiraArquivo item in listaArquivosSelecionados)
                {

                    //verificacao para terminar de eliminar itens ja contabilizados
                    if (!item.encontrado)
                    {
                        // A blank reference on the panel falls back to each line's own
                        // complemento, so a multi-line post keeps each line's text.
                        String dsReferenteGerarLancamentoUtilizar = ((String.IsNullOrWhiteSpace(dsReferenteGerarLancamento)) ? item.complemento : dsReferenteGerarLancamento);

                        //verificacao do valor de contabilizar ou nao lancamento diario
                        int idContaCorrente = Convert.ToInt32(objeto.cdContaCorrente);

                        retorno = servico.gerarLancamentoDiario(item, cdContaGerarLancamento, cdEntidadeGerarLancamento, cdHistoricoGerarLancamento, codigoEmpresa, codigoFilial, codigoUsuario, idContaCorrente, contabilizarLancamentoDiario, dsObservacaoGerarLancamento, dsReferenteGerarLancamentoUtilizar, CodigoCentroCustoGerarLancamento, CodigoContaGerencialGerarLancamento);
                    }
                    else
                    {
                        if (nrDocumentosNaoGeraramLancamento.Length == 0)
                        {
                            nrDocumentosNaoGeraramLancamento.Append(String.Format("{0}", item.nrDocumento));
                        }
                        else
                        {
                            nrDocumentosNaoGeraramLancamento.Append(String.Format(",{0}", item.nrDocumento));
                        }
                    }

                }

                //mostra mensagem de sucesso
                if (retorno)
                {
                    MessageBox.Show("Lançamentos diários gerados com sucesso", "Sucesso", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                    //carrega os registros novamente
                    buscarRegistros();
                }
            }

            // Skipped documents are reported whether or not anything was posted or reloaded.
            if (nrDocumentosNaoGeraramLancamento.Length > 0)
            {
                MessageBox.Show(String.Format("Extratos já existentes não geraram lançamento, são eles: {0}", nrDocumentosNaoGeraramLancamento.ToString()), "Atenção", MessageBoxButton.OK
                            , MessageBoxImage.Asterisk);
            }
        }

        /// <summary>
        /// Funcao para tratar a quantidade de itens selecionados para a geracao de lancamento.
        /// </summary>
        public void gerarLancamento()
        {
            // The copy taken here fixes the lines that a later confirm will post.
            listaArquivosSelecionados = itensSelecionados;

            //retorna o historico de apenas um unico lancamento (caso seja apenas um item selecionado)
            if (listaArquivosSelecionados != null && listaArquivosSelecionados.Count == 1)
            {
                // The cast requires the grid selection to hold file records.
                DadosConciliacaoFinanceiraArquivo itemSelecionado = (DadosConciliacaoFinanceiraArquivo)listaArquivosSelecionados[0];
                // A single line prefills the reference with its complemento; several lines leave
                // it empty so gerarLancamentoDiario uses each line's own.
                dsReferenteGerarLancamento = itemSelecionado.complemento;
            }
            else
            {
                dsReferenteGerarLancamento = String.Empty;
            }

            //Atualiza os dados
            OnPropertyChanged("dsReferenteGerarLancamento");

            // Showing the panel posts nothing; posting waits for the confirm button.
            mostrarInformacoesLancamento = true;
            OnPropertyChanged("mostrarInformacoesLancamento");
        }


        /// <summary>
        /// rotina que executa a rotina de conciliacao dos titulos
        /// </summary>
        private void executarConciliacao()
        {

            if (registrosSistema == null)
            {
                MessageBox.Show("Consulte algum título para efetuar a conciliação", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
            }
            else
            {
                if (registrosSistema.Count == 0)
                {
                    MessageBox.Show("Selecione algum título para efetuar a conciliação", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                }
                else
                {
                    // Only records that are both ticked and flagged as found are reconciled, using
                    // the same type-to-mode mapping as unreconciling; other records are skipped
                    // without notice.
                    foreach (var item in registrosSistema)
                    {
                        if (item.selecionar)
                        {
                            if (item.encontrado)
                            {
                                if (item.tipo == "CP")
                                {
                                    servico.conciliarRegistros(item, 1);
                                }
                                else if (item.tipo == "CR")
                                {
                                    servico.conciliarRegistros(item, 2);
                                }
                                else if (item.tipo == "LD")
                                {
                                    servico.conciliarRegistros(item, 3);
                                }
                                else
                                {
                                    servico.conciliarRegistros(item, 4);
                                }
                            }
                        }
                    }

                    // The success message appears even when no record qualified, and the lists are
                    // not reloaded.
                    MessageBox.Show("Registros conciliados com sucesso!", "Atenção", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                }
            }
        }
    }
}
