' Copies the data of a completed login into shared global variables and prepares the database
' routes that those globals describe. IntegrarDados drives the sequence: it stores the server
' credentials from DadosLogin, rewrites the Empresarial connection string in the executable's
' config file and builds the repositories. It then loads user settings, opens ADODB connections to
' the main database and its _Historico_Dados log database, reads server and branch settings, and
' loads system defaults and shortcut keys before it derives Sessao_ID. The order carries
' dependencies: connection strings read the ConexaoBd values set first, and the server queries
' need the repositories and an open CnBanco.
Imports System.Configuration
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO

Public Class IntegracaoLogin

    ''' <summary>
    ''' These repository fields stay Nothing until InstanciarRepositorio runs, so each method that
    ''' queries through them has to come after it in IntegrarDados.
    ''' </summary>
    Private _configuracoesRepositorio As Repositorio.ConfiguracoesBanco.ConfiguracaoBancoRepositorio
    Private _filialRepositorio As Repositorio.FilialRepositorio.FilialRepositorio
    Private _padroesRepositorio As Repositorio.Padroes.PadroesRepositorio
    Private _usuarioRepositorio As Repositorio.Usuarios.UsuarioRepositorio

    ''' <summary>
    ''' Besides permissions and printing options, this sets Codigo_Usuario, which IntegrarDados
    ''' later needs for the shortcut-key query and the session hash. Because it is public, it can
    ''' also be called outside IntegrarDados.
    ''' </summary>
    Public Sub CarregaVariaveisGlobaisConfiguracaoUsuario(configuracaoUsuario As Entities.Usuarios.Usuario)
        X_Controla_Impressao = configuracaoUsuario.ControlarImpressaoNotaFiscal
        Ds_Impressora_Padrao = configuracaoUsuario.ImpressoraPadraoDanfe
        X_Permitir_Reimpressao_Danfe = configuracaoUsuario.PermitirReimprimirNotaFiscal
        X_Permitir_Baixar_Adto = configuracaoUsuario.PermitirBaixarAdiantamentoEntidade
        X_Permitir_Configurar_Colunas = configuracaoUsuario.PermitirConfiguirarColunas
        Nr_Dias_Alterar = Convert.ToInt64(configuracaoUsuario.DiasAlterarLancamentos)
        Imp_Estilo_Usuario = Convert.ToInt64(configuracaoUsuario.EstiloImpressao)
        Imp_Destino_Usuario = configuracaoUsuario.NumeroDestinoImpressao
        X_Configurar_Impressao = configuracaoUsuario.ExibirConfigurarImpressao
        X_Utilizar_Valor_Promocao = configuracaoUsuario.PermitirSelecionarPromocao
        Nr_Minimo_Caracter_Pesquisas = Convert.ToInt64(configuracaoUsuario.MinimoCaracterPesqusias)
        X_Permitir_Usuario_Desbloquear_Registro = configuracaoUsuario.PermitirDesbloquearRegistro
        X_Permitir_Usuario_Editar_Markupt = configuracaoUsuario.PermitirEditarValorMarkupCalculado
        X_Sugerir_Data_Atual = configuracaoUsuario.SugerirDataAtualLogin
        X_Altera_Orcamento_Vencido = configuracaoUsuario.AlterarOrcamentoVencido
        X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais = configuracaoUsuario.PermitirValorAbaixoMinimoCondicoesEspeciais
        X_Visualiza_Produtos_Inativos = configuracaoUsuario.VisualizarProdutosInativos
        X_EDoc = configuracaoUsuario.Edoc
        X_Exibir_Compromissos_Pendentes = configuracaoUsuario.ExibirCompromissosPendentes
        Vl_Maximo_Avancar_Situacao_Orcamentos = configuracaoUsuario.ValorMaximoAvancarSituacaoOrcamentos
        Nr_Permissao_Gerar_Markup = Convert.ToInt64(configuracaoUsuario.PermitirGerarMarkup)
        X_Solicitar_Senha_Internet_Proxy = configuracaoUsuario.SolicitarSenhaInternetProxy
        xAutorizarAtivarInativarClienteFornecedor = configuracaoUsuario.AutorizaAtivarInativarCliente
        X_Usuario_Vendedor_Externo = configuracaoUsuario.Vendedor
        X_Permite_Impressao_Danfe_Cancelado = configuracaoUsuario.PermitirImprimirDanfeCancelada
        ' The group code is stored as an empty string when the user has no group or when the
        ' user's own Codigo is 0. For example, Codigo 0 with group 5 still gives an empty string,
        ' while Codigo 12 with group 5 gives 5.
        Cod_Grupo_Usuario = If(Not configuracaoUsuario.CodigoGrupo.HasValue OrElse configuracaoUsuario.Codigo = 0, "", configuracaoUsuario.CodigoGrupo)
        ' A missing day limit is stored as -1, which keeps it distinct from any stored count such
        ' as 0.
        Nr_Dias_Logar_Sistema = If(configuracaoUsuario.DiasLogarSistema.HasValue, configuracaoUsuario.DiasLogarSistema, -1)
        Codigo_Usuario = configuracaoUsuario.Codigo
        X_Usuario_Administrador = configuracaoUsuario.Administrador
        DescricaoLoginConectar = configuracaoUsuario.Login
        SenhaUsuario = configuracaoUsuario.Senha
        ' IIf evaluates both arguments before it chooses, so CodigoEntidade is read even for users
        ' who are not sellers. The global gets that code only when Vendedor is true, and 0
        ' otherwise.
        Codigo_Usuario_Vendedor = IIf(configuracaoUsuario.Vendedor, configuracaoUsuario.CodigoEntidade, 0)
        AceitarAvisoReformaTributaria = configuracaoUsuario.AceitarAvisoReformaTributaria
    End Sub

    ''' <summary>
    ''' IntegrarDados calls this near its end with the result of ObterConfiguracoesPadraoSistema.
    ''' Every value is copied as it is, with no fallback for missing settings.
    ''' </summary>
    Private Sub CarregaVariaveisGlobaisConfiguracaoPadrao(configuracaoPadrao As Entities.Padroes.ConfiguracoesPadraoSistema)
        X_Usa_Atalho_Menu = configuracaoPadrao.UsarAtalhoMenu
        Nr_Formato_Letras = configuracaoPadrao.FormatoLetras
        X_Novo_Registro_Item = configuracaoPadrao.NovoRegistroGravarDetalhamento
        X_Permitir_Item_Duplicado = configuracaoPadrao.PermitirItemDuplicado
        X_Permitir_Item_Duplicado_Entrada = configuracaoPadrao.PermitirItemDuplicadoEntradas
        X_Bloquear_Desconto_Cabecalho_Item = configuracaoPadrao.BloquearDescontoCabecalhoitem
        X_Zerar_Desconto_Item = configuracaoPadrao.ZerarDescontoItem
        X_Exibir_Adiantamentos_Todas_Filiais = configuracaoPadrao.ExibirAdiantamentoTodasFiliais
        X_Utiliza_Desconto_Quantidade = configuracaoPadrao.UtilizarDescontoQuantidade
        X_Bloquear_Registros_Edicao = configuracaoPadrao.BloquearRegistrosEmEdicao
        X_Ratear_Desconto_Produto_Promocao = configuracaoPadrao.RatearDescontoProdutoPromocao
        X_Permitir_Entidade_Duplicada = configuracaoPadrao.PermitirEntidadeDuplicada
        X_Controlar_Estoque_Servicos = configuracaoPadrao.ControlarEstoqueServicos
        X_Permitir_Alterar_Entidade_Saidas = configuracaoPadrao.PermitirAlterarClienteLancamentosSaida
        X_Enviar_Email_NFe_Transportador = configuracaoPadrao.EnviarEmailTransportador
        X_Configura_Coluna_Pesquisa = configuracaoPadrao.ConfiguraColinaGridPesquisa
        X_Contabilizar = configuracaoPadrao.Contabilizar
        X_Atualizar_Conta_Contabil = configuracaoPadrao.AtualizarContaContabil
        X_Validar_Desconto_Marca = configuracaoPadrao.ValidarDescontoMarca
        X_Bloquear_Visualizar_Pedidos_Outros_Vendedores = configuracaoPadrao.VendedorVisualizaSomentePedidosProprios
        X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores = configuracaoPadrao.VendedorVisualizaSomenteOrcamentosProprios
        X_Bloquear_Visualizar_NF_Outros_Vendedores = configuracaoPadrao.VendedorVisualizaSomenteNotaVendaProprios
        X_Permissoes_Usuario_por_Filial = configuracaoPadrao.PermissaoUsuarioFilial
        Nr_Copias_Danfe = configuracaoPadrao.CopiasGerarDanfe
        Nr_Configuracao_Colunas_Pesquisas = configuracaoPadrao.ConfigurarColunaPesquisa
        X_Validar_Clientes_Filial = configuracaoPadrao.ValidarClientesFilial
        X_Validar_Natureza_Saida_Grade_Tributaria = configuracaoPadrao.ValidarNaturezaSaidaGradeTributaria
        Nr_Padrao_Ordenacao_Estoque_Pesquisa_Materiais = configuracaoPadrao.PadraoOrdernacaoEstoquePesquisaMateriais
        X_Criar_Conta_Contabil_Plano_Todas_Empresas = configuracaoPadrao.CriarContaContabilPlanoTodasEmpresas
        X_Validar_Entidades_Especificas_Material = configuracaoPadrao.ValidarEntidadesEspecificasMateriais
        X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = configuracaoPadrao.VerificarLimiteProdutoPfAntesDtVencimentoPf
        xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito = configuracaoPadrao.VerificarLimiteProdutoExercitoAntesDtVencimentoExercito
        X_Validar_Pessoas_Autorizadas = configuracaoPadrao.ValidarPessoasAutorizadas
        X_Permite_Alterar_Veiculos_Novos = configuracaoPadrao.PermitirAlterarVeiculosNovos
        Nr_Metodo_Periodo_Contabil = configuracaoPadrao.MetodoPeriodoContabil
        X_Sugerir_Almoxarifado_Consulta_Estoque = configuracaoPadrao.SugerirAlmoxarifadoConsultaEstique
        xUtilizarTagsComprasGovernamentais = configuracaoPadrao.UtilizaTagsComprasGovernamentais
    End Sub

    ''' <summary>
    ''' On Nothing, this returns early and leaves every Cd_ shortcut global at the value it held
    ''' before, so a user without stored keys keeps the existing ones.
    ''' </summary>
    Public Sub CarregaVariaveisGlobaisTeclasUsuario(teclasUsuario As Entities.Usuarios.TeclasUsuario)
        If teclasUsuario Is Nothing Then Return

        Cd_Novo = teclasUsuario.TeclaNovo
        Cd_Editar = teclasUsuario.TeclaEditar
        Cd_Excluir = teclasUsuario.TeclaExcluir
        Cd_Pesquisar = teclasUsuario.TeclaPesquisar
        Cd_Imprimir = teclasUsuario.TeclaImprimir
        Cd_Salvar = teclasUsuario.TeclaSalvar
        Cd_Cancelar = teclasUsuario.TeclaCancelar
        Cd_Ajuda = teclasUsuario.TeclaAjuda
        Cd_InfoTab = teclasUsuario.TeclaInfoTab
        Cd_Sair = teclasUsuario.TeclaSair
        Cd_Campo_Pesq = teclasUsuario.TeclaCampoPesquisar
    End Sub

    ''' <summary>
    ''' Fills ConexaoBd with the server, database and credentials chosen at login. Every connection
    ''' string built later in this class reads these values, so this must run first. The report
    ''' server and database names are copies of the same two values.
    ''' </summary>
    Private Sub CarregarVariaveisGlobaisConexaoBanco(configuracaoConexao As Entities.Configuracoes.ConexaoConfiguracao)
        ConexaoBd.Endereco_Conexao = configuracaoConexao.Servidor
        ConexaoBd.DataBase = configuracaoConexao.NomeBanco
        ConexaoBd.User_DB = configuracaoConexao.NomeUsuario
        ConexaoBd.Senha_DB = configuracaoConexao.SenhaBanco
        ConexaoBd.NomeConexaoSelecionada = configuracaoConexao.Nome
        Ds_ServerName_Relatorio = configuracaoConexao.Servidor
        Ds_DatabaseName_Relatorio = configuracaoConexao.NomeBanco
    End Sub

    Private Sub CriarConexaoBancoLegado()
        ' State 1 is ADO's open state. The connection is closed first because ADO accepts a new
        ' ConnectionString only while the connection is closed.
        If ConexaoBd.CnBanco.State = 1 Then ConexaoBd.CnBanco.Close()

        ' An existing connection object is reused, and a new ConnectionClass is created only when
        ' none exists.
        ConexaoBd.CnBanco = If(IsNothing(ConexaoBd.CnBanco), New ADODB.ConnectionClass, ConexaoBd.CnBanco)

        ' ADO measures both timeouts in seconds, so connecting and each command may take up to
        ' 6000 seconds. Client-side cursors make recordsets load onto the client.
        ConexaoBd.CnBanco.ConnectionTimeout = 6000
        ConexaoBd.CnBanco.CommandTimeout = 6000
        ConexaoBd.CnBanco.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' False selects the main database name without the log suffix.
        ConexaoBd.CnBanco.ConnectionString = RetornarStringConexaoBancoLegado(False)
        ConexaoBd.CnBanco.Open()
    End Sub

    ''' <summary>
    ''' Opens the separate log-database connection with shorter 120-second timeouts. Any failure,
    ''' such as a missing _Historico_Dados database, is swallowed and recorded in X_Database_Log,
    ''' and the login does not stop.
    ''' </summary>
    Private Sub CriarConexaoBancoLogLegado()
        Try
            ' A new connection object is created on every call. Any previous CnBanco_Log object is
            ' closed if open, then replaced.
            If ConexaoBd.CnBanco_Log IsNot Nothing AndAlso ConexaoBd.CnBanco_Log.State = 1 Then ConexaoBd.CnBanco_Log.Close()
            ConexaoBd.CnBanco_Log = New ADODB.ConnectionClass

            ConexaoBd.CnBanco_Log.ConnectionTimeout = 120
            ConexaoBd.CnBanco_Log.CommandTimeout = 120
            ConexaoBd.CnBanco_Log.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ConexaoBd.CnBanco_Log.ConnectionString = RetornarStringConexaoBancoLegado(True)
            ConexaoBd.CnBanco_Log.Open()

            ' This is reached only after Open succeeds. The Catch sets False on any exception,
            ' including one raised while closing the old object or assigning the connection
            ' string.
            X_Database_Log = True
        Catch
            X_Database_Log = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds an OLE DB connection string from the ConexaoBd globals. With bancoLog True, the
    ''' catalog gets the _Historico_Dados suffix, so a DataBase of Vendas becomes Initial Catalog
    ''' Vendas_Historico_Dados.
    ''' </summary>
    Private Function RetornarStringConexaoBancoLegado(bancoLog As Boolean) As String
        Return String.Format("Provider=SQLOLEDB.1;" &
                             "Password = {0};" &
                             "Persist Security Info = True; " &
                             "User ID = {1} ;" &
                             "Initial Catalog = {2}; " &
                             "Data Source = {3}; " &
                             "Min Pool Size=10;",
                             ConexaoBd.Senha_DB,
                             ConexaoBd.User_DB,
                             ConexaoBd.DataBase & If(bancoLog, "_Historico_Dados", ""),
                             ConexaoBd.Endereco_Conexao)
    End Function

    ''' <summary>
    ''' Reads server-side settings and needs CnBanco open, because the log database name comes from
    ''' its DefaultDatabase. For that reason IntegrarDados calls it after CriarConexaoBancoLegado.
    ''' </summary>
    Private Sub CarregaVariavaisGlobaisConfiguracoesBanco()
        X_FullText = _configuracoesRepositorio.BuscarConfiguracaoTextoExtensoBancoDados()
        Nr_Segundos_Servidor_Aplicacao = _configuracoesRepositorio.BuscarSegundosServidor()
        Ds_Database_Log = String.Format("{0}_Historico_Dados", ConexaoBd.CnBanco.DefaultDatabase)
        Dt_Servidor_Login = Funcoes.Busca_DataHora_Servidor(1)
        ' Dt_Servidor_Login comes from the server, while Hr_Ultima_Conexao uses the local clock,
        ' so the two can differ.
        Hr_Ultima_Conexao = Now()
        Ds_Dateformat = _configuracoesRepositorio.BuscarBancoConfiguracaoFormatoData()
        ' The date format fetched on the line above is passed in, so these two lines must stay in
        ' this order. Each single quote in the program and machine names is doubled so the names
        ' stay inside their SQL string literals; a host named A'B becomes A''B. Matching rows are
        ' ordered with the newest login first.
        Cd_SPID_BD = _configuracoesRepositorio.BuscarInformacoesInstanciaConexaoBancoDados(Ds_Dateformat,
                                                                                           String.Format("WHERE PROGRAM_NAME = '{0}' AND HOSTNAME = '{1}' ORDER BY LOGIN_TIME DESC",
                                                                                                      AppDomain.CurrentDomain.FriendlyName.Replace("'", "''"),
                                                                                                      System.Environment.MachineName.Replace("'", "''"))).Spid

    End Sub

    ''' <summary>
    ''' Builds three connection strings from ConexaoBd. connectionCrystal uses DSN/UID/PWD/DSQ keys,
    ''' and connectionAdoNet uses SqlClient keys; both are globals that carry the password as
    ''' stored. The third, local, string passes the password through CriptografiaServico.Cifra
    ''' before it is written to the configuration file.
    ''' </summary>
    Private Sub AtualizarReflexaoConnectionString()
        connectionCrystal = String.Format("DSN = {0}" &
                                          ";UID = {1}" &
                                          ";PWD = {2}" &
                                          ";DSQ = {3}",
                                          ConexaoBd.Endereco_Conexao,
                                          ConexaoBd.User_DB,
                                          ConexaoBd.Senha_DB,
                                          ConexaoBd.DataBase)

        connectionAdoNet = String.Format("Server={0};" &
                                         "Database={1};" &
                                         "User Id= {2};" &
                                         "Password={3};" &
                                         "timeout=120000;" &
                                         "MultipleActiveResultSets=True;",
                                         ConexaoBd.Endereco_Conexao,
                                         ConexaoBd.DataBase,
                                         ConexaoBd.User_DB,
                                         ConexaoBd.Senha_DB)

        Dim connectionAmbiente As String = String.Format("Server={0};" &
                                                         "Database={1};" &
                                                         "User Id={2};" &
                                                         "Password={3};" &
                                                         "timeout=120000;" &
                                                         "MultipleActiveResultSets=True;",
                                                          ConexaoBd.Endereco_Conexao,
                                                          ConexaoBd.DataBase,
                                                          ConexaoBd.User_DB,
                                                          New Bibliotecas.Criptografias.CriptografiaServico().Cifra(ConexaoBd.Senha_DB))

        ' ConfigurationUserLevel.None opens the executable's own .config file rather than a
        ' per-user file.
        Dim Config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Dim ConnectionStringsSection As ConnectionStringsSection = Config.GetSection("connectionStrings")

        ' The Empresarial entry is added when missing and overwritten otherwise, so repeated
        ' logins keep a single entry that points at the latest connection.
        If ConnectionStringsSection.ConnectionStrings("Empresarial") Is Nothing Then
            ConnectionStringsSection.ConnectionStrings.Add(New ConnectionStringSettings("Empresarial", connectionAmbiente, "System.Data.SqlClient"))
        Else
            ConnectionStringsSection.ConnectionStrings("Empresarial").ConnectionString = connectionAmbiente
            ConnectionStringsSection.ConnectionStrings("Empresarial").ProviderName = "System.Data.SqlClient"
        End If

        ' Save writes the file to disk. RefreshSection drops the cached section, so later
        ' ConfigurationManager reads in this process see the new string instead of the value
        ' loaded at startup.
        Config.Save()
        ConfigurationManager.RefreshSection("connectionStrings")
    End Sub

    ''' <summary>
    ''' Passes the session code to the configuration repository and returns its IP address
    ''' unchanged.
    ''' </summary>
    Private Function BuscarEnderecoIp(codigoSessao As Integer) As String
        Return _configuracoesRepositorio.BuscarEnderecoIp(codigoSessao)
    End Function

    Private Sub CarregaVariaveisGlobaisConfiguracaoFilial()
        ' Stores the value of BuscarQuantidadeMetasComissaoFiliais as returned.
        X_Usa_Comissao_Meta = _filialRepositorio.BuscarQuantidadeMetasComissaoFiliais()
    End Sub

    ''' <summary>
    ''' Builds the ADO.NET counterpart of the legacy log connection: the same server, credentials
    ''' and _Historico_Dados suffix, with Max Pool Size limiting the pool to 10 connections. It is
    ''' only a string and nothing here opens it, so it is set even when X_Database_Log is False.
    ''' </summary>
    Private Sub DefinirStringConexaoBancoLog()
        StringConnAdoNetBancoLOG = String.Format("Server={0};" &
                                                     "Database={1}_Historico_Dados;" &
                                                     "User Id= {2}; " &
                                                     "Password={3};" &
                                                     "timeout=120000;" &
                                                     "Max Pool Size=10;",
                                                     ConexaoBd.Endereco_Conexao,
                                                     ConexaoBd.DataBase,
                                                     ConexaoBd.User_DB,
                                                     ConexaoBd.Senha_DB)
    End Sub

    Private Sub InstanciarRepositorio()
        ' The four repositories share the instance from RepositorioBaseEmpresarial.ObterInstancia.
        _configuracoesRepositorio = New Repositorio.ConfiguracoesBanco.ConfiguracaoBancoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        _filialRepositorio = New Repositorio.FilialRepositorio.FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        _padroesRepositorio = New Repositorio.Padroes.PadroesRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        _usuarioRepositorio = New Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    End Sub

    ''' <summary>
    ''' Each step depends on globals set by an earlier one. ConexaoBd must be filled before any
    ''' connection string, and the repositories before any query. Codigo_Usuario must be set before
    ''' the shortcut-key lookup and the hash, and CnBanco must be open before the server settings
    ''' are read.
    ''' </summary>
    Public Function IntegrarDados(dadosLogin As Mivorio.Empresarial.Entities.Configuracoes.DadosLogin)
        CarregarVariaveisGlobaisConexaoBanco(dadosLogin.ConexaoConfiguracao)
        AtualizarReflexaoConnectionString()
        InstanciarRepositorio()

        CarregaVariaveisGlobaisConfiguracaoUsuario(dadosLogin.Usuario)
        CriarConexaoBancoLegado()
        ' A failure here does not stop the sequence; it only leaves X_Database_Log False.
        CriarConexaoBancoLogLegado()
        CarregaVariavaisGlobaisConfiguracoesBanco()
        CarregaVariaveisGlobaisConfiguracaoFilial()
        DefinirStringConexaoBancoLog()
        ' Starts each login with an empty list and discards entries from any earlier session.
        Lista_Pesquisa_Configurada_Grupo_Usuario = New List(Of Pesquisa_Configurada_Grupo_Usuario)()
        CarregaVariaveisGlobaisConfiguracaoPadrao(_padroesRepositorio.ObterConfiguracoesPadraoSistema())
        ' Codigo_Usuario was set at the user-settings step above. A Nothing result leaves the
        ' shortcut keys unchanged.
        CarregaVariaveisGlobaisTeclasUsuario(_usuarioRepositorio.ObterTeclasConfiguracao(Codigo_Usuario))
        ' The timestamp uses "HH", a 24-hour clock. For example, 09:15:30 gives "091530" and
        ' 21:15:30 gives "211530". The hash input is the timestamp followed by the user, branch and company
        ' codes.
        Sessao_ID = Servico.Criptografia.GerarCodigoMD5(String.Format("{0}{1}{2}{3}", DateTime.Now.ToString("ddMMyyyyHHmmss"), Codigo_Usuario, Codigo_Filial, Codigo_Empresa), "SESSAO_SALT_PLACEHOLDER")

    End Function

End Class
