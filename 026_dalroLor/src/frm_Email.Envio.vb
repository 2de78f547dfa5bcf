Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Ninject

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

#Region " Declarações "

    ' Botões da tela cujos tratadores estão nas outras partes (btn_Enviar_Click, btn_Cancelar_Click...).
    Friend WithEvents btn_Enviar As System.Windows.Forms.Button
    Friend WithEvents btn_Cancelar As System.Windows.Forms.Button
    Friend WithEvents btn_Anexo As System.Windows.Forms.Button
    Friend WithEvents btn_Remover_Anexo As System.Windows.Forms.Button

    ''' <summary>Assunto que a tela de boletos entrega; vence o título padrão da configuração.</summary>
    Public txt_AssuntoBoleto As String = ""
    ''' <summary>Entidade da nota para a qual o e-mail é enviado (preenchida por quem abre a tela).</summary>
    Public _cdEntidade As String = ""

    ''' <summary>Fecha a tela depois de um envio com sucesso (TBL_USUARIOS.X_FECHAR_EMAIL).</summary>
    Private X_Fechar_Email As Boolean
    ''' <summary>A configuração de e-mail da empresa foi usada (servidor, conta e textos).</summary>
    Private X_Email_Padrao_NFe As Boolean
    ''' <summary>Conta de autenticação no servidor SMTP; vazia, o remetente é usado.</summary>
    Private Ds_Conta_Email As String = ""
    ''' <summary>Enquanto nenhum e-mail saiu desta tela, os anexos já montados não são refeitos.</summary>
    Private primeiroEnvio As Boolean = True

    Private _dadosEmailPadraoMivorio As New DadosEmailPadrao
    Private _contexto As BancoContexto = IoC.Kernel.Get(Of BancoContexto)()
    Private _usuarioRepositorio = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _faturamentoRepositorio As New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' Conta de envio padrão (usada quando a configuração de e-mail marca X_UTILIZA_EMAIL_PADRAO):
    ''' lida das appSettings do programa, chaves "EmailPadrao.&lt;Propriedade&gt;"; sem elas fica vazia.
    ''' </summary>
    Private Class DadosEmailPadrao
        Public Property UtilizaDadosPadrao As Boolean
        Public Property Remetente As String = Configuracao("Remetente")
        Public Property Host As String = Configuracao("Host")
        Public Property Username As String = Configuracao("Username")
        Public Property Password As String = Configuracao("Password")
        Public Property Porta As Integer = CInt(Val(Configuracao("Porta")))
        Public Property AtivarSsl As Boolean = Configuracao("AtivarSsl").Equals("true", StringComparison.OrdinalIgnoreCase)

        Private Shared Function Configuracao(ByVal Nome As String) As String
            Return Configuracao_Programa("EmailPadrao." & Nome)
        End Function
    End Class

#End Region

#Region " Carga "

    ''' <summary>
    ''' Prepara a tela para o chamador em Variaveis.frm_Chamou: repositórios e listas, cópia oculta,
    ''' e os anexos que o chamador deixou prontos (XML de distribuição, PDFs da sessão, boletos,
    ''' carta de correção e depósitos das carteiras). As telas de envio múltiplo montam os anexos
    ''' de cada nota em Carrega_Dados_Multiplos_Email.
    ''' </summary>
    Public Sub FormLoad()
        Try
            Me.Tag = Variaveis.frm_Chamou

            _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia
            _financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            listaCarteiras = New List(Of Integer)
            listaEnderecosArquivos = New List(Of String)
            _arquivosAnexados = New List(Of String)

            caminhoRaiz = My.Application.Info.DirectoryPath & "\Arquivos"
            If Not Directory.Exists(caminhoRaiz) Then Directory.CreateDirectory(caminhoRaiz)

            txt_Copia_Oculta.Text = ObterCopiaEmail()

            Select Case Variaveis.frm_Chamou
                Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF",
                     "frm_Notas_Faturamento_Dinamico_NFS", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe",
                     "frm_Outras_Notas_Dinamico_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe"
                    ' Os anexos são montados por nota no envio.
                Case "frm_NFe_Gerenciamento"
                    ' Os arquivos do cliente já estão na pasta dele, gerada pelo gerenciamento.
                    lst_Anexos.Items.Clear()
                    AdicionarArquivosPasta(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & frm_NFe_Gerenciamento.nomePastaCliente, "*.*")
                Case Else
                    lst_Anexos.Items.Clear()
                    excluirCriarDiretorios()

                    Select Case Variaveis.frm_Chamou
                        Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe", "frm_Notas_Faturamento_Cancelamento", "frm_Outras_Notas_Cancelamento",
                             "frm_Notas_Faturamento_Carta_Correcao", "frm_Outras_Notas_Carta_Correcao"
                            Gera_XML_Distribuicao(False)
                            AdicionarArquivosPasta(My.Application.Info.DirectoryPath & "\NFe\Distribuicao", "*.xml")
                        Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe_Fatura",
                             "frm_Notas_Faturamento_Dinamico_RPS"
                            Gera_XML_Distribuicao_NFSE(False)
                            AdicionarArquivosPasta(My.Application.Info.DirectoryPath & "\NFSe\Distribuicao", "*.xml")
                    End Select

                    For Each Nome In {"Danfe_", "Danfe_ONLINE_", "Dacte_", "NFSE_", "Relatorio_", "Relatorio_Extra_", "Laudo_"}
                        AdicionarAnexoUnico(String.Format("{0}\RelatoriosPDF\{1}{2}.pdf", My.Application.Info.DirectoryPath, Nome, Variaveis.Sessao_ID))
                    Next

                    AdicionarArquivosPasta(caminhoRaiz, "Boleto_*_" & Variaveis.Sessao_ID & ".pdf")
                    BuscarRelatorios()
            End Select

            ' Depósito das carteiras: a da tela que chamou ou as das notas da lista.
            Dim Carteira As String = BuscarCodigoCarteiraFormCampoCarteiraUtilizado(Variaveis.frm_Chamou)
            If IsNumeric(Carteira) AndAlso CInt(Carteira) > 0 AndAlso Not listaCarteiras.Contains(CInt(Carteira)) Then
                listaCarteiras.Add(CInt(Carteira))
            End If
            AdicionarArquivosDeposito()
            For Each Arquivo In listaEnderecosArquivos
                AdicionarAnexoUnico(Arquivo)
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Anexa, sem repetir, os arquivos da pasta que casam com o filtro.</summary>
    Private Sub AdicionarArquivosPasta(ByVal Pasta As String, ByVal Filtro As String)
        If Not Directory.Exists(Pasta) Then Exit Sub
        For Each Arquivo In Directory.GetFiles(Pasta, Filtro)
            AdicionarAnexoUnico(Arquivo)
        Next
    End Sub

#End Region

#Region " Anexos "

    ''' <summary>
    ''' Anexa o XML de distribuição da nota de faturamento (NFe\Distribuicao\&lt;recibo ou chave&gt;-procNFe.xml).
    ''' </summary>
    Private Sub AdicionarXmlListaAnexoEnvioEmailNotasFaturamento(ByVal codigoLancamento As Integer, ByVal chaveNfe As String, ByVal limparAnexos As Boolean)
        If limparAnexos Then lst_Anexos.Items.Clear()
        AdicionarXmlDistribuicao(Busca_Valor_Parametros("SELECT NR_RECIBO_NFE FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(codigoLancamento)), chaveNfe)
    End Sub

    ''' <summary>
    ''' Anexa o XML de distribuição da nota emitida (outras notas).
    ''' </summary>
    Private Sub AdicionarXmlListaAnexoEnvioEmailNotasEmitidas(ByVal codigoNota As Integer, ByVal chaveNfe As String, ByVal limparAnexos As Boolean)
        If limparAnexos Then lst_Anexos.Items.Clear()
        AdicionarXmlDistribuicao(Busca_Valor_Parametros("SELECT NR_RECIBO_NFE FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = ?", CLng(codigoNota)), chaveNfe)
    End Sub

    ''' <summary>Gera_XML_Distribuicao grava o arquivo com o recibo no nome, ou com a chave quando não há recibo.</summary>
    Private Sub AdicionarXmlDistribuicao(ByVal recibo As Object, ByVal chaveNfe As String)
        Dim Pasta As String = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\"
        If recibo IsNot Nothing AndAlso AdicionarAnexoUnico(Pasta & CStr(recibo) & "-procNFe.xml") Then Exit Sub
        AdicionarAnexoUnico(Pasta & chaveNfe & "-procNFe.xml")
    End Sub

    ''' <summary>
    ''' Anexa a DANFE exportada da nota emitida quando o cliente recebe a DANFE em PDF.
    ''' </summary>
    Private Sub AdicionarAnexoDanfeOutrasNotas(ByVal codigoNota As Integer)
        If Not ValidarEnvioDanfeClienteOutrasNotas(codigoNota) Then Exit Sub
        For Each Nome In {"Danfe_", "Relatorio_"}
            If AdicionarAnexoUnico(String.Format("{0}\RelatoriosPDF\{1}{2}.pdf", My.Application.Info.DirectoryPath, Nome, Variaveis.Sessao_ID)) Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' XML e DANFE da nota emitida da linha atual de frm_Outras_Notas_Dinamico.
    ''' </summary>
    Private Sub GerarXmlAnexosOutrasNotas()
        Dim Linha As DataGridViewRow = frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow
        AdicionarXmlListaAnexoEnvioEmailNotasEmitidas(CInt(Linha.Cells("CD_LANCAMENTO").Value), CStr(Linha.Cells("NR_CHAVE_NFE").Value), False)
        GerarDanfeOutrasNotas(CStr(Linha.Cells("CD_LANCAMENTO").Value))
    End Sub

    ''' <summary>
    ''' Gera os boletos bancários da nota em TMP_BOLETOS (pela carteira e convênio da nota), para o
    ''' relatório de boletos que o chamador exporta em seguida.
    ''' </summary>
    Private Sub gerarBoletoAnexo(ByVal codigoLancamento As Integer)
        Dim codigoConvenio As Integer = CInt(Val(Busca_Valor_Parametros("SELECT CD_CONVENIO FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = (SELECT CD_CARTEIRA FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?)", CLng(codigoLancamento))))
        If codigoConvenio <= 0 Then Exit Sub

        Dim nossoNumeroInicial As String = CStr(Busca_Valor_Parametros("SELECT NR_NOSSO_NUMERO_INI FROM DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = ?", CLng(codigoConvenio)))

        Call New jalneMex.Boleto(ConectarArquivos()).Gerar_Boleto_Bancario(codigoConvenio, nossoNumeroInicial, 1, False, True, "frm_Notas_Faturamento",
                                                                       codigoLancamento, 0, True, False, "")

        ConexaoBd.CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & codigoConvenio & "," & Codigo_Usuario)
    End Sub

    ''' <summary>
    ''' Anexos da nota de serviço: o relatório da nota (exportado em PDF), o XML de distribuição da
    ''' NFS-e e, com gerarBoleto, o boleto da nota quando o cliente recebe boleto em PDF.
    ''' </summary>
    Private Sub GerarAnexosEmail(ByVal codigoLancamento As String, ByVal relatorioNota As String, ByVal formula As String, ByVal especie As String,
                                 ByVal numeroDocumento As Integer, ByVal contador As Integer, ByVal gerarBoleto As Boolean)
        Ds_Formula_Relatorio = formula
        Centra_Relatorio(relatorioNota, "DADOS DA NOTA FISCAL DE SERVIÇO.", "Relatório de Nota Fiscal de Serviço Nr.: " & numeroDocumento,
                         New Opcoes_Relatorio(False, False, False, True, False), "", CInt(codigoLancamento))

        Gera_XML_Distribuicao_NFSE(False, contador)

        If gerarBoleto AndAlso EnviaBoletoPDF(CStr(Busca_Valor_Parametros("SELECT CD_CLIENTE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(codigoLancamento)))) Then
            CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)
            gerarBoletoAnexo(CInt(codigoLancamento))
            Ds_Formula_Relatorio = If(especie <> "NFS", "{TMP_BOLETOS.CD_USUARIO} = " & Codigo_Usuario, "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & codigoLancamento)
            Centra_Relatorio(If(especie <> "NFS", "rel_Financeiro_Boleto.lay", "rel_Notas_Faturamento_Boletos.lay"), "DADOS DO BOLETO.", "Emissão de Boleto Bancário",
                             New Opcoes_Relatorio(False, False, False, True, False), "", CInt(codigoLancamento))
        End If
    End Sub

#End Region

#Region " Envio "

    ''' <summary>
    ''' Envia o e-mail da tela (remetente, destinatários e cópia oculta separados por ";", assunto,
    ''' mensagem e anexos) pelo servidor SMTP dado. Cod_Retorno fica 1 no envio e 2 na falha;
    ''' Exibir_Mensagem mostra o resultado ao usuário.
    ''' </summary>
    Private Function Envia_Email(ByVal Servidor As String, ByVal Senha As String, ByVal Porta As Integer, ByVal SSL As Boolean,
                                 ByVal Nome_Destinatario As String, ByVal Exibir_Mensagem As Boolean,
                                 Optional ByRef Cod_Retorno As Long = 0) As Boolean
        Try
            Cod_Retorno = 2

            st_Status.Text = "Aguarde... Enviando Email."
            Application.DoEvents()

            Using Mensagem As New MailMessage()
                Mensagem.From = New MailAddress(Trim(txt_Rementente.Text), frm_Principal.st_Empresa.Text)
                For Each Endereco In Split(txt_Destinatario.Text, ";").Select(Function(x) Trim(x)).Where(Function(x) x <> "")
                    Mensagem.To.Add(If(Nome_Destinatario Is Nothing OrElse Nome_Destinatario.Contains("@"), New MailAddress(Endereco), New MailAddress(Endereco, Nome_Destinatario)))
                Next
                For Each Endereco In Split(txt_Copia_Oculta.Text, ";").Select(Function(x) Trim(x)).Where(Function(x) x <> "")
                    Mensagem.Bcc.Add(Endereco)
                Next

                Mensagem.Subject = txt_Assunto.Text
                Mensagem.SubjectEncoding = System.Text.Encoding.UTF8
                Mensagem.Body = txt_Mensagem.Text
                Mensagem.BodyEncoding = System.Text.Encoding.UTF8
                ' O modelo HTML da NFS-e, quando montado, vai como versão HTML da mensagem.
                If Not String.IsNullOrWhiteSpace(Texto_Email) Then
                    Mensagem.AlternateViews.Add(AlternateView.CreateAlternateViewFromString(Texto_Email, System.Text.Encoding.UTF8, "text/html"))
                End If

                For Each Anexo In lst_Anexos.Items
                    If File.Exists(CStr(Anexo)) Then Mensagem.Attachments.Add(New Attachment(CStr(Anexo)))
                Next

                Using Smtp As New SmtpClient(Servidor, Porta)
                    Smtp.EnableSsl = SSL
                    Smtp.Credentials = New NetworkCredential(If(String.IsNullOrWhiteSpace(Ds_Conta_Email), Trim(txt_Rementente.Text), Ds_Conta_Email), Senha)
                    Smtp.Send(Mensagem)
                End Using
            End Using

            Cod_Retorno = 1
            primeiroEnvio = False
            st_Status.Text = "Pronto."

            If Exibir_Mensagem Then
                MsgBox("Email Enviado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
                If X_Fechar_Email Then Me.Close()
            End If

            Return True

        Catch ex As Exception
            Cod_Retorno = 2
            st_Status.Text = "Pronto."
            If Exibir_Mensagem Then
                MsgBox("Email não Enviado!" & vbNewLine & ex.Message, vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If
            Return False
        End Try
    End Function

#End Region

End Class
