Imports System.Net
Imports System.IO
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ' Variáveis globais de endereçamento

    Private Sub btn_Ultima_Versao_Atualizador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ultima_Versao_Atualizador.Click

        Dim Estados As New Dictionary(Of Control, Boolean)
        Dim Arquivo As FileStream = Nothing
        Dim Resposta As WebResponse = Nothing
        Try

            ' Confirmando atualização imediata dos arquivos do Sistema
            If MsgBox(My.Resources.A_Menssagem_0021, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If X_Rede_Local.Checked = False Then
                ' Criando Download dos Arquivos da última Versão Disponível
                ' Teste de Conexão com a Rede
                If My.Computer.Network.IsAvailable = False Then
                    MsgBox(My.Resources.A_Menssagem_0023, MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Iniciando Componentes
                Dim cliente As New WebClient

                ' Iniciando o processo de download
                lbl_Informacao.Text = My.Resources.A_Menssagem_0018
                lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0019)
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = My.Resources.A_Menssagem_0020
                Application.DoEvents()

                ' Fazendo cópia de segurança do arquivo de configuração atual
                If System.IO.File.Exists(Dir_nMivorio & filename_atualizador_config) Then
                    If System.IO.File.Exists(Dir_nMivorio & filename_atualizador_config_bak) Then
                        System.IO.File.Delete(Dir_nMivorio & filename_atualizador_config_bak)
                    End If
                    System.IO.File.Move(Dir_nMivorio & filename_atualizador_config, Dir_nMivorio & filename_atualizador_config_bak)
                End If

                ' Condição de uso de proxy para download
                If X_Proxy.Checked Then
                    ' Verificando obrigatoriedade de informações do Proxy
                    If Trim(txt_Servidor.Text) = "" Or Trim(txt_Porta.Text) = "" Or IsNumeric(txt_Porta.Text) = False Then
                        MsgBox(My.Resources.A_Menssagem_0014, MsgBoxStyle.Critical, My.Application.Info.Title)
                        Exit Sub
                    End If

                    ' Criando objeto de permissões de acesso do Proxy
                    Dim Credential As NetworkCredential
                    Credential = New NetworkCredential(txt_Usuario.Text, txt_Senha.Text, "")

                    ' Criando objeto com informações do servidor de Proxy
                    Dim objProxy As WebProxy
                    objProxy = New WebProxy(txt_Servidor.Text, Convert.ToInt32(txt_Porta.Text))
                    objProxy.Credentials = Credential

                    ' Definindo o uso do Proxy para transferência dos arquivos
                    cliente.Proxy = objProxy

                    ' Iniciando o processo de download
                    cliente.DownloadFile(URL & filename_atualizador_config, Dir_nMivorio & filename_atualizador_config)
                Else
                    Dim NomeArquivo As String = String.Empty
                    Dim CaminhoRede As String = ""
                    Dim Fluxo_De_Resposta As Stream
                    Dim percwrt As Integer
                    Dim read As Integer

                    Dim TamanhoLeitura As Integer = 1024
                    Dim TamanhoArquivo As Integer = TamanhoLeitura * TamanhoLeitura
                    Dim Dados(0 To 256) As Byte

                    ' Pesquisando nome do arquivo do download
                    NomeArquivo = Get_File_Name(URL & filename_atualizador_config)
                    CaminhoRede = Dir_nMivorio & filename_atualizador_config

                    ' Inicializando visualização da Barra de Progresso
                    lbl_Baixado.Text = "0"
                    lbl_Total.Text = "0"
                    st_Status.Text = My.Resources.A_Menssagem_0022
                    Application.DoEvents()

                    ' Desabilitando o botão durante o download, para que um novo clique não abra o mesmo arquivo
                    Estados(btn_Ultima_Versao_Atualizador) = btn_Ultima_Versao_Atualizador.Enabled
                    btn_Ultima_Versao_Atualizador.Enabled = False

                    ' Configurando a entrada e a saída do arquivo
                    Arquivo = New FileStream(CaminhoRede, FileMode.Create, FileAccess.Write)

                    ' Criando objeto de acesso a URL
                    Dim Requisicao As WebRequest = WebRequest.Create(URL & filename_atualizador_config)

                    ' Condição de uso de proxy para download
                    If X_Proxy.Checked Then
                        ' Verificando obrigatoriedade de informações do Proxy
                        If Trim(txt_Servidor.Text) = "" Or Trim(txt_Porta.Text) = "" Or IsNumeric(txt_Porta.Text) = False Then
                            MsgBox(My.Resources.A_Menssagem_0014, MsgBoxStyle.Critical, My.Application.Info.Title)
                            Exit Sub
                        End If

                        ' Criando objeto de permissões de acesso do Proxy
                        Dim Credential As NetworkCredential
                        Credential = New NetworkCredential(txt_Usuario.Text, txt_Senha.Text, "")

                        ' Criando objeto com informações do servidor de Proxy
                        Dim objProxy As WebProxy
                        objProxy = New WebProxy(txt_Servidor.Text, Convert.ToInt32(txt_Porta.Text))
                        objProxy.Credentials = Credential

                        ' Definindo o uso do Proxy para transferência dos arquivos
                        Requisicao.Proxy = objProxy
                    End If

                    ' Carregando a resposta no servidor
                    Resposta = Requisicao.GetResponse()
                    st_Status.Text = My.Resources.A_Menssagem_0036
                    lbl_Informacao.Text = My.Resources.A_Menssagem_0035
                    lbl_Total.Text = (Resposta.ContentLength / TamanhoLeitura).ToString("#,##0.00")
                    bar_Progresso.Value = 0
                    bar_Progresso.Maximum = CInt(Math.Max(Resposta.ContentLength, 0))
                    lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0023)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    ' Carregando o fluxo de dados
                    Fluxo_De_Resposta = Resposta.GetResponseStream()

                    ' Lendo os dados obtidos
                    Do
                        Application.DoEvents()
                        ' Obtendo informações de leitura do arquivo
                        read = Fluxo_De_Resposta.Read(Dados, 0, 256)

                        ' Incluindo o conteúdo obtido para o arquivo
                        Arquivo.Write(Dados, 0, read)

                        ' Somando a quantidade de dados recebido
                        percwrt = percwrt + read

                        ' Verificando final das informações recebidas
                        If Resposta.ContentLength < percwrt Then
                            lbl_Baixado.Text = (Resposta.ContentLength / TamanhoLeitura).ToString("#,##0.00")
                            Application.DoEvents()
                        Else
                            ' Atualizando visual da Barra de Progresso
                            lbl_Baixado.Text = (percwrt / TamanhoLeitura).ToString("#,##0.00")

                            ' Exibindo o percentual de conclusão
                            lbl_Percentual.Text = CInt((bar_Progresso.Value / bar_Progresso.Maximum) * 100) & "%"

                            ' Atualizando o valor da Barra de Progresso
                            bar_Progresso.Value = percwrt
                            Application.DoEvents()
                        End If

                        ' Atualizando visual da Barra de Progresso
                        Application.DoEvents()

                    Loop While read <> 0

                    ' Fechando os objetos utilizados
                    Fluxo_De_Resposta.Close()
                    Arquivo.Close()

                    ' Descompactando o Arquivo obtido
                    ZipFileExample.Zip.ExtractAll(Dir_nMivorio & filename_atualizador_config, Dir_nMivorio)

                    ' Excluindo arquivo zip
                    If System.IO.File.Exists(Dir_nMivorio & filename_atualizador_config) Then
                        System.IO.File.Delete(Dir_nMivorio & filename_atualizador_config)
                    End If
                End If

                ' Iniciando processo de Atualização
                lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0024)
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = My.Resources.A_Menssagem_0029
                MsgBox(My.Resources.A_Menssagem_0037, MsgBoxStyle.Information, My.Application.Info.Title)
                Application.Exit()
            Else
                ' Verificando informação de diretório nAtualizador
                If Trim(txt_Caminho.Text) = "" Then
                    MsgBox(My.Resources.A_Menssagem_0001, , )
                    txt_Caminho.Focus()
                    Exit Sub
                End If

                ' Verificando definição das variávels globais
                If Trim(URL) = "" Or Trim(Dir_Backup) = "" Or Trim(Dir_nMivorio) = "" Then
                    MsgBox(My.Resources.A_Menssagem_0026, MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Alterando exibição dos botões dos próximos passos (o estado de cada um volta se a atualização falhar)
                For Each Controle As Control In New Control() {btn_Cancelar, btn_Avancar, btn_Voltar, btn_Proxy, btn_Configurar, btn_Ultima_Versao_Atualizador, btn_Ultima_Versao_Servidor_Aplicacao, cmb_Conexao, cmb_Origem, X_SomenteDB, X_Versao_Completa, X_BaseDados, X_Proxy, X_Suporte, X_Mivorio_Empresarial, X_Mivorio_Empresarial_Cereais, X_Mivorio_Empresarial_PDV, X_Mivorio_Empresarial_CTE, X_Servidor_Aplicacao, X_Relatorio_Grafico, X_Relatorio_Texto, X_Schemas_NFE, X_Schemas_CCe, X_Schemas_MDe, X_Schemas_NFSE, X_Schemas_CTE, X_Suporte_OnLine_CQS, X_Biblioteca}
                    Estados(Controle) = Controle.Enabled
                Next
                btn_Cancelar.Enabled = False
                btn_Avancar.Enabled = False
                btn_Voltar.Enabled = False
                btn_Proxy.Enabled = False
                btn_Configurar.Enabled = False
                btn_Ultima_Versao_Atualizador.Enabled = False
                btn_Ultima_Versao_Servidor_Aplicacao.Enabled = False

                cmb_Conexao.Enabled = False
                cmb_Origem.Enabled = False
                X_SomenteDB.Enabled = False
                X_Versao_Completa.Enabled = False
                X_BaseDados.Enabled = False
                X_Proxy.Enabled = False
                X_Suporte.Enabled = False
                X_Mivorio_Empresarial.Enabled = False
                X_Mivorio_Empresarial_Cereais.Enabled = False
                X_Mivorio_Empresarial_PDV.Enabled = False
                X_Mivorio_Empresarial_CTE.Enabled = False
                X_Servidor_Aplicacao.Enabled = False
                X_Relatorio_Grafico.Enabled = False
                X_Relatorio_Texto.Enabled = False
                X_Schemas_NFE.Enabled = False
                X_Schemas_CCe.Enabled = False
                X_Schemas_MDe.Enabled = False
                X_Schemas_NFSE.Enabled = False
                X_Schemas_CTE.Enabled = False
                X_Suporte_OnLine_CQS.Enabled = False
                X_Biblioteca.Enabled = False

                ' Iniciando download do Arquivo
                lbl_Informacao.Text = My.Resources.A_Menssagem_0018
                lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0019)
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = My.Resources.A_Menssagem_0020
                Application.DoEvents()

                ' Verificando existencia do arquivo para download - nAtualizador
                If System.IO.File.Exists(URL & filename_atualizador_config) Then

                    lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0025)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    ' Fazendo cópia de segurança do arquivo de configuração atual
                    If System.IO.File.Exists(Dir_nMivorio & filename_atualizador_config_bak) Then
                        System.IO.File.Delete(Dir_nMivorio & filename_atualizador_config_bak)
                    End If
                    If System.IO.File.Exists(Dir_nMivorio & filename_atualizador_config) Then
                        System.IO.File.Move(Dir_nMivorio & filename_atualizador_config, Dir_nMivorio & filename_atualizador_config_bak)
                    End If

                    ' Fazendo cópia do arquivo de configuração
                    System.IO.File.Copy(URL & filename_atualizador_config, Dir_nMivorio & filename_atualizador_config)

                    ' Informando sobre a cópia da última versão do arquivo de configuração
                    lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0034)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                End If

                ' Iniciando processo de Atualização
                lst_Atualizacao.Items.Add(My.Resources.A_Menssagem_0024)
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = My.Resources.A_Menssagem_0029
                MsgBox(My.Resources.A_Menssagem_0037, MsgBoxStyle.Information, My.Application.Info.Title)
                Application.Exit()

            End If

        Catch ex As Exception
            ' Fechando o arquivo e a resposta e devolvendo o estado dos controles quando a atualização falha
            If Arquivo IsNot Nothing Then Arquivo.Close()
            If Resposta IsNot Nothing Then Resposta.Close()
            For Each Estado As KeyValuePair(Of Control, Boolean) In Estados
                Estado.Key.Enabled = Estado.Value
            Next
            Call Trata_Erros(ex.Message & vbCrLf & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    Private Sub btn_Proxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Proxy.Click

        ' Colocando o painel de configuração do Proxy visível
        pnl_BemVindo.Visible = False
        pnl_Selecao.Visible = True
        pnl_Proxy.Visible = True
        pnl_Proxy.Refresh()

        ' Enable - False botões
        btn_Avancar.Enabled = False
        btn_Ultima_Versao_Atualizador.Enabled = False
        btn_Ultima_Versao_Servidor_Aplicacao.Enabled = False

        ' Alterando a visualização da mensagem de Informação
        lbl_Informacao.Text = My.Resources.A_Menssagem_0054

    End Sub

    Private Sub btn_Cancela_Proxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancela_Proxy.Click

        If btn_Voltar.Enabled = True Then
            pnl_Proxy.Visible = False
            pnl_Proxy.Dock = DockStyle.None
            pnl_Proxy.Refresh()

            ' Habilita botão de Avançar
            btn_Avancar.Enabled = True
            X_Proxy.Checked = False
        Else
            ' Colocando o painel de seleção Inicial visível
            pnl_BemVindo.Visible = True
            pnl_Selecao.Visible = False
            pnl_Proxy.Visible = False
            pnl_Proxy.Refresh()

            ' Enable - False botões
            btn_Avancar.Enabled = True
            btn_Ultima_Versao_Atualizador.Enabled = False
            btn_Ultima_Versao_Servidor_Aplicacao.Enabled = False
        End If

        ' Alterando a visualização da mensagem de Informação
        lbl_Informacao.Text = My.Resources.A_Mensagem_0005

    End Sub

End Class
