' Main MDI window handlers that open the application's screens from menu items and buttons.
' Classic child forms are opened through CentraMDIFilho or CentraMDIFilho_Relatorio, or created
' directly with MdiParent = Me and shown. View-model screens are built from the company, branch
' and user codes held in Variaveis and shown through IntegracaoWindowsForms.ChamarTela with the
' shared boot bootstrapper. Several handlers call ValidarPermissoesAcessoUsuario first and return
' early when it yields False. Some handlers also set global state in Variaveis, frm_Chamou or
' frm_Chamou_Relatorio before showing a form, so that state is already in place when the form
' loads.
Imports System.IO
Imports System.Management
Imports System.Net.Http
Imports System.Reflection
Imports DirectShowLib
Imports VelmeZa
Imports Ninject
Imports Ninject.Parameters
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels.Agco
Imports Mivorio.Empresarial.Design.ViewModels.Anvisa
Imports Mivorio.Empresarial.Design.ViewModels.Arquivos
Imports Mivorio.Empresarial.Design.ViewModels.Botoes
Imports Mivorio.Empresarial.Design.ViewModels.ConsultaDadosLgpd
Imports Mivorio.Empresarial.Design.ViewModels.Ecommerce
Imports Mivorio.Empresarial.Design.ViewModels.Estoque.Materiais
Imports Mivorio.Empresarial.Design.ViewModels.Estoque.TabelaPreco
Imports Mivorio.Empresarial.Design.ViewModels.Financeiro.Comissoes
Imports Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa
Imports Mivorio.Empresarial.Design.ViewModels.Mercos
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities.Integracoes.Nps
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Interfaces
Imports Mivorio.Empresarial.Repositorio.Agco
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Principal
    Inherits Form

    ''' <summary>
    ''' Used only by the cash-closing handler, to load the checking account linked to the current
    ''' user's cash account code.
    ''' </summary>
    Private _financeiroRepositorio As FinanceiroRepositorio

    ''' <summary>
    ''' Shared bootstrapper that every ChamarTela call in these handlers receives, so all view-model
    ''' screens opened here go through the same instance.
    ''' </summary>
    Public Shared boot As InteropBootstrapper

    ''' <summary>
    ''' Shared references to report forms. Each handler that uses one assigns a fresh instance
    ''' before passing it to CentraMDIFilho_Relatorio, replacing whatever instance the field held
    ''' before.
    ''' </summary>
    Public Shared frm_Rel_Armamentos_Mapas_Entrada_E_Saida As frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Public Shared frm_Rel_Contabil_Custos_Orcado_Versus_Realizado_Acumulado As frm_Rel_Contabil
    Public Shared frm_Rel_Compras_Departamento As frm_Rel_Compras
    Public Shared frmRelFinanceiroQuitacaoDebitosAnual As frm_Rel_Financeiro

    Public Shared frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada As frm_Rel_Materiais
    Public Shared frmRelatorioMateriaisEstoqueMovimentacaoArmamentoSerie As frm_Rel_Materiais
    Public Shared frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida As frm_Rel_Materiais

    Private Sub btnGeral_Click(sender As Object, e As EventArgs) Handles btnGeral.Click
        CentraMDIFilho(Me, frmRelatorioGeralCompras, 0)
    End Sub

    Private Sub IntegraçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntegraçãoToolStripMenuItem.Click
        ' The repository instance and the current company, branch and user codes come from global
        ' state, so the screen reflects whoever is logged in at click time.
        Dim viewModel = New IntegracaoEcommerceViewModel(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario)
        IntegracaoWindowsForms.ChamarTela(Of IntegracaoEcommerceViewModel)(boot, viewModel, "Integração ecommerce")
    End Sub

    Private Sub tsmEstoquePeriodoCdo_Click(sender As Object, e As EventArgs) Handles tsmEstoquePeriodoCdo.Click
        CentraMDIFilho(Me, frmRelatorioEstoqueCdo, 0)
    End Sub

    Private Sub tsmInformarSenhaInternetProxy_Click(sender As Object, e As EventArgs) Handles tsmInformarSenhaInternetProxy.Click
        Centra_Pesquisa_Sem_Maximizar(frm_Senha_Proxy)
    End Sub

    Private Sub btnManutencaoTabelasContabeis_Click(sender As Object, e As EventArgs) Handles btnManutencaoTabelasContabeis.Click
        CentraMDIFilho(Me, frmManutencaoTabelasContabeis, 2)
    End Sub

    Private Sub mnuIntegracaoSyn_Click(sender As Object, e As EventArgs) Handles mnuIntegracaoSyn.Click
        ' Date.Now.Date drops the time of day, so a click at 14:30 passes midnight of the same day
        ' as the reference date.
        Dim viewModel As New IntegracaoApiSynViewModel(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Date.Now.Date)
        IntegracaoWindowsForms.ChamarTela(Of IntegracaoApiSynViewModel)(boot, viewModel, "Integração Fiscal/Contábil - SYN")
    End Sub

    Private Sub tsmFechamentoCaixa_Click(sender As Object, e As EventArgs) Handles tsmFechamentoCaixa.Click
        ' The permission key is the view model's type name through NameOf, so renaming
        ' FechamentoCaixaViewModel changes the key that is checked.
        If ValidarPermissoesAcessoUsuario(NameOf(FechamentoCaixaViewModel), "Fechamento de Caixa Financeiro") = False Then
            Return
        End If

        Dim viewModel As New FechamentoCaixaViewModel(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Usuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        IntegracaoWindowsForms.ChamarTela(Of FechamentoCaixaViewModel)(boot, viewModel, "Fechamento de Caixa Financeiro")

        ' The flag is read from the same view model object after ChamarTela returns. When it is
        ' set, the handler runs a funding transfer and then reopens the closing screen.
        If viewModel.geraSuprimento Then
            ' Codigo_Usuario is converted to Int32 to load the current user, whose cash account
            ' code drives the transfer dialog.
            Dim usuario As Mivorio.Empresarial.Entities.Usuarios.Usuario = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(Convert.ToInt32(Variaveis.Codigo_Usuario))
            Dim Frm As frm_Financeiro_Conta_Corrente_Transferencias = frm_Financeiro_Conta_Corrente_Transferencias

            ' With no cash account configured, the handler stops after the message and the closing
            ' screen is not reopened.
            If usuario.CodigoContaCorrente Is Nothing Then
                MsgBox("Caixa não pode ser aberto! O usuário não possui uma conta caixa configurada!", vbInformation, My.Application.Info.Title)
                Return
            End If

            ' The entry account is looked up from the user's account code. ShowDialog is modal, so
            ' the code below runs only after the transfer dialog closes.
            Frm.ContaEntrada = _financeiroRepositorio.ObterContaCorrente(usuario.CodigoContaCorrente)
            Frm.DadosUsuario = usuario
            Frm.ShowDialog()

            ' A new view model is built so the reopened screen starts from fresh state after the
            ' transfer. The handler does not check geraSuprimento again after this second call, so
            ' the transfer runs at most once per click.
            viewModel = New FechamentoCaixaViewModel(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Usuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            viewModel.geraSuprimento = False
            IntegracaoWindowsForms.ChamarTela(Of FechamentoCaixaViewModel)(boot, viewModel, "Fechamento de Caixa Financeiro")
        End If
    End Sub

    ''' <summary>
    ''' The four armament registration handlers below each pass their form and the same numeric
    ''' argument to CentraMDIFilho.
    ''' </summary>
    Private Sub GrupoMapaArmamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrupoMapaArmamentosToolStripMenuItem.Click
        CentraMDIFilho(Me, frmGrupoMapaArmamentos, 2)
    End Sub

    Private Sub TipoDeArmamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeArmamentoToolStripMenuItem.Click
        CentraMDIFilho(Me, frmTipoArmamento, 2)
    End Sub

    Private Sub CalibresArmamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalibresArmamentosToolStripMenuItem.Click
        CentraMDIFilho(Me, frmCalibreArmamentos, 2)
    End Sub

    Private Sub ArmamentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArmamentosToolStripMenuItem.Click
        CentraMDIFilho(Me, frmArmamento, 2)
    End Sub

    Private Sub btnMenuMapaEntradas_Click(sender As Object, e As EventArgs) Handles btnMenuMapaEntradas.Click

        ' A new report form is created on every click, so repeated clicks open separate windows.
        Dim rel As New frm_Rel_Armamentos_Mapas()
        rel.Text = "Relatório de Estoque Movimentação Armamento Mapa Entrada"
        ' _layout and _tipoRelatorio are the strings that select which variant this shared report
        ' form shows. The sibling handlers set other values on the same form type.
        rel._layout = "Mapa Entradas"
        rel._tipoRelatorio = "Estoque Armamento Mapa Entradas"
        rel.MdiParent = Me
        ' Both caller-name globals are set before Show, so they already hold this screen's name
        ' when the form's Load runs on first display.
        frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
        frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
        rel.Show()

    End Sub

    Private Sub btnMenuMapaSaidas_Click(sender As Object, e As EventArgs) Handles btnMenuMapaSaidas.Click

        ' Same pattern as the entry map, written with an object initializer. Only the title,
        ' layout and report-type strings differ.
        Dim rel As New frm_Rel_Armamentos_Mapas With {.Text = "Relatório de Estoque Movimentação Armamento Mapa Saídas", ._layout = "Mapa Saídas", ._tipoRelatorio = "Estoque Armamento Mapa Saídas"}
        frm_Chamou_Relatorio = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
        frm_Chamou = "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida"
        rel.MdiParent = Me
        rel.Show()

    End Sub

    Private Sub btnMenuArmamentoSerie_Click(sender As Object, e As EventArgs) Handles btnMenuArmamentoSerie.Click

        ' A fresh instance is stored in the shared field. It is passed with the field's name as a
        ' string, a title, two strings and a number, which CentraMDIFilho_Relatorio receives as
        ' given.
        frmRelatorioMateriaisEstoqueMovimentacaoArmamentoSerie = New frm_Rel_Materiais()
        CentraMDIFilho_Relatorio(Me, frmRelatorioMateriaisEstoqueMovimentacaoArmamentoSerie, "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoSerie",
                                 "Relatório de Estoque Movimentação Série Armamento", "Estoque Serie Armamento", "Armamento Serie", 3)

    End Sub

    Private Sub btnMenuHistoricoCaixa_Click(sender As Object, e As EventArgs) Handles btnMenuHistoricoCaixa.Click
        ' NameOf yields "HistoricoCaixaViewModel" as the permission key, tying access control to
        ' the class name.
        If ValidarPermissoesAcessoUsuario(NameOf(HistoricoCaixaViewModel), "Histórico de Caixa Financeiro") = False Then
            Return
        End If

        Dim viewModel As New HistoricoCaixaViewModel(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario)
        IntegracaoWindowsForms.ChamarTela(Of HistoricoCaixaViewModel)(boot, viewModel, "Histórico de Caixa Financeiro")
    End Sub

    ''' <summary>
    ''' Used only to check that accounts are linked before the integration screen is allowed to
    ''' open.
    ''' </summary>
    Private _buscarIntegracaoAgcoServico As BuscarIntegracaoAgcoServico

    Private Sub IntegracaoAGCOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntegracaoAGCOToolStripMenuItem.Click
        ' An empty result (Count of 0) blocks the screen with a message. At least one linked
        ' account is needed to continue.
        If _buscarIntegracaoAgcoServico.ObterContasAgcoVinculada().Count <= 0 Then
            MsgBox("Plano de Contas AGCO não Configurado, Verifique seu plano de Contas.",
                  vbInformation, My.Application.Info.Title)
            Exit Sub
        End If

        Dim viewModel = New IntegracaoAgcoViewModel(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario)
        IntegracaoWindowsForms.ChamarTela(Of IntegracaoAgcoViewModel)(boot, viewModel, "Integração AGCO")
    End Sub

    Private Sub MapaOrçadoXRealizadoAcumuladoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MapaOrçadoXRealizadoAcumuladoToolStripMenuItem.Click
        frm_Rel_Contabil_Custos_Orcado_Versus_Realizado_Acumulado = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Orcado_Versus_Realizado_Acumulado, "frm_Rel_Contabil_Custos_Orcado_Versus_Realizado_Acumulado",
                                 "Relatório de Mapa Orçado x Realizado - Acumulado", "Custos", "Orçado Realizado - Acumulado", 6)
    End Sub

    Private Sub IntegracaoMercosMobileToolStripMenu_Click(sender As Object, e As EventArgs) Handles IntegracaoMercosMobileToolStripMenu.Click

        ' The configuration row is filtered by a query string built from the current codes. For
        ' example, company 1 and branch 2 give "CD_EMPRESA = 1 AND CD_FILIAL = 2".
        Dim dadosConfiguracaoPedidoNext As ConfiguracaoPedido = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of ConfiguracaoPedido)($"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

        ' A BancoContexto is resolved from the Ninject kernel on each click. Three configuration
        ' values from the loaded row are passed along with the codes and the global date range.
        Dim viewModel = New IntegracaoMercosMobileViewModel(IoC.Kernel.Get(Of BancoContexto)(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, Variaveis.DataInicial, Variaveis.DataFinal,
                                                            dadosConfiguracaoPedidoNext.MobileChaveAplicacao, dadosConfiguracaoPedidoNext.MobileChaveEmpresa, dadosConfiguracaoPedidoNext.EnviaBloqueio)
        IntegracaoWindowsForms.ChamarTela(Of IntegracaoMercosMobileViewModel)(boot, viewModel, "Tabela de Integração Mercos")
    End Sub

    Private Sub mnu_Faturamento_Cadastro_Tipo_Acesso_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastro_Tipo_Acesso.Click
        CentraMDIFilho(Me, frm_TipoAcesso, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastro_Finalidade_Saida_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastro_Finalidade_Saida.Click
        CentraMDIFilho(Me, frm_FinalidadeSaida, 1)
    End Sub

    ''' <summary>
    ''' Two menu items handle into this one method, so both open the same price table screen.
    ''' </summary>
    Private Sub menuTabelaPreco_Click(sender As Object, e As EventArgs) Handles menuTabelaPreco.Click, IncluirProdutosToolStripMenuItem.Click
        Dim viewModel = New TabelaPrecoViewModel(IoC.Kernel.Get(Of BancoContexto)(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        IntegracaoWindowsForms.ChamarTela(Of TabelaPrecoViewModel)(boot, viewModel, "Tabela de Preço")
    End Sub

    ''' <summary>
    ''' Receives an entity code from the LGPD screen's event and opens the client registration form
    ''' for it.
    ''' </summary>
    Private Sub ChamarCliente(codigoEntidade As Integer)
        ' Both globals are set before frm_Clients is constructed, so the form can read the
        ' searched code and caller mode from Variaveis.
        Variaveis.Codigo_Pesquisado = codigoEntidade
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Dim cliente As New frm_Clientes() With {
            .WindowState = FormWindowState.Maximized
        }
        cliente.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here after the modal call returns.
        cliente.Dispose()
    End Sub

    Private Sub ClienteDadosLgpdToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClienteDadosLgpdToolStripMenuItem.Click
        Dim viewModel = New ConsultaDadosLgpdViewModel()
        ' ChamarCliente is subscribed to the view model's event, so the LGPD screen can open the
        ' client form for any code it raises.
        AddHandler viewModel.EventoChamarTela, AddressOf ChamarCliente
        IntegracaoWindowsForms.ChamarTela(Of ConsultaDadosLgpdViewModel)(boot, viewModel, "Consulta de dados LGPD")
    End Sub

    Private Sub ComprasXFaturamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasXFaturamentoToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento, 1)
    End Sub

    Private Sub btnMenuArmamentoMapas_Click(sender As Object, e As EventArgs) Handles btnMenuArmamentoMapas.Click
        Dim rel As New frm_Rel_Armamentos_Mapas()
        rel.Text = "Relatório de Armamentos - Mapas - Polícia Federal"
        rel._layout = "Armamento Mapas - Polícia Federal"
        rel._tipoRelatorio = "Estoque Mapas - Polícia Federal"
        rel.MdiParent = Me
        frm_Chamou_Relatorio = "frm_Rel_Armamentos_Mapas"
        frm_Chamou = "frm_Rel_Armamentos_Mapas"
        rel.Show()
    End Sub

    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Departamento_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Departamento.Click
        frm_Rel_Compras_Departamento = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Departamento, "frm_Rel_Compras_Departamento",
                                 "Relatório Saldo de Departamento", "Ordem de Compra", "Departamento", 4)
    End Sub

    Private Sub OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Rateio_Automatico, 1)
    End Sub

    Private Sub PluggToStripMenuItem_Click(sender As Object, e As EventArgs) Handles PluggToStripMenuItem.Click

        ' This handler reuses the view model type of the configured integration handler above, but
        ' with the shorter constructor that has no configuration values. Only the window title
        ' differs.
        Dim viewModel = New IntegracaoMercosMobileViewModel(IoC.Kernel.Get(Of BancoContexto)(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, Variaveis.DataInicial, Variaveis.DataFinal)
        IntegracaoWindowsForms.ChamarTela(Of IntegracaoMercosMobileViewModel)(boot, viewModel, "Tabela de Integração PluggTo")

    End Sub

    Private Sub ConferênciaLançamentosAGCOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConferênciaLançamentosAGCOToolStripMenuItem.Click

        ' Opened directly as an MDI child. A new instance on each click means repeated clicks give
        ' separate windows.
        Dim diferencasFrm As New frm_Diferencas_Contabeis With {.MdiParent = Me}
        diferencasFrm.Show()

    End Sub

    Private Sub ComissõesRecebimentosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComissõesRecebimentosToolStripMenuItem.Click
        If ValidarPermissoesAcessoUsuario(NameOf(ComissoesViewModel), "Comissões Por Recebimento") = False Then
            Return
        End If

        Dim viewModel = New ComissoesViewModel(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        IntegracaoWindowsForms.ChamarTela(Of ComissoesViewModel)(boot, viewModel, "Comissões Por Recebimento")
    End Sub

    Private Sub BtnMenuArmamentoMapaEntradaESaida_Click(sender As Object, e As EventArgs) Handles BtnMenuArmamentoMapaEntradaESaida.Click

        ' Same replace-then-pass pattern as the other shared report fields, using this report's
        ' own title and strings.
        frm_Rel_Armamentos_Mapas_Entrada_E_Saida = New frm_Rel_Armamentos_Mapas_Entrada_E_Saida
        CentraMDIFilho_Relatorio(Me, frm_Rel_Armamentos_Mapas_Entrada_E_Saida, "frm_Rel_Armamentos_Mapas_Entrada_E_Saida",
                                 "Relatório Armamento Mapa Entradas e Saída", "Mapa Entradas e Saída", "Mapa Gerencial", 6)

    End Sub

    Private Sub ControleDeEntregasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControleDeEntregasToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_ControleEntrega, 2)
    End Sub

    Private Sub mnu_Local_Retirada_Click(sender As Object, e As EventArgs) Handles mnu_Ponto_Retirada.Click
        ' Created directly with MdiParent = Me and shown, without going through CentraMDIFilho.
        Dim local_retirada_frm As New frm_Ponto_Retirada With {.MdiParent = Me}
        local_retirada_frm.Show()
    End Sub

    Private Sub QuitaçãoDeDébitosAnualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitaçãoDeDébitosAnualToolStripMenuItem.Click
        ' A fresh instance replaces the shared field. The name string passed here is
        ' "frmQuitacaoDebitosAnual", not the field's own name.
        frmRelFinanceiroQuitacaoDebitosAnual = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frmRelFinanceiroQuitacaoDebitosAnual, "frmQuitacaoDebitosAnual", "Relatório de Quitação Anual de Débitos", "Recebimentos", "Quitação de Débitos Anual", 2)
    End Sub

    Private Sub btn_HubCount_Click(sender As Object, e As EventArgs) Handles btn_HubCount.Click
        ' The executable is expected in the application's startup folder. If the file is absent,
        ' the error box shows the full path that was checked.
        Dim appPath As String = Path.Combine(Application.StartupPath, "nMivorioHubCount.exe")

        If File.Exists(appPath) Then
            Process.Start(appPath)
        Else
            MessageBox.Show(String.Format("Arquivo não encontrado: {0}", appPath), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub mnu_ClassificacaoTributariaIBSCBS_Click(sender As Object, e As EventArgs) Handles mnu_ClassificacaoTributariaIBSCBS.Click
        CentraMDIFilho(Me, frm_ClassificacaoTributaria_IBS_CBS, 2)
    End Sub

    Private Sub CréditoPresumidoIBSCBSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CréditoPresumidoIBSCBSToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Credito_Presumido_IBS_CBS, 2)
    End Sub

    Private Sub mnuCentralCertificado_Click(sender As Object, e As EventArgs) Handles mnuCentralCertificado.Click
        Try
            ' The current state is read from the menu text: containing "(Ativo)" means active.
            ' That text is the only state this handler consults.
            If mnuCentralCertificado.Text.Contains("(Ativo)") Then
                ' Disabling needs a Yes confirmation. Answering No leaves both the service and the
                ' menu unchanged.
                If MessageBox.Show("Deseja realmente desativar o uso da Central de Certificados?", "Confirmação", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CentralCertificadosServico.DesabilitarCentralCertificados()
                    Funcoes.AtualizarStatusMenu(mnuCentralCertificado, False)
                End If
            Else
                ' Enabling passes the Boolean result of the configuration attempt to the menu
                ' update, so a failed setup leaves the menu marked inactive.
                Dim resultado As Boolean = Funcoes.ConfigurarCentralCertificados()
                Funcoes.AtualizarStatusMenu(mnuCentralCertificado, resultado)
            End If

        Catch exception As Exception
            ' Any exception is passed to Trata_Erros with its message and the current method name
            ' obtained through reflection.
            Trata_Erros($"{exception.Message}{vbCrLf}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, exception)
        End Try
    End Sub

    Private Sub btn_ReformaTributaria_Click(sender As Object, e As EventArgs) Handles btn_ReformaTributaria.Click
        CentraMDIFilho(Me, frm_ReformaTributaria, 5)
    End Sub

    Private Sub EventosReformaTributáriaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EventosReformaTributáriaToolStripMenuItem.Click
        Dim table As New frm_Eventos_Reforma_Tributaria With {.MdiParent = Me}
        table.Show()
    End Sub

    Private Sub mnu_NFe_Importar_Xml_NFCom_Click(sender As Object, e As EventArgs) Handles mnu_NFe_Importar_Xml_NFCom.Click
        CentraMDIFilho(Me, frm_Importar_NFCom, 7)
    End Sub

    Private Sub mnu_Estoque_Cadastros_NBS_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_NBS.Click
        ' The form is resolved from the Ninject kernel rather than created with New, so its
        ' constructor dependencies come from the kernel's bindings.
        CentraMDIFilho(Me, IoC.Kernel.Get(Of frm_Materiais_NBS), 3)
    End Sub

    Private Sub PainelDeVolumetriaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PainelDeVolumetriaToolStripMenuItem.Click
        Dim f As New frm_Volumetria With {.MdiParent = Me}
        f.Show()
    End Sub

    Private Sub mnu_DeclaracaoDeConteudoConfiguracoes_Click(sender As Object, e As EventArgs) Handles mnu_DeclaracaoDeConteudoConfiguracoes.Click
        CentraMDIFilho(Me, frm_DCe_Configuracoes, 0)
    End Sub

    Private Sub btnAssistenteIA_Click(sender As Object, e As EventArgs) Handles btnAssistenteIA.Click
        ' Searches only the forms owned by this window for a frmVisualizacaoWeb tagged
        ' "Assistente_IA". Object.Equals compares the boxed Tag string by value.
        Dim formularioExistente = Me.OwnedForms().OfType(Of frmVisualizacaoWeb)().FirstOrDefault(Function(f) Object.Equals(f.Tag, "Assistente_IA"))

        If (formularioExistente IsNot Nothing) Then
            ' An existing assistant window is brought forward and focused instead of opening a
            ' second one.
            formularioExistente.BringToFront()
            formularioExistente.Focus()
        Else
            Dim visualizacaoWebServico = New VisualizacaoWebServico()
            ' Otherwise a new assistant view is requested, with a token service resolved from the
            ' kernel. Reuse on later clicks works only if that window is owned by this form and
            ' carries the same tag.
            visualizacaoWebServico.VisualizarAssistenteIA(IoC.Kernel.Get(Of IIAMivorioTokenServico))
        End If
    End Sub

    Private Sub mnu_DeclacacaoDeConteudo_Click(sender As Object, e As EventArgs) Handles mnu_DeclacacaoDeConteudo.Click
        CentraMDIFilho(Me, frm_DCe, 0)
    End Sub

End Class
