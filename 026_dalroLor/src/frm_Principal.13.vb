' Runs the main window's startup checks and several of its menu actions. When the form is first
' shown, per-user flags in TBL_USUARIOS decide which pending-item search windows open. User
' configuration and department permissions then build a filter for today's unfinished commitments,
' and the stock, permission download and database size checks follow, with the status bar updated
' and DoEvents called between steps. A Finally block re-applies technical-note state, per-user
' menu control and the admin-only scripts menu even after an early return or an error. Logoff
' closes the current login record, disposes the child windows and restarts login and company
' selection in a fixed order, while the remaining handlers open child forms through
' CentraMDIFilho.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json
Imports Ninject
Imports Mivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.PermissoesTelas
Imports Mivorio.Empresarial.Repositorio
Imports System.Linq.Expressions
Imports Mivorio.Empresarial.Negocios.Integracoes

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "[FRM_PRINCIPAL_PROCESSAMENTO]"

    ''' <summary>
    ''' Read by VerificarTamanhoBanco. If it is Nothing when that method runs, the resulting
    ''' exception is caught there and passed to Trata_Erros, so no size warning appears.
    ''' </summary>
    Private _bancoDadosRepositorio As Mivorio.Empresarial.Repositorio.BancoDados.BancoDadosRepositorio
    ''' <summary>
    ''' Shared by NpsApi and ExecutarNotificacaoNps, so the service that found a survey is the same
    ''' one that later updates it.
    ''' </summary>
    Private _npsServico As Negocios.Integracoes.Nps.NpsServico

    ''' <summary>
    ''' Runs once when the window first appears. Each step sets st_Status and calls DoEvents so the
    ''' label repaints before the next synchronous database call blocks the UI thread.
    ''' </summary>
    Private Sub frm_Principal_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Starts as False. If the user configuration returns no table or no row, it stays False
        ' and only the user's own commitments are counted later.
        Dim Sq_Usuario_Visualiza_Compromissos_Hoje As Boolean
        Try
            ' When the title holds this error marker, the startup checks are skipped. Return
            ' inside Try still runs the Finally block, so notes, menu control and the admin menu
            ' are applied anyway.
            If Text = " << ERRO 486 >> " Then
                Return
            End If

            Loading_Inicia(False)

            st_Status.Text = "Aguarde... Verificando Compromissos de Hoje."
            Application.DoEvents()

            ' Only the date part of this server value is used later, formatted as yyyyMMdd, to
            ' match today's commitments.
            Dim Dt_Data_Hora_Aleatoria As String = Busca_DataHora_Servidor(1)

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Ordens de Compra Pendentes."
            Application.DoEvents()

            ' The value of the user's flag column is used directly as the If condition. Each of
            ' the following flag blocks opens its own pending-item window independently, so
            ' several windows can open in turn.
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_ORDEM_COMPRA_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Compras_Ordem_Compra_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Solicitações de Compra Pendentes."
            Application.DoEvents()

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_SOLICITACAO_COMPRA_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Compras_Solicitacoes_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Pedidos Pendentes."
            Application.DoEvents()

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_PEDIDOS_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Pedidos_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Ordem de Produção Pendentes."
            Application.DoEvents()

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_ORDEM_PRODUCAO_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Ordem_Producao_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Orçamentos Pendentes."
            Application.DoEvents()

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_ORCAMENTOS_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Orcamentos_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Requisição Pendentes."
            Application.DoEvents()

            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_REQUISICAO_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Requisicao_Pendentes)
            End If

            st_Status.Text = "Aguarde... Verificando se Usuário Visualiza Orçamentos Pendentes."
            Application.DoEvents()

            ' This check uses the service-order flag and opens the service-order window, whatever
            ' the status text above it says.
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIBIR_ORDEM_SERVICO_PENDENTE", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                CentraBusca_Pendencias(Me, frm_Busca_Ordem_Servico_Pendentes)
            End If

            'Verifica se os Dados Adicionais Estão Preenchidos e se o Cliente Utiliza o SKC.
            If Verifica_Dados_Adicionais_Filial() = False Then
                ' When additional branch data is missing, the SKC chart-of-accounts menu is hidden
                ' and its Tag is set to "*". Only the visible branch leaves Tag unchanged.
                mnu_Contabilidade_Plano_Contas_SKC.Visible = False
                mnu_Contabilidade_Plano_Contas_SKC.Tag = "*"
            Else
                mnu_Contabilidade_Plano_Contas_SKC.Visible = True
            End If

            st_Status.Text = "Aguarde... Verificando Compromissos de Hoje."
            Application.DoEvents()

            Dim Ds_Usuario_Configuracao As New DataSet
            Dim Sq_Departamento_Usuario As String = String.Empty
            Dim Sq_Ds_Todos_Departamentos_Usuario As String = "CD_DEPARTAMENTO IS NULL"
            Dim Sq_Consulta_Departamentos As String = ""

            ' Row 0 of the first table supplies both the view-all-commitments flag and the
            ' internal salesperson code.
            Ds_Usuario_Configuracao = Get_Configuracoes_Usuario()
            If Ds_Usuario_Configuracao.Tables.Count > 0 Then
                If Ds_Usuario_Configuracao.Tables(0).Rows.Count > 0 Then
                    ' The column value is converted to text and then assigned to a Boolean, so the
                    ' stored value must convert to True or False.
                    Sq_Usuario_Visualiza_Compromissos_Hoje = Ds_Usuario_Configuracao.Tables(0).Rows(0).Item("X_EXIBIR_COMPROMISSOS_OUTROS_USUARIOS").ToString
                    ' A DBNull or non-numeric code fails IsNumeric and falls to 0 instead of
                    ' making CLng throw.
                    If IsNumeric(Ds_Usuario_Configuracao.Tables(0).Rows(0).Item("CD_VENDEDOR_INTERNO")) Then
                        CodigoVendedorInternoConfigUsuario = CLng(Ds_Usuario_Configuracao.Tables(0).Rows(0).Item("CD_VENDEDOR_INTERNO"))
                    Else
                        CodigoVendedorInternoConfigUsuario = 0
                    End If
                End If
            End If

            ' The user's own department seeds the filter. The filter always keeps the IS NULL
            ' clause, so commitments with no department still match.
            Sq_Departamento_Usuario = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_DEPARTAMENTO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            If IsNumeric(Sq_Departamento_Usuario) Then
                ' Worked example: if the user's department is 3 and the permissions table returns
                ' 5 and 7, the filter becomes "CD_DEPARTAMENTO IS NULL OR CD_DEPARTAMENTO = 3 OR
                ' CD_DEPARTAMENTO = 5 OR CD_DEPARTAMENTO = 7".
                Sq_Ds_Todos_Departamentos_Usuario = Sq_Ds_Todos_Departamentos_Usuario & " OR CD_DEPARTAMENTO = " & Sq_Departamento_Usuario & ""
            End If

            Dim rsDepartamentos As New ADODB.Recordset
            With rsDepartamentos
                .ActiveConnection = CnBanco
                ' A client-side cursor is set before opening so that RecordCount reports the real
                ' row count used in the check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sq_Consulta_Departamentos = "SELECT CD_DEPARTAMENTO FROM DBO.TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsDepartamentos, Sq_Consulta_Departamentos)
                Sq_Consulta_Departamentos = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Both branches append one OR clause for every returned permission row. The
                    ' Else branch appends the first row before its loop and the rest inside it.
                    If IsNumeric(Sq_Departamento_Usuario) Then
                        Do Until .EOF
                            Sq_Ds_Todos_Departamentos_Usuario = Sq_Ds_Todos_Departamentos_Usuario & " OR CD_DEPARTAMENTO = " & .Fields("CD_DEPARTAMENTO").Value

                            .MoveNext()

                        Loop
                    Else
                        Sq_Ds_Todos_Departamentos_Usuario = Sq_Ds_Todos_Departamentos_Usuario & " OR CD_DEPARTAMENTO = " & .Fields("CD_DEPARTAMENTO").Value
                        .MoveNext()

                        Do Until .EOF
                            Sq_Ds_Todos_Departamentos_Usuario = Sq_Ds_Todos_Departamentos_Usuario & " OR CD_DEPARTAMENTO = " & .Fields("CD_DEPARTAMENTO").Value

                            .MoveNext()

                        Loop
                    End If
                End If
                Sq_Ds_Todos_Departamentos_Usuario = Sq_Ds_Todos_Departamentos_Usuario
                .Close()
            End With
            rsDepartamentos = Nothing

            ' When the flag is True, every user's unfinished commitments for today in the allowed
            ' departments are counted. Otherwise CD_USUARIO_COMPROMISSO limits the count to this
            ' user's own.
            If Sq_Usuario_Visualiza_Compromissos_Hoje = True Then
                ' The department OR chain is wrapped in parentheses so it does not bind with the
                ' AND conditions after it. The agenda opens only if the count is above zero and
                ' X_Exibir_Compromissos_Pendentes is also True.
                If Busca_Count("TBL_AGENDA_COMPROMISSOS", "(" & Sq_Ds_Todos_Departamentos_Usuario & ") AND X_FINALIZADO = 0 AND DT_COMPROMISSO = CONVERT(DATETIME, '" & Format(CDate(Dt_Data_Hora_Aleatoria), "yyyyMMdd") & "', 102)") > 0 Then
                    If X_Exibir_Compromissos_Pendentes = True Then
                        ' This path sets frm_Nome to "CHAMOU_CADASTRO_HOJE" before opening the
                        ' agenda form. The agenda button sets "CHAMOU_CADASTRO" before opening the
                        ' same form.
                        frm_Nome = "CHAMOU_CADASTRO_HOJE"
                        CentraMDIFilho(Me, frm_Agenda_Compromissos, 0)
                    End If
                End If
            Else
                If Busca_Count("TBL_AGENDA_COMPROMISSOS", "(" & Sq_Ds_Todos_Departamentos_Usuario & ") AND CD_USUARIO_COMPROMISSO = " & Codigo_Usuario & " AND X_FINALIZADO = 0 AND DT_COMPROMISSO = CONVERT(DATETIME, '" & Format(CDate(Dt_Data_Hora_Aleatoria), "yyyyMMdd") & "', 102)") > 0 Then
                    If X_Exibir_Compromissos_Pendentes = True Then
                        frm_Nome = "CHAMOU_CADASTRO_HOJE"
                        CentraMDIFilho(Me, frm_Agenda_Compromissos, 0)
                    End If
                End If
            End If

            Verifica_Estoque_Minimo()

            st_Status.Text = "Baixando permissões."
            ' VerificaListaDirect runs on a thread-pool task while the database size check
            ' continues here. Any exception it throws stays inside the task and is not caught by
            ' this Try.
            Dim objThread As Task =
                New Task(
                    Sub()
                        VerificaListaDirect()
                    End Sub)

            objThread.Start()

            VerificarTamanhoBanco()

            st_Status.Text = "Pronto."

            Loading_Fim(False)


            ' Runs last, after the loading indicator is closed, so an exception here still reaches
            ' the Catch below.
            AvisosComerciais()

        Catch ex As Exception
            ' After reporting the error, the company selection dialog is shown again so the user
            ' can pick a company.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)
        Finally
            ' Technical notes are always turned off first. A desabilitar.blog file in the
            ' application folder keeps them disallowed; when the file is absent they are allowed
            ' and the timer is started.
            ControladorNotaTecnica.Ativo = False
            If File.Exists(My.Application.Info.DirectoryPath & "\desabilitar.blog") Then
                X_Permite_Ativar_Notas_Tecnicas = False
            Else
                X_Permite_Ativar_Notas_Tecnicas = True
                tim_NTecnica.Enabled = True
            End If
            Loading_Fim(False)

            'Aplicar controle dos menus
            Dim controleMenus As Negocios.Usuarios.ControleMenusServico = New Negocios.Usuarios.ControleMenusServico(DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Usuario)

            ' Applied in Finally so menu permissions take effect even when startup returned early
            ' or failed.
            controleMenus.ExecutarConfiguracao(menu, menu_Suspenso)

            ' Only administrators, or a login whose description matches the master user, get the
            ' update-scripts menu.
            If _
                X_Usuario_Administrador OrElse
                DescricaoLoginConectar = Ds_Usuario_Master Then

                ' The Contains check keeps the separator and item from being added a second time
                ' if this code runs again.
                If Not _
                    mnu_Administracao.DropDownItems.Contains(mnu_Administracao_ScriptsAtualizacao) Then

                    mnu_Administracao.DropDownItems.Add(mnu_Administracao_SeparadorScriptsAtualizacao)
                    mnu_Administracao.DropDownItems.Add(mnu_Administracao_ScriptsAtualizacao)
                End If

                mnu_Administracao_ScriptsAtualizacao.Visible = True

                mnu_Administracao_SeparadorScriptsAtualizacao.Visible = True
            End If
        End Try

        Loading_Fim(False)
    End Sub
    ''' <summary>
    ''' Resolves the database context from the Ninject kernel and looks up the user row whose Codigo
    ''' equals Codigo_Usuario. FirstOrDefault returns Nothing when no row matches.
    ''' </summary>
    Private Sub AvisosComerciais()
        Dim contexto = Negocios.IoC.Kernel.Get(Of BancoContexto)()

        Dim usuarioStone =
            contexto.BuscarTodosRegistros(Of Empresarial.BD.Tabelas.GerenciadorEmpresa.Usuario)() _
                    .FirstOrDefault(Function(x) x.Codigo = Codigo_Usuario)
    End Sub
    ''' <summary>
    ''' Warns only for SQL Server Express databases approaching the 10 GB limit. At most one message
    ''' is shown, because the three size bands do not overlap.
    ''' </summary>
    Private Sub VerificarTamanhoBanco()
        Try
            Dim dadosTamanhoBanco As Empresarial.Entities.Configuracoes.DadosTamanhoBanco = _bancoDadosRepositorio.ObterTamanhoBanco()

            Dim mensagemNotificacao = String.Empty
            ' TamanhoBanco is text with a " GB" suffix and a dot decimal. For example, "9.75 GB"
            ' becomes "9,75", which gives 9.75 and falls in the 9.5–10 band.
            Dim tamanhoBanco = Funcoes.ToDecimal(dadosTamanhoBanco.TamanhoBanco.Replace(" GB", "").Replace(".", ","), 0)

            'Versão Express
            If dadosTamanhoBanco.Versao.IndexOf("Express") >= 0 Then
                'O banco de dados SQL Server da versão Express pode ter no máximo 10GB de tamanho, logo, notificamos que chegou a 9GB.
                If tamanhoBanco >= 9 And tamanhoBanco < 9.5 Then
                    mensagemNotificacao =
                    String.Format("Atenção!{0}O Banco de Dados SQL Server atingiu o tamanho de {1} de um tamanho máximo de 10 GB de sua versão do SQL Server.{0}Por gentileza, entre em contato com o suporte para avaliação de sua versão do SQL Server.",
                                  vbNewLine,
                                  dadosTamanhoBanco.TamanhoBanco)
                End If

                'O banco de dados SQL Server da versão Express pode ter no máximo 10GB de tamanho, logo, notificamos que chegou a 9,5GB e que está bem próximo do tamanho máximo de 10GB.
                If tamanhoBanco >= 9.5 And tamanhoBanco < 10 Then
                    mensagemNotificacao =
                    String.Format("Atenção!{0}O Banco de Dados SQL Server atingiu o tamanho de {1} de um tamanho máximo de 10 GB de sua versão do SQL Server.{0}Por gentileza, com brevidade, entre em contato com o suporte para avaliação de sua versão do SQL Server.",
                                  vbNewLine,
                                  dadosTamanhoBanco.TamanhoBanco)
                End If

                'O banco de dados SQL Server da versão Express pode ter no máximo 10GB de tamanho, logo, notificamos que chegou a 10GB e que atingiu o tamanho máximo suportado.
                If tamanhoBanco >= 10 Then
                    mensagemNotificacao =
                    String.Format("Atenção!{0}O Banco de Dados SQL Server atingiu o tamanho de {1} de um tamanho máximo de 10 GB de sua versão do SQL Server.{0}Por gentileza, com urgência, entre em contato com o suporte para avaliação de sua versão do SQL Server.",
                                  vbNewLine,
                                  dadosTamanhoBanco.TamanhoBanco)
                End If
            End If

            ' Non-Express versions, and sizes below 9, leave the message empty, so no notification
            ' is raised.
            If Not String.IsNullOrEmpty(mensagemNotificacao) Then
                ChamarNotificacao(mensagemNotificacao, Empresarial.Entities.NotificacaoForm.TipoNotificacao.Aviso, Nothing, Nothing)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the survey forms, then asks for one that is available to answer. If one exists, a
    ''' notification with buttons offers it, and its action opens that survey.
    ''' </summary>
    Private Sub NpsApi()
        Try
            'buscar form

            _npsServico.BuscarFormularios(5000)

            'verificar se há algum disponível pra responder

            Dim npsApi As Empresarial.Entities.Integracoes.Nps.NpsApi =
                _npsServico.BuscarNpsDisponivel()

            'Se houver forms disponíveis, perguntar se o usuário quer responder

            If Not IsNothing(_npsServico.BuscarNpsDisponivel()) Then
                ' The button action captures the npsApi instance fetched just above, so the survey
                ' that is opened and updated is that one.
                ChamarNotificacao("Há uma pesquisa pra você, deseja responder?",
                                  Empresarial.Entities.NotificacaoForm.TipoNotificacao.AvisoComBotoes,
                                  Sub() ExecutarNotificacaoNps(npsApi),
                                  Nothing)
            End If
        Catch ex As IntegracaoNps.Api.ApiExcecao
            ' Only ApiExcecao is caught and shown as a warning. Any other exception propagates to
            ' the caller.
            ChamarNotificacao(ex.Message, Empresarial.Entities.NotificacaoForm.TipoNotificacao.Aviso, Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the survey URL with the system's default handler and then updates the survey record.
    ''' If Process.Start throws, the update is skipped and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub ExecutarNotificacaoNps(nps As Empresarial.Entities.Integracoes.Nps.NpsApi)
        Try
            'Abre navegador com form

            Process.Start(nps.UrlFormulario)

            'Atualiza para "informar dps"

            _npsServico.AtualizarNps(nps)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each handler like this one opens its form as an MDI child. Handlers under the same top menu
    ''' pass the same number as CentraMDIFilho's third argument.
    ''' </summary>
    Private Sub btn_TipoDeEmbalagem_Click(sender As Object, e As EventArgs) Handles btn_TipoDeEmbalagem.Click
        CentraMDIFilho(Me, frm_Tipo_Embalagem, 1)
    End Sub

    Private Sub mnu_Faturamento_EmissaoDePedidos_Click(sender As Object, e As EventArgs) Handles _
        mnu_Faturamento_EmissaoDePedidos.Click

        CentraMDIFilho(Me, frm_Pedidos, 1)
    End Sub

    Private Sub mnu_Faturamento_ConsultaPedidosPendentes_Click(sender As Object, e As EventArgs) Handles _
        mnu_Faturamento_ConsultaPedidosPendentes.Click

        CentraMDIFilho(Me, frm_Busca_Pedidos_Pendentes, 1)
    End Sub

    Private Sub mnu_Contabilidade_PlanoDeContas_Configuracao_Click(sender As Object, e As EventArgs) _
        Handles mnu_Contabilidade_PlanoDeContas_Configuracao.Click

        CentraMDIFilho(Me, frm_Plano_Contas_Configuracao, 6)
    End Sub

    Private Sub mnu_Contabilidade_LançamentosContabeis_Click(sender As Object, e As EventArgs) Handles _
        mnu_Contabilidade_LançamentosContabeis.Click

        CentraMDIFilho(Me, frm_Contabil_Lancamentos_CTB, 6)
    End Sub

    Private Sub mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil_Click(sender As Object, e As EventArgs) _
        Handles mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil.Click

        CentraMDIFilho(Me, frm_Empresa_Configuracao_Exportacao_CTB, 0)
    End Sub

    Private Sub mnu_Faturamento_Pedidos_ImpressaoColetiva_Click(sender As Object, e As EventArgs) _
        Handles mnu_Faturamento_Pedidos_ImpressaoColetiva.Click

        CentraMDIFilho(Me, frm_Pedidos_Impressao_Coletiva, 1)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, because every child window is closed and unsaved data is lost.
    ''' Answering No leaves the session untouched.
    ''' </summary>
    Private Sub st_Logoff_Click(sender As Object, e As EventArgs) Handles st_Logoff.Click


        Try

            If MsgBox("Confirma Realizar Logoff do Sistema?" & vbNewLine &
                      "TODAS AS JANELAS SERÃO FECHADAS, OS DADOS NÃO SALVOS SERÃO PERDIDOS!",
                      CType(MsgBoxStyle.Critical + MsgBoxStyle.YesNo, MsgBoxStyle),
                      My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim Sq_Where As String
            Dim Dt_Dt_Login As String
            Dim MissingType As Object

            ' The login row is closed only when a user is logged in and a server process id is
            ' known. Otherwise the row is not updated and X_Saiu_Logoff is not set.
            If Codigo_Usuario > 0 Then
                If Cd_SPID_BD <> 0 Then
                    ' The open login row is identified by user, server process id and application
                    ' title. The DT_LOGOUT IS NULL condition below selects the session that is
                    ' still open.
                    Sq_Where = "CD_USUARIO = " & Codigo_Usuario & " AND CD_SPID = " & Cd_SPID_BD &
                               " AND DS_APLICATIVO = '" & My.Application.Info.Title & "'"

                    ' With day-month-year session dates, DT_LOGIN is read back as CONVERT style
                    ' 113 text and compared as that same text. The other branch reformats both
                    ' dates as yyyy-MM-dd HH:mm:ss so the comparison does not depend on the
                    ' session date format.
                    If Ds_Dateformat = "dmy" Then
                        Dt_Dt_Login = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DT_LOGIN",
                                                         "TBL_USUARIOS_LOGIN", Sq_Where & " AND DT_LOGOUT IS NULL",
                                                         "CONVERT(CHAR(24), DT_LOGIN, 113)", "")

                        CnBanco.Execute(
                            "UPDATE dbo.TBL_USUARIOS_LOGIN SET DT_LOGOUT = CONVERT(CHAR(24), GETDATE(), 13)" &
                            " WHERE " & Sq_Where & " AND DT_LOGIN = '" & Dt_Dt_Login & "'", MissingType)
                    Else
                        Dt_Dt_Login = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DT_LOGIN",
                                                         "TBL_USUARIOS_LOGIN", Sq_Where & " AND DT_LOGOUT IS NULL", "",
                                                         "")

                        CnBanco.Execute(
                            "UPDATE dbo.TBL_USUARIOS_LOGIN SET DT_LOGOUT = '" & Format(Busca_DataHora_Servidor(5),
                                                                                       "yyyy-MM-dd HH:mm:ss") & "'" &
                            " WHERE " & Sq_Where & " AND DT_LOGIN = '" & Format(CDate(Dt_Dt_Login),
                                                                                "yyyy-MM-dd HH:mm:ss") & "'",
                            MissingType)
                    End If

                    ' Set only after the logout time has been written.
                    X_Saiu_Logoff = True
                End If
            End If

            Excluir_PDF_Relatorios()


            'Verificação abaixo serve para fechar TODAS as telas antes do logoff, se o usuário teve logado as telas, mesmo as que abre ao pressionar o F12 (suporte online)
            For Each tela In Me.MdiChildren
                ' MdiChildren returns an array of the child forms, so disposing forms inside the
                ' loop does not change the collection being iterated.
                tela.Dispose()
            Next

            ControladorNotaTecnica.Ativo = False

            ' The login runs before Get_Codigo_Revenda; keep this order.
            ChamarTelaLogin()
            ' Login data collected by the login screen is integrated before the company selection
            ' runs.
            Call New IntegracaoLogin().IntegrarDados(_dadosLogin)
            Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)
            Get_Codigo_Revenda()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub mnu_Administracao_Calculadora_Click(sender As Object, e As EventArgs) Handles _
        mnu_Administracao_Calculadora.Click

        Try
            ' Starts the Windows calculator by name. A failure to start it is reported through
            ' Trata_Erros instead of being thrown.
            System.Diagnostics.Process.Start("Calc.exe")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub mnu_Administracao_Configuracao_Email_Click(sender As Object, e As EventArgs) Handles _
        mnu_Administracao_Configuracao_Email.Click

        CentraMDIFilho(Me, frm_Email_Configuracao, 0)
    End Sub

    Private Sub mnu_Administracao_EmailEnviados_Click(sender As Object, e As EventArgs) Handles _
        mnu_Administracao_EmailEnviados.Click

        CentraMDIFilho(Me, frm_Email_Enviado, 0)
    End Sub

    Private Sub mnu_Financeiro_BoletosBancarios_ImpressaoColetiva_Click(sender As Object, e As EventArgs) _
        Handles mnu_Financeiro_BoletosBancarios_ImpressaoColetiva.Click

        CentraMDIFilho(Me, frm_Financeiro_Boletos_Impressao_Coletiva, 2)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Moedas_Click(sender As Object, e As EventArgs) Handles _
        mnu_Financeiro_Cadastros_Moedas.Click

        CentraMDIFilho(Me, frm_Financeiro_Moedas, 2)
    End Sub

    Private Sub mnu_Estoque_Banco_Dados_ManutencaoDeDados_Click(sender As Object, e As EventArgs) _
        Handles mnu_Estoque_Banco_Dados_ManutencaoDeDados.Click

        CentraMDIFilho(Me, frm_Materiais_Manutencao, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_LocalizacaoDeEstoque_Click(sender As Object, e As EventArgs) _
        Handles mnu_Estoque_Cadastros_LocalizacaoDeEstoque.Click

        CentraMDIFilho(Me, frm_Materiais_Localizacao_Estoque, 3)
    End Sub

    Private Sub btn_Agenda_Pendencias_Click(sender As Object, e As EventArgs) Handles btn_Agenda_Pendencias.Click

        ' Unlike the startup check, this counts every unfinished commitment, with no user,
        ' department or date filter.
        If Busca_Count("TBL_AGENDA_COMPROMISSOS", "X_FINALIZADO = 0") > 0 Then
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(Me, frm_Agenda_Compromissos, 0)
        Else
            MsgBox("Nenhuma Pendência na Agenda de Compromissos!", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle),
                   My.Application.Info.Title)
        End If
    End Sub

    Private Sub mnu_Estoque_Historico_Produtos_Click(sender As Object, e As EventArgs) Handles _
        mnu_Estoque_Historico_Produtos.Click

        CentraMDIFilho(Me, frm_Historico_Materiais, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Tipos_Click(sender As Object, e As EventArgs) Handles _
        mnu_Estoque_Cadastros_Tipos.Click

        CentraMDIFilho(Me, frm_Materiais_Tipos, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Tipos_Servicos_Click(sender As Object, e As EventArgs) _
        Handles mnu_Estoque_Cadastros_Tipos_Servicos.Click

        CentraMDIFilho(Me, frm_Materiais_Tipos_Servicos, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Formas_Click(sender As Object, e As EventArgs) Handles _
        mnu_Estoque_Cadastros_Formas.Click

        CentraMDIFilho(Me, frm_Materiais_Formas, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_FormasDispositivosDePesos_Click(sender As Object, e As EventArgs) _
        Handles mnu_Estoque_Cadastros_FormasDispositivosDePesos.Click

        CentraMDIFilho(Me, frm_Materiais_Formas_Dispositivo_Peso, 3)
    End Sub

    Private Sub mnu_Faturamento_EmissaoDePedidos_Simplificado_Click(sender As Object, e As EventArgs) _
        Handles mnu_Faturamento_EmissaoDePedidos_Simplificado.Click

        CentraMDIFilho(Me, frm_Pedidos_Balcao, 1)
    End Sub

    Private Sub mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente_Click(sender As Object, e As EventArgs) _
            Handles mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente.Click

        CentraMDIFilho(Me, frm_Busca_Ordem_Producao_Pendentes, 3)

    End Sub

#End Region

End Class
