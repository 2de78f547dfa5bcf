' Main MDI form startup and shutdown: signs the user in, loads settings into shared state and
' menus, and records logout on exit. The constructor creates the WPF application resources and the
' interop bootstrapper before showing the login view. The login data it stores is consumed when
' Load runs. Load creates the repositories, shows or hides menus from company, financial and user
' settings, and raises notices. On exit, FormClosing asks for confirmation, may cancel to open the
' backup form, and stamps the logout time. FormClosed then deletes report PDFs, logs the user out,
' ends a companion process and exits the application.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Diagnostics.Eventing.Reader
Imports System.Reflection
Imports System.Threading
Imports AutoMapper
Imports Caliburn.Micro
Imports Newtonsoft.Json
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels.EContador
Imports Mivorio.Empresarial.Design.ViewModels.Login
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.NotificacaoForm
Imports Mivorio.Empresarial.IntegracaoTalroLix.Integracao
Imports Mivorio.Empresarial.IntegracaoNps.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.Nps
Imports Mivorio.Empresarial.TalsaRo.View
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Agco
Imports Mivorio.Empresarial.Repositorio.BancoDados
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.PDV
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.UI.Formularios.Financeiro
Imports Mivorio.Empresarial.UI.Formularios.NTecnica
Imports Mivorio.Empresarial.UI.Importacao._1C
Imports Mivorio.Empresarial.UI.importacao.SPED
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Externos.ViewModel.NFSeNotaFacil
Imports System.IO
Imports System.Windows.Media.Animation

Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    ' Entities repository created at load, read by the PAF-ECF state check.
    Private _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio


    ''' <summary>
    ''' Runs only when FormClosing left e.Cancel False. Report PDFs are deleted and the user logged
    ''' out before the process ends.
    ''' </summary>
    Private Sub frm_Principal_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Excluir_PDF_Relatorios()
            LogoutUsuario()

            'Aqui Matamos o Mivorio Empresarial App Caso Ele Estiver Aberto e Não o Principal 
            Try
                ' Only the first process found with that name is killed. Any failure here is
                ' swallowed by the inner Try, so Application.Exit is still reached.
                Dim processEmpresarialApp As Process = Process.GetProcessesByName("Mivorio.Empresarial.App").FirstOrDefault()
                If processEmpresarialApp IsNot Nothing Then processEmpresarialApp.Kill()
            Catch ex As Exception

            End Try

            ' Application.Exit ends the message loop for every open form, including MDI children
            ' such as the backup form.
            Application.Exit()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the main form may close. The two early exits skip both the confirmation
    ''' prompts and the logout stamp.
    ''' </summary>
    Private Sub frm_Principal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '24/08/2010 -> No Mivorio Express Era Disparado o Processo de Fechamento Automaticamente.
            'Neste Caso Aqui Será Ignorado o Processo de FormClosing. Aguarda a Próxima Thread com O Backup.Finalizar_Aplicação.
            If Me.Tag = "FALHA CONEXÃO SQL SERVER" Then
                Exit Sub
            End If

            ' A True flag means shutdown was already decided. Returning without setting e.Cancel
            ' lets the close proceed without asking again.
            If X_Finalizar_Aplicacao = True Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando Configuração Backup Automático."
            ' DoEvents repaints the status bar before the blocking query below.
            Application.DoEvents()

            'Se Usuario Estiver Configurado para Lembrar do Backup Ele Apresentará a Mensagem
            If CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_LEMBRAR_BACKUP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                ' On Yes, a second prompt offers the backup. Declining it leaves e.Cancel False,
                ' so closing continues and the logout stamp is written.
                If MsgBox("Confirma Finalizar Aplicação?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                    '43258 - Abre a tela de backup somente após saber que o usuário confirmou o fechamento do Mivorio
                    '44052 - Notificado abrindo interface de backup de maneira errada - Thread aberta molestando o backup
                    If MsgBox("Lembre-se de Fazer o Backup!" & vbCrLf &
                              "Deseja Fazer o Backup Agora?",
                              CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        If Not frm_Empresa_Selecao.IsDisposed Then frm_Empresa_Selecao.Close()

                        ' Stores this form's name in the shared frm_Chamou before the backup form
                        ' is opened as an MDI child.
                        frm_Chamou = Me.Name

                        'Centralização de forms no MDI
                        CentraMDIFilho(Me, frm_Backup, 8)

                        ' Keeps the main form alive while the backup form is open. Because
                        ' e.Cancel is now True, the logout update below is skipped.
                        e.Cancel = True

                    End If
                Else
                    ' Answering No to the first prompt resets the flag and keeps the application
                    ' running.
                    X_Finalizar_Aplicacao = False
                    e.Cancel = True
                End If
            Else
                If MsgBox("Confirma Finalizar Aplicação?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                    X_Finalizar_Aplicacao = False
                    e.Cancel = True
                End If
            End If

            If X_Saiu_Logoff = False Then

                ' The logout time is written only when a user is logged in, the close was not
                ' cancelled and a server process id was captured.
                If Codigo_Usuario > 0 AndAlso e.Cancel = False AndAlso Cd_SPID_BD <> 0 Then

                    ' Identifies the open login row by user, server process and application title.
                    ' For example, user 7 on process 53 yields "CD_USUARIO = 7 AND CD_SPID = 53
                    ' AND DS_APLICATIVO = '<title>'".
                    Dim whereLogin As String = "CD_USUARIO = " & Codigo_Usuario & " AND CD_SPID = " & Cd_SPID_BD & " AND DS_APLICATIVO = '" & My.Application.Info.Title & "'"
                    ' On a day-month-year server, DT_LOGIN is read as text through CONVERT style
                    ' 113 and compared as that same text. The logout time comes from GETDATE on
                    ' the server.
                    If Ds_Dateformat = "dmy" Then
                        Dim DT_LOGIN = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DT_LOGIN", "TBL_USUARIOS_LOGIN", whereLogin & " AND DT_LOGOUT IS NULL", "CONVERT(CHAR(24), DT_LOGIN, 113)",
                            "")
                        CnBanco.Execute("UPDATE dbo.TBL_USUARIOS_LOGIN SET DT_LOGOUT = CONVERT(CHAR(24), GETDATE(), 13) WHERE " & whereLogin & " AND DT_LOGIN = '" & DT_LOGIN & "'")
                    Else
                        ' Otherwise the raw login value is read and both dates are sent as
                        ' yyyy-MM-dd HH:mm:ss. That format is read the same way whatever the
                        ' server's date format.
                        Dim DT_LOGIN = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DT_LOGIN", "TBL_USUARIOS_LOGIN", whereLogin & " AND DT_LOGOUT IS NULL", "", "")
                        ' Skips the update when no open login row was found. CDate would throw on
                        ' an empty value.
                        If Not String.IsNullOrEmpty(DT_LOGIN) Then
                            CnBanco.Execute("UPDATE dbo.TBL_USUARIOS_LOGIN SET DT_LOGOUT = '" & Format(Busca_DataHora_Servidor(5), "yyyy-MM-dd HH:mm:ss") & "' WHERE " & whereLogin & " AND DT_LOGIN = '" & Format(CDate(DT_LOGIN), "yyyy-MM-dd HH:mm:ss") & "'")
                        End If
                    End If

                End If

            End If

            ' Resets the status text even when the close was cancelled.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Under a PDV licence, the quote, pre-sale and service-order menu items are disabled. Nothing
    ''' here enables them again when the licence flag is False.
    ''' </summary>
    Private Sub Get_Licenca_PDV()

        Try


            'Se For Licen. PDV Desabilitaremos os Items de OR e OS
            If X_PDV = True Then
                mnu_Faturamento_Orcamentos_Configuracoes.Enabled = False
                mnu_Faturamento_Orcamentos_Emissao.Enabled = False
                mnu_Faturamento_PreVenda.Enabled = False

                mnu_Faturamento_OS_Agrupamento.Enabled = False
                mnu_Faturamento_OS_Configuracoes.Enabled = False
                mnu_Faturamento_OS_Emissao.Enabled = False

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Creates the single WPF Application object so that WPF views hosted from this form can
    ''' resolve the shared style dictionaries. A second WPF Application in the same AppDomain
    ''' throws, so this must run only once.
    ''' </summary>
    Private Sub CarregarRecursosDesign()
        Dim app = New System.Windows.Application()
        Dim resources =
             CType(System.Windows.Application.LoadComponent(
                    New Uri("Mivorio.Empresarial.Design;component/Estilos.xaml", UriKind.Relative)),
                         System.Windows.ResourceDictionary)

        ' Merged dictionaries make the styles available application-wide to every WPF window
        ' opened afterwards.
        app.Resources.MergedDictionaries.Add(resources)

        Dim cestolinhas =
             CType(System.Windows.Application.LoadComponent(
                    New Uri("Mivorio.Empresarial.Design;component/Estilos.xaml", UriKind.Relative)),
                         System.Windows.ResourceDictionary)

        app.Resources.MergedDictionaries.Add(cestolinhas)
    End Sub

    ''' <summary>
    ''' The bootstrapper must be initialized before any ChamarTela call that receives boot,
    ''' including the login view.
    ''' </summary>
    Private Sub InciarBootWPF()
        boot = New InteropBootstrapper()
        boot.Initialize()
    End Sub

    Public Sub ChamarTelaLogin()
        Dim vm = New LoginViewModel(Mivorio.Empresarial.Entities.Padroes.Enum.Sistema.Empresarial, $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}.{My.Application.Info.Version.Revision}")

        IntegracaoWindowsForms.ChamarTela(boot, vm, "Integração ecommerce")

        ' No login data means the login was not completed. End then stops the whole process
        ' immediately, before the form is ever shown.
        If vm.DadosLoginRealizado Is Nothing Then
            Me.Close()
            End
        Else
            ' Kept for Load, which passes it to IntegracaoLogin before any repository is created.
            _dadosLogin = vm.DadosLoginRealizado
        End If
    End Sub

    ''' <summary>
    ''' Without EDoc authorization, the three items are removed from the dropdown. Their parent gets
    ''' the same "*" Tag used on the hidden cooperative menu.
    ''' </summary>
    Private Sub VerificarAutorizacaoEDoc()
        'Não visualizar as opções no momento de Edoc/Zen
        If Not X_EDoc Then
            ConfiguraçõesZenToolStripMenuItem.DropDownItems.Remove(mnuQDrive)
            ConfiguraçõesZenToolStripMenuItem.DropDownItems.Remove(mnuEDoc)
            ConfiguraçõesZenToolStripMenuItem.DropDownItems.Remove(mnuEdocClientes)
            ConfiguraçõesZenToolStripMenuItem.Tag = "*"
        End If
    End Sub

    ''' <summary>
    ''' Order matters: controls, then WPF resources, then the bootstrapper, then login. Load
    ''' therefore always finds _dadosLogin set.
    ''' </summary>
    Sub New()

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        CarregarRecursosDesign()
        InciarBootWPF()
        ChamarTelaLogin()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
    End Sub

    Private Sub InicializarDadosFrmPrincipal()
        Dim versao As String

        Try
            ' Removes a leftover UI assembly beside the executable. A locked or missing file is
            ' ignored so startup continues.
            If File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "Mivorio.Empresarial.UI.dll")) Then
                File.Delete(Path.Combine(My.Application.Info.DirectoryPath, "Mivorio.Empresarial.UI.dll"))
            End If
        Catch ex As Exception

        End Try

        versao = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}.{My.Application.Info.Version.Revision}"
        st_Versao.Text = $"Versão: {versao}"
        ' Appends to the item's current text, so calling this method twice would repeat the
        ' version.
        mnu_Ajuda_Versao_Atual.Text = $"{mnu_Ajuda_Versao_Atual.Text}: {versao}"
        st_DtServidor.Text = Dt_Servidor_Login
        st_Usuario.Text = DescricaoLoginConectar
    End Sub

    Private Sub frm_Principal_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Runs first, so the login data is integrated before the code below reads the shared
            ' company, branch and user codes.
            Call New IntegracaoLogin().IntegrarDados(_dadosLogin)

            _financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _npsServico = New NpsServico(RepositorioBaseEmpresarial.ObterInstancia, CInt(Codigo_Usuario))
            _bancoDadosRepositorio = New BancoDadosRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            EcommerceToolStripMenuItem.Enabled = False
            EcommerceToolStripMenuItem.Visible = False
            PluggToStripMenuItem.Enabled = False
            PluggToStripMenuItem.Visible = False

            VerificarAutorizacaoEDoc()
            InicializarDadosFrmPrincipal()
            ExibirFormularioReformaTributaria()
            ' The company selection form is shown here, and again from the Catch if Load fails, so
            ' the user can still pick a company.
            Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)
            ExibirFormularioAvisoOpcoesTransmissao()

            ' When no configuration is returned, the two cash-closing items keep their designer
            ' visibility. Any nonzero conference mode shows them.
            Dim configuracoes As ConfiguracoesFinanceiro = _financeiroRepositorio.ObterConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial))
            If configuracoes IsNot Nothing Then
                tsmFechamentoCaixa.Visible = configuracoes.ModoConferenciaCaixa <> 0
                btnMenuHistoricoCaixa.Visible = configuracoes.ModoConferenciaCaixa <> 0
            End If

            tim_NTecnica.Enabled = True

            Dim dsImpostos As New DataSet
            dsImpostos = Get_Configuracoes_Impostos()
            ' Only the first row of the first table is read. An empty result leaves
            ' X_Regra_Pis_Cofins_CSLL unchanged.
            If dsImpostos.Tables.Count > 0 AndAlso dsImpostos.Tables(0).Rows.Count > 0 Then
                X_Regra_Pis_Cofins_CSLL = CBool(dsImpostos.Tables(0).Rows(0)("X_REGRA_PIS_COFINS_CSLL_CUMULATIVA").ToString())
            End If

            Carrega_Imagens()
            Get_Codigo_Revenda()

            ' Failures while reading financial or company settings are swallowed so the rest of
            ' Load still runs. Globals not yet assigned keep their previous values.
            Try
                Dim dsFinanceiro As New DataSet
                dsFinanceiro = Get_Configuracoes_Financeiras()
                If dsFinanceiro.Tables.Count > 0 AndAlso dsFinanceiro.Tables(0).Rows.Count > 0 Then
                    X_Custos_Parcelas = CBool(dsFinanceiro.Tables(0).Rows(0)("X_DESDOBRAR_CUSTOS_PARCELAS").ToString())
                    Nr_Conta_CTB_Adiantamento = dsFinanceiro.Tables(0).Rows(0)("CD_CONTA_CTB_ADIANTAMENTO").ToString()
                    Nr_Conta_CTB_Adiantamento_Fornecedor = dsFinanceiro.Tables(0).Rows(0)("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR").ToString()
                    Cd_Conta_Ctb_Cliente_Exterior = dsFinanceiro.Tables(0).Rows(0)("CD_CONTA_CTB_CLIENTE_EXTERIOR").ToString()
                End If

                Dim dsEmpresa As New DataSet
                dsEmpresa = Get_Configuracoes_Empresa()
                If dsEmpresa.Tables.Count > 0 AndAlso dsEmpresa.Tables(0).Rows.Count > 0 Then
                    ' Company type 11 shows the cooperative menu. Any other type, for example 3,
                    ' hides it and marks it with "*".
                    If CDbl(dsEmpresa.Tables(0).Rows(0)("NR_TIPO_EMPRESA").ToString()) <> 11 Then
                        mnu_Financeiro_Cooperativa.Visible = False
                        mnu_Financeiro_Cooperativa.Tag = "*"
                    Else
                        mnu_Financeiro_Cooperativa.Visible = True
                    End If
                End If

            Catch ex As Exception

            End Try

            ' The update-scripts menu and its separator stay visible only for administrators or
            ' the master login.
            If Not X_Usuario_Administrador AndAlso DescricaoLoginConectar <> Ds_Usuario_Master Then
                mnu_Administracao_ScriptsAtualizacao.Visible = False
                mnu_Administracao_SeparadorScriptsAtualizacao.Visible = False
            End If

            mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Visible = X_Custos_Parcelas
            ' The item is also removed from its dropdown, not only hidden.
            If Not X_Custos_Parcelas Then
                mnu_Contabilidade_Relatorios_Contabeis_Custos.DropDownItems.Remove(mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3)
            End If

            ' A null company here throws into the outer Catch, which skips everything below.
            If New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterEmpresa(CInt(Codigo_Empresa)).MetodoGerarObservacaoLeiTransparencia = 1 Then
                Try
                    Dim dtFim As String = Busca_Campo_Tabela("frm_Principal_Load", Me.Name, "DT_FIM", "dbo.TBL_MATERIAIS_NCM_ESTADO NCM_ESTADO INNER JOIN dbo.TBL_EMPRESAS_FILIAIS FILIAIS ON FILIAIS.CD_FILIAL = NCM_ESTADO.CD_FILIAL AND FILIAIS.CD_EMPRESA = NCM_ESTADO.CD_EMPRESA", $"FILIAIS.CD_EMPRESA = {Codigo_Empresa}", "", "")
                    Dim dataFim As Date
                    ' A parse failure or the default Date.MinValue gives no notice. The IBPT
                    ' notice appears only when the end date is in the past.
                    If Not String.IsNullOrWhiteSpace(dtFim) AndAlso Date.TryParse(dtFim, dataFim) AndAlso dataFim > Date.MinValue AndAlso dataFim < Date.Now Then
                        ChamarNotificacao(String.Format("Período de vigência das {0} Alíquotas do IBPT Vencido.", vbCrLf), TipoNotificacao.Aviso, Nothing, Nothing)
                    End If
                Catch ex As Exception

                End Try
            End If

            Dim dataAtualizacao As Date
            If Date.TryParse(Busca_Campo_Tabela("", Me.Name, "DT_ATUALIZACAO_SISTEMA", "TBL_CONFIGURACOES_SERVER_APP", "", "", ""), dataAtualizacao) Then
                ' Whole days between the last system update and the server date. For example, 50
                ' days gives a warning and 65 gives an error, while under 45 or 75 and above gives
                ' no notice.
                Dim diasSemAtualizacao As Long = DateDiff(DateInterval.Day, dataAtualizacao, Busca_DataHora_Servidor(4))
                If diasSemAtualizacao >= 45 AndAlso diasSemAtualizacao < 60 Then
                    ChamarNotificacao("O Mivorio Empresarial em seu servidor está há mais de 45 dias sem atualização.", TipoNotificacao.Aviso, Nothing, Nothing)
                ElseIf diasSemAtualizacao >= 60 AndAlso diasSemAtualizacao < 75 Then
                    ChamarNotificacao("O Mivorio Empresarial em seu servidor está há mais de 60 dias sem atualização.", TipoNotificacao.Erro, Nothing, Nothing)
                End If
            End If

            mnu_Contabilidade_Plano_Contas_SKC.Visible = CBool(Verifica_Dados_Adicionais_Filial())

            st_Status.Text = "Pronto."

            ' The query's default of False leaves the Flex menu disabled when no value is found.
            mnu_Faturamento_Flex.Enabled = retornarValorConsulta(Of Boolean)($"SELECT X_UTILIZA_FLEX FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)

            _faturamentoRepositorio = New FaturamentoRepositorio()
            _pdvImpressora = New PdvRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ValidarConfiguracaoMenuOpcionalIntegracao()
            ValidarConfiguracaoMobile()

            ' Runs on every load and overwrites the validation type on every row of the table.
            CnBanco.Execute("UPDATE TBL_CONFIGURACOES_PAF_ECF SET DS_TIPO_VALIDACAO = 'Reducao'")

            ' AndAlso short-circuits, so the printer count query and the CNAE lookup run only when
            ' both executables exist. The validator starts only if the company also has at least
            ' one active ECF-IF printer and a listed CNAE.
            If File.Exists(My.Application.Info.DirectoryPath & "\nMivorioPDVPAFValidacoes.exe") AndAlso
               File.Exists(My.Application.Info.DirectoryPath & "\prj_PDV.exe") AndAlso
               retornarValorConsulta(Of Integer)($"select count(*) from TBL_PDV_IMPRESSORAS where X_ATIVO = 1 AND DS_TIPO_ECF = 'ECF-IF' AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", 0, False) > 0 AndAlso
               VerificarCNAE() Then
                Process.Start(My.Application.Info.DirectoryPath & "\nMivorioPDVPAFValidacoes.exe")
            End If

            AtivarRelatorioTalroLix()

            ' The service gets its database context from the IoC kernel. RealizarIntegracaoAgco is
            ' evaluated once for each of the two menu items.
            _buscarIntegracaoAgcoServico = New BuscarIntegracaoAgcoServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(Codigo_Usuario))
            IntegracaoAGCOToolStripMenuItem.Visible = _buscarIntegracaoAgcoServico.RealizarIntegracaoAgco()
            ConferênciaLançamentosAGCOToolStripMenuItem.Visible = _buscarIntegracaoAgcoServico.RealizarIntegracaoAgco()

            ' Runs after the menu settings above, so any changes it makes to the screens are
            ' applied last.
            AlterarTelasConformeRamoAtividade(Me)

            st_Status.Text = "Limpando tabelas temporárias..."
            Application.DoEvents()

            ' Fire-and-forget: exceptions thrown inside the task are not caught by this Catch.
            ' Load finishes without waiting for the cleanup.
            Task.Run(Function() LimparTabelasTemporarias())
        Catch ex As Exception
            ' Errors carrying the API connection message are not reported. The company selection
            ' form is still shown either way.
            If Not ex.Message.Contains("Não foi possível realizar a conexão com a Api.") Then
                Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
            End If
            Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)
        End Try
    End Sub

    Private Sub ExibirFormularioReformaTributaria()
        ' Shown to every login except the master one until the user has accepted the tax-reform
        ' notice.
        If DescricaoLoginConectar <> Ds_Usuario_Master AndAlso Not AceitarAvisoReformaTributaria Then
            IntegracaoWindowsForms.ChamarTela(boot, New ReformaTributariaInformacaoViewModel(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Usuario), "Integração ecommerce")
        End If
    End Sub

    ''' <summary>
    ''' The transmission-options notice appears only when several conditions hold. The login must
    ''' not be the master one and an NFS-e configuration must exist. The user must not yet be
    ''' flagged as warned, and the configured API must be neither NotaFacil nor Nacional.
    ''' </summary>
    Private Sub ExibirFormularioAvisoOpcoesTransmissao()
        If DescricaoLoginConectar <> Ds_Usuario_Master Then
            Dim configuracaoNfse As ConfiguracaoNfse = New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial))
            If configuracaoNfse IsNot Nothing Then
                Dim usuario = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(CInt(Codigo_Usuario))
                If usuario IsNot Nothing AndAlso Not usuario.AvisoNfse Then
                    Dim tipoApi As ETipoApiNfse = CType(configuracaoNfse.UtilizaApi, ETipoApiNfse)
                    If Not {ETipoApiNfse.NotaFacil, ETipoApiNfse.Nacional}.Contains(tipoApi) Then
                        IntegracaoWindowsForms.ChamarTela(boot, New AvisoOpcoesTransmissaoViewModel(RepositorioBaseEmpresarial.ObterInstancia, CInt(Codigo_Usuario)), "Integração ecommerce")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes dashes and slashes from the company CNAE, so "1234-5/67" becomes "1234567". Returns
    ''' True only if that value is in the required list; a Nothing result gives False.
    ''' </summary>
    Public Function VerificarCNAE() As Boolean
        Dim cnae As String = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(RetornarPesquisaCNAEEmpresa())

        If cnae IsNot Nothing AndAlso Funcoes.Contains(cnae.Replace("-", "").Replace("/", ""), RetornarCNAEsObrigatoriosTransmissao().ToArray()) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' ISNULL turns a null CNAE into an empty string. The inner joins return no row when the
    ''' company lacks a linked entity or federal activity.
    ''' </summary>
    Public Function RetornarPesquisaCNAEEmpresa() As String
        Dim sql As New System.Text.StringBuilder()
        sql.AppendLine("SELECT ISNULL(NR_CNAE, '') AS NR_CNAE")
        sql.AppendLine("FROM TBL_EMPRESAS")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_EMPRESAS.CD_ENTIDADE")
        sql.AppendLine("INNER JOIN TBL_ATIVIDADE_FEDERAL ON TBL_ATIVIDADE_FEDERAL.CD_ATIVIDADE_FEDERAL = TBL_ENTIDADES.CD_ATIVIDADE_FEDERAL")
        sql.AppendLine($"WHERE TBL_EMPRESAS.CD_EMPRESA = {Codigo_Empresa}")
        Return sql.ToString()
    End Function
End Class
