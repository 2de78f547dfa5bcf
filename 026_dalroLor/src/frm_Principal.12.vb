' Event handlers for the main MDI window. Most menu and toolbar items pass a default form instance
' to CentraMDIFilho. Export items pass a form name string to Get_Exportacao_Arquivos, and the
' window items rearrange or dispose the MDI children. The help items start external processes: a
' remote-support executable found beside the application, a release-notes page and support pages
' opened by URL. Online support looks up the logged user and the processed personalization id,
' then asks SuporteOnlineServico for an access URL. VerificaListaDirect and the browser handler
' read through the shared ADO connection CnBanco, and VerificaListaDirect records its outcome in
' X_Cliente_Direct.
Imports System.Threading.Tasks
Imports System.IO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Negocios.Integracoes.Movidesk
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Padroes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.SuporteOnline.Exceptions
Imports Newtonsoft.Json
Imports System.Reflection

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True by VerificaListaDirect, either when the status service replies with text
    ''' containing true or, after a failure, when the three-character suffix parses to 3 or 6.
    ''' Nothing in this file sets it back to False, so once True it stays True.
    ''' </summary>
    Private X_Cliente_Direct As Boolean


    ''' <summary>
    ''' Like most handlers below, this passes a form's default instance to CentraMDIFilho along with
    ''' a numeric argument that varies between menu areas.
    ''' </summary>
    Private Sub mnu_NFe_Configuracao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFe_Configuracao.Click
        CentraMDIFilho(Me, frm_NFe_Configuracoes, 0)
    End Sub
    Private Sub mnu_Financeiro_Saldos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Saldos.Click
        CentraMDIFilho(Me, frm_Financeiro_Saldos_Conta_Corrente, 6)
    End Sub

    Private Sub mnu_Financeiro_Projecoes_Cadastro_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Projecoes_Cadastro.Click
        CentraMDIFilho(Me, frm_Financeiro_Projecoes, 6)
    End Sub

    Private Sub mnu_Financeiro_Projecoes_Autorizacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Projecoes_Autorizacao.Click
        CentraMDIFilho(Me, frmFinanceiroProjecoesPendentes, 2)
    End Sub

    Private Sub mnu_Administracao_Backup_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Administracao_Backup.Click
        CentraMDIFilho(Me, frm_Backup, 0)
    End Sub

    ''' <summary>
    ''' Export items name their target form by a string rather than an instance, always with True as
    ''' the second argument.
    ''' </summary>
    Private Sub mnu_Exportar_Integracao_Contabil_Mivorio_Direto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Click
        Get_Exportacao_Arquivos("frm_Integracao_Mivorio_Tributario", True)
    End Sub

    Private Sub mnu_Faturamento_OS_Emissao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_OS_Emissao.Click
        CentraMDIFilho(Me, frm_Ordem_Servico, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Funcionarios_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cadastros_Funcionarios.Click
        CentraMDIFilho(Me, frm_Funcionario, 1)
    End Sub

    Private Sub mnu_Compras_RateioCustos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_RateioCustos.Click
        CentraMDIFilho(Me, frm_Rateio_Custos, 1)
    End Sub

    Private Sub mnu_Administracao_Cadastros_Paises_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Administracao_Cadastros_Paises.Click
        CentraMDIFilho(Me, frm_Pais, 6)
    End Sub

    Private Sub mnu_Administracao_Cadastros_Cidades_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Administracao_Cadastros_Cidades.Click
        CentraMDIFilho(Me, frm_Cidades, 6)
    End Sub

    Private Sub mnu_Administracao_Cadastros_Estados_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Administracao_Cadastros_Estados.Click
        CentraMDIFilho(Me, frm_Estados, 6)
    End Sub

    Private Sub mnu_Estoque_Banco_Dados_Recalcular_Estoque_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Banco_Dados_Recalcular_Estoque.Click
        CentraMDIFilho(Me, frm_Recalcula_Estoque, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Modelos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Cadastros_Modelos.Click
        CentraMDIFilho(Me, frm_Materiais_Modelo, 3)
    End Sub

    Private Sub mnu_Estoque_Controle_Entrega_Produtos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Controle_Entrega_Produtos.Click
        CentraMDIFilho(Me, frm_Controle_Entrega, 3)
    End Sub

    Private Sub mnu_Ajuda_Suporte_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Ajuda_Suporte.Click
        ' The executable must sit in the application directory. Its path is DirectoryPath plus a
        ' backslash and the file name, and it is launched only if that exact file exists.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\softRemoto.exe") Then
            System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\softRemoto.exe")
        Else
            MsgBox("Arquivo do Software Remoto não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)
        End If
    End Sub

    Private Sub mnu_Contabilidade_PlanoDeContas_Gerencial_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_PlanoDeContas_Gerencial.Click
        CentraMDIFilho(Me, frm_Plano_Contas_Gerencial, 0)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Status_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Status.Click
        CentraMDIFilho(Me, frm_Status_Global, 0)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Classificacao_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Classificacao.Click
        CentraMDIFilho(Me, frm_Materiais_Classificacao, 3)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Convenios_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Convenios_Carteira.Click
        CentraMDIFilho(Me, frm_Financeiro_Boletos_Carteira, 2)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Convenios_Comando_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Convenios_Comando.Click
        CentraMDIFilho(Me, frm_Financeiro_Boletos_Comando, 2)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Convenios_Especies_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Convenios_Especies.Click
        CentraMDIFilho(Me, frm_Financeiro_Boletos_Especies, 2)
    End Sub

    Private Sub mnu_Ajuda_Novidades_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Ajuda_Novidades.Click
        Try
            Dim vVersao As New System.Version
            vVersao = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            System.Diagnostics.Process.Start("http://central.vendor.example/?r=planejamento/versao/ajuda&produto=5000" & "&versao=" & vVersao.ToString())
        Catch ex As Exception
            ' Any failure, such as the shell being unable to open the URL, goes to Trata_Erros
            ' with the handler name appended to the message.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_NFE_Gerenciamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFE_Gerenciamento.Click
        CentraMDIFilho(Me, frm_NFe_Gerenciamento, 7)
    End Sub

    Private Sub mnu_Compras_OrdemDeCompra_Aguardo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_OrdemDeCompra_Aguardo.Click
        CentraMDIFilho(Me, frm_Busca_Compras_Ordem_Compra_Pendentes, 4)
    End Sub

    Private Sub mnu_Exportacao_SPED_Fiscal_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_SPED_Fiscal.Click
        Get_Exportacao_Arquivos("frm_Exportar_SPED_Fiscal", True)
    End Sub

    Private Sub mnu_Gerenciador_Empresa_Configuracao_SPED_Click(sender As Object, e As EventArgs) Handles mnu_Gerenciador_Empresa_Configuracao_SPED.Click
        CentraMDIFilho(Me, frm_Filial_Configuracoes_SPED, 5)
    End Sub

    Private Sub mnu_Financeiro_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Configuracoes.Click
        CentraMDIFilho(Me, frm_Financeiro_Configuracoes, 2)
    End Sub

    Private Sub mnu_Estoque_Etiquetas_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Etiquetas.Click
        CentraMDIFilho(Me, frm_Materiais_Etiquetas, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Lotes_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Lotes.Click
        CentraMDIFilho(Me, frm_Lotes, 0)
    End Sub

    Private Sub mnu_Administracao_ConsultaBancoDeDados_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_ConsultaBancoDeDados.Click
        CentraMDIFilho(Me, frm_Consulta_SQL, 0)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_TipoDeEntidades_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_TipoDeEntidades.Click
        CentraMDIFilho(Me, frm_Entidades_Tipos, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Classificacao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Classificacao.Click
        CentraMDIFilho(Me, frm_Entidades_Classificacao, 1)
    End Sub

    Private Sub mnu_Financeiro_BoletosBancarios_Retorno_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_BoletosBancarios_Retorno.Click
        CentraMDIFilho(Me, frm_Financeiro_Boletos_Arquivo_Retorno, 2)
    End Sub

    Private Sub btn_OutrasNF_Click(sender As Object, e As EventArgs) Handles btn_OutrasNF.Click
        CentraMDIFilho(Me, frm_Outras_Notas, 1)
    End Sub

    Private Sub btn_BaixarTitulos_Click(sender As Object, e As EventArgs) Handles btn_BaixarTitulos.Click
        CentraMDIFilho(Me, frm_Financeiro_Baixa_Titulos, 2)
    End Sub

    Private Function btn_Produtos_Click(sender As Object, e As EventArgs) As Task Handles btn_Produtos.Click
        CentraMDIFilho(Me, frm_Materiais, 3)
    End Function

    Private Sub btn_ContasPagar_Click(sender As Object, e As EventArgs) Handles btn_ContasPagar.Click
        CentraMDIFilho(Me, frm_Financeiro_Titulos_APagar, 2)
    End Sub

    Private Sub btn_ContasReceber_Click(sender As Object, e As EventArgs) Handles btn_ContasReceber.Click
        CentraMDIFilho(Me, frm_Financeiro_Titulos_AReceber, 2)
    End Sub

    Private Sub mnu_Exportacao_Sintegra_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_Sintegra.Click
        Get_Exportacao_Arquivos("frm_Exportar_Sintegra", True)
    End Sub

    Private Sub OnMenuArquivosSIGAClick(sender As Object, e As EventArgs) Handles menuArquivosSIGA.Click
        Get_Exportacao_Arquivos("frmExportarSIGA", True)
    End Sub

    Private Sub mnu_Gerenciador_Empresa_Configuracao_Sintegra_Click(sender As Object, e As EventArgs) Handles mnu_Gerenciador_Empresa_Configuracao_Sintegra.Click
        CentraMDIFilho(Me, frm_Filial_Configuracoes_Sintegra, 0)
    End Sub

    Private Sub mnu_GerenciadorEmpresa_ReceitaCREA_Click(sender As Object, e As EventArgs) Handles mnu_GerenciadorEmpresa_ReceitaCREA.Click
        CentraMDIFilho(Me, frm_Filial_Receita_Crea, 0)
    End Sub

    Private Sub mnu_Gerenciador_Empresa_Configuracao_Markup_Click(sender As Object, e As EventArgs) Handles mnu_Gerenciador_Empresa_Configuracao_Markup.Click
        CentraMDIFilho(Me, frm_Filial_Configuracoes_Markup, 0)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Departamentos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Departamentos.Click
        CentraMDIFilho(Me, frm_Departamentos, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Contatos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Contatos.Click
        ' frm_Nome receives this form's Name before the contacts form is opened. Unlike the other
        ' menu handlers, this one goes through Centra_Detalhamento instead of CentraMDIFilho.
        frm_Nome = Name
        Centra_Detalhamento(frm_Contatos, 0)
    End Sub

    ''' <summary>
    ''' The Janela items only rearrange the MDI children already open, through LayoutMdi.
    ''' </summary>
    Private Sub mnu_Janela_Cascata_Click(sender As Object, e As EventArgs) Handles mnu_Janela_Cascata.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub mnu_Janela_LadoVertical_Click(sender As Object, e As EventArgs) Handles mnu_Janela_LadoVertical.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub mnu_Janela_LadoHorizontal_Click(sender As Object, e As EventArgs) Handles mnu_Janela_LadoHorizontal.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnu_Financeiro_Cheques_Emitidos_Baixar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cheques_Emitidos_Baixar.Click
        CentraMDIFilho(Me, frm_Financeiro_Cheques_Emitidos_Baixas, 2)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_PastaDeDocumentos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_PastaDeDocumentos.Click
        CentraMDIFilho(Me, frm_Biblioteca_Documentos_Pastas, 0)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_GrupoDeClientes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_GrupoDeClientes.Click
        CentraMDIFilho(Me, frm_Entidades_Grupos, 1)
    End Sub

    Private Sub mnu_Ajuda_SuporteOnLine_Click(sender As Object, e As EventArgs) Handles mnu_Ajuda_SuporteOnLine.Click
        Try
            ' Both repositories are built on the instance returned by
            ' RepositorioBaseEmpresarial.ObterInstancia. The user is looked up by the session's
            ' Codigo_Usuario.
            Dim usuarioRepositorio As UsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            Dim usuario As Usuario = usuarioRepositorio.ObterUsuario(Codigo_Usuario)
            Dim padrao As PadroesRepositorio = New PadroesRepositorio((RepositorioBaseEmpresarial.ObterInstancia))
            ' The personalization id passes through DesencriptarIdMivorio. A blank result is
            ' caught in SuporteOnline before any service call.
            Dim personalizacao As String = padrao.ObterConfiguracoesPersonalizacao.DesencriptarIdMivorio
            SuporteOnline(usuario, personalizacao)
        Catch ex As ResponseErroException
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a non-blank personalization string, otherwise it stops with a message. The service
    ''' is constructed with the same string it is then queried with, and only a non-blank Url from
    ''' the reply is launched.
    ''' </summary>
    Private Sub SuporteOnline(usuario As Usuario, personalizacao As String)
        If String.IsNullOrWhiteSpace(personalizacao) Then
            MsgBox("Licença não encontrada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Else
            Dim suporteServico As SuporteOnlineServico = New SuporteOnlineServico(personalizacao)
            Dim retorno = suporteServico.BuscarUsuarioMivorioId(usuario, personalizacao)
            Dim url = retorno.Url

            If String.IsNullOrWhiteSpace(url) Then
                MsgBox("URL de acesso não encontrada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                ' Process.Start with a URL lets the shell open it in the default browser.
                System.Diagnostics.Process.Start(url)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the personalization table and takes the last three characters of the processed
    ''' CD_REVENDA_MIVORIO value as a code. It then asks a status service about that code. The
    ''' outcome can only raise X_Cliente_Direct to True, never lower it.
    ''' </summary>
    Private Sub VerificaListaDirect()

        Dim vCripto As New Cryptografia
        Dim TabelaPers As New ADODB.Recordset

        ' Uses a client-side cursor on the shared CnBanco connection. The query orders by CD_ID,
        ' and only the current first row is read below.
        TabelaPers.ActiveConnection = CnBanco
        TabelaPers.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0,
                             TabelaPers, "SELECT " &
                                  "CD_ID_MIVORIO, CD_REVENDA_MIVORIO " &
                                  "FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO ORDER BY CD_ID")


        ' The stored value passes through clsCrypto with False before its suffix is taken.
        Dim strChaveQst As String = vCripto.clsCrypto((TabelaPers.Fields("CD_REVENDA_MIVORIO").Value), False)

        Dim customCode As String
        Dim _Json As String

        Try
            Dim _wc As New System.Net.WebClient
            ' Mid is 1-based, so starting at Length - 2 and taking 3 characters yields the last
            ' three. For a 10-character string this reads positions 8, 9 and 10.
            customCode = Mid(strChaveQst, strChaveQst.Length - 2, 3).ToString()
            ' The suffix becomes the customId query value of a fixed service address.
            ' String.Format has no placeholders here, so the concatenated string is used
            ' unchanged.
            _Json = _wc.DownloadString(
                                      String.Format("http://203.0.113.80:83/api/statusacessorevendadirect?customId=" & customCode & "&productId=5000"))
            ' DeserializeXmlNode wraps the JSON under a root element. The three FirstChild steps
            ' reach root, then its first property element, then that element's first child. For
            ' example, {"status":true} becomes <root><status>true</status></root>, and the steps
            ' end on the text node true.
            Dim doc As Xml.XmlNode = JsonConvert.DeserializeXmlNode(_Json, "root")
            doc = doc.FirstChild.FirstChild.FirstChild
            ' This is a substring test on InnerText. A reply without true leaves the flag as it
            ' was.
            If doc.InnerText.Contains("true") Then
                X_Cliente_Direct = True
            End If
        Catch ex As Exception
            ' If the download or the parsing fails, the same suffix is read as an integer and a
            ' value of 3 or 6 sets the flag; a suffix of 006 parses to 6. A non-numeric suffix
            ' makes Integer.Parse throw here, and this Catch has no handler around it.
            If Integer.Parse(Mid(strChaveQst, strChaveQst.Length - 2, 3)) = 3 Or
               Integer.Parse(Mid(strChaveQst, strChaveQst.Length - 2, 3)) = 6 Then
                X_Cliente_Direct = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens the support web page with a token, but only when the support executable is present in
    ''' the application directory. The token carries the time value, product data, the first
    ''' company's CNPJ/CPF, and the logged user's name and e-mail.
    ''' </summary>
    Private Sub mnu_Ajuda_SuporteOnLine_Direct_Browser_Click(sender As Object, e As EventArgs)
        Try
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PDirectApp.exe") Then
                Dim url As String
                url = "http://direct.vendor.example"
                Dim strVesao As String = Me.st_Versao.Text
                Dim vCripto As New Cryptografia

                ' Takes the company with the lowest CD_EMPRESA and passes its NR_CNPJCPF through
                ' clsCrypto with False.
                Dim strCnpj As String = vCripto.clsCrypto(Funcoes.retornarValorConsulta(Of String)("SELECT TOP(1) NR_CNPJCPF FROM TBL_EMPRESAS ORDER BY CD_EMPRESA", "", False), False)
                Dim strEmail As String = ""
                Dim strNomeUsuario As String = ""

                'Quando na pasta de execução do sistema houver um arquivo "urldirect.txt", ele contém a url de acesso ao direct.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\urldirect.txt") Then
                    Dim objReader As New System.IO.StreamReader(My.Application.Info.DirectoryPath + "\urldirect.txt")
                    ' The whole file content replaces the default base address. Trim removes
                    ' surrounding whitespace and trailing line breaks so the content can be
                    ' concatenated directly.
                    url = objReader.ReadToEnd().Trim()
                    objReader.Close()
                End If

                Dim buscaUsuario As New ADODB.Recordset
                buscaUsuario.ActiveConnection = CnBanco
                ' 3 is the ADO value of adUseClient. A client cursor makes RecordCount report the
                ' actual row count instead of -1.
                buscaUsuario.CursorLocation = 3

                ' Single quotes in the user code are doubled before it is placed inside the SQL
                ' string literal.
                Dim buscaSql As String = "SELECT DS_USUARIO, " &
                                                "DS_EMAIL " &
                                         "FROM TBL_USUARIOS WHERE CD_CODUSUARIO = '" & Replace(CStr(Codigo_Usuario), "'", "''") & "'"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, buscaUsuario, buscaSql)

                buscaSql = String.Empty

                ' When no user matches, both strings stay empty, so the handler then stops at the
                ' e-mail check.
                If buscaUsuario.RecordCount > 0 Then
                    strNomeUsuario = Convert.ToString(buscaUsuario.Fields("DS_USUARIO").Value)
                    strEmail = Convert.ToString(buscaUsuario.Fields("DS_EMAIL").Value)
                End If

                ' The recordset is closed before the e-mail check, so the early Exit Sub does not
                ' leave it open.
                If buscaUsuario.State = ADODB.ObjectStateEnum.adStateOpen Then
                    buscaUsuario.Close()
                End If

                If String.IsNullOrEmpty(strEmail) Then
                    MsgBox("Para acessar o PDirect é necessário ter um e-mail cadastrado para o usuário logado.",
                            MsgBoxStyle.Information,
                            My.Application.Info.Title)
                    Exit Sub
                End If

                Dim dtAtual As String = Funcoes.Busca_DataHora_Servidor(1)
                Dim ignoreCaracteres As String() = {".", "/", "-"}
                ' Pipe-separated fields in a fixed order: the value from
                ' Busca_DataHora_Servidor(1), a product code, the product name with st_Versao's
                ' text, the CNPJ/CPF passed to RemoverCaracteresEspeciais with dot, slash and
                ' hyphen, the e-mail, the user name and a final 10. Whatever splits the token on |
                ' relies on this order.
                Dim token As Object = dtAtual & "|5000|Mivorio Empresarial " & strVesao & "|" &
                             Funcoes.RemoverCaracteresEspeciais(strCnpj, ignoreCaracteres) & "|" & strEmail & "|" &
                             strNomeUsuario & "|10"

                ' The Object variable is reused to hold the UTF-8 bytes, which are then
                ' Base64-encoded. EscapeDataString is needed because Base64 output can contain +,
                ' / and =, which have their own meaning in a query string.
                token = System.Text.Encoding.UTF8.GetBytes(token)
                url = url & "/api/atendimentocliente?token=" & Uri.EscapeDataString(System.Convert.ToBase64String(token))
                Process.Start(url)

            Else
                MsgBox("Arquivo do PDirect não Encontrado. Realizar o download pelo Atualizador de Versões, opção Suporte Online - Direct",
                       MsgBoxStyle.Information, My.Application.Info.Title)


            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' MdiChildren returns an array snapshot, so disposing each form inside the loop does not
    ''' disturb the iteration. Dispose also closes the window.
    ''' </summary>
    Private Sub mnu_Janelas_FecharTodasAsJanelas_Click(sender As Object, e As EventArgs) Handles mnu_Janelas_FecharTodasAsJanelas.Click
        Try
            For Each Fm As Form In Me.MdiChildren
                Fm.Dispose()
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub mnu_Estoque_ConsultaEstoquePorLote_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_ConsultaEstoquePorLote.Click
        CentraMDIFilho(Me, frm_Consulta_Estoque_Lotes, 3)
    End Sub

    Private Sub mnu_Estoque_Industria_Ordem_Producao_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_Ordem_Producao.Click
        CentraMDIFilho(Me, frm_Ordem_Producao, 3)
    End Sub

    Private Sub mnu_Estoque_Industria_FracionamentoDaProducao_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_Fracionamento_Producao.Click
        CentraMDIFilho(Me, frm_Fracionamento, 3)
    End Sub

    Private Sub mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva.Click
        CentraMDIFilho(Me, frm_Financeiro_Cheques_Impressao_Coletiva, 2)
    End Sub

    Private Sub mnu_Administracao_AgendaDeCompromissos_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_AgendaDeCompromissos.Click
        CentraMDIFilho(Me, frm_Agenda_Compromissos, 8)
    End Sub

    Private Sub mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais_Click(sender As Object, e As EventArgs) Handles mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais.Click
        CentraMDIFilho(Me, frm_Filial_Serie_NF, 5)
    End Sub

    Private Sub mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise.Click

        CentraMDIFilho(Me, frm_Laudo_Analise_Caracteristicas, 3)
    End Sub

    Private Sub mnu_Estoque_Industria_LaudosDeAnalise_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_LaudosDeAnalise.Click
        ' frm_Lotes serves both lot registration and analysis-report registration. The caption is
        ' changed before the form is shown, and the lots menu item opens the same instance without
        ' restoring the caption.
        frm_Lotes.Text = "Cadastro de Laudos de Análise"
        CentraMDIFilho(Me, frm_Lotes, 3)
    End Sub

    Private Sub mnu_Estoque_VisualizarEstoqueMinimo_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_VisualizarEstoqueMinimo.Click
        CentraMDIFilho(Me, frm_Aviso_Estoque_Minimo, 3)
    End Sub

    Private Sub mnu_Contabilidade_ReprocessarLancamentosContabeis_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_ReprocessarLancamentosContabeis.Click
        CentraMDIFilho(Me, frm_Recalcula_Lancamentos_Contabeis, 6)
    End Sub

End Class
