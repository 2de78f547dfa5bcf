' Updates the application server executable nMivorio.exe in one of two ways: it downloads
' nMivorioUpgrade.exe over HTTP, or it copies nMivorio.exe from a local-network folder held in
' URL. The click handler asks the user to confirm, checks the proxy settings and kills running
' nMivorio processes. It then renames the current executable to nMivorioView.exe so the new file
' can take its name. The work runs on the UI thread, so controls are disabled first and their
' earlier Enabled states are saved in a dictionary, which the Finally block replays on every exit.
' Errors go to Trata_Erros along with the routine name.
Imports nAtualizador.Procedures
Imports System.IO
Imports System.Net
Imports System.Collections.Generic

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Ultima Atualizacao Servidor Aplicacao"

    Private Sub btn_Ultima_Versao_Servidor_Aplicacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ultima_Versao_Servidor_Aplicacao.Click
        ' Maps each control that gets disabled to its Enabled value from before; the Finally block
        ' replays these entries, so only controls recorded here are ever restored.
        Dim _Estados As New Dictionary(Of Control, Boolean)
        Try
            If MsgBox("Você realmente deseja atualizar para a última versão do Servidor de Aplicação?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Proxy parameters are required only for a web download through a proxy. The numeric
            ' port test guards the Convert.ToInt32 calls that build the WebProxy.
            If X_Rede_Local.Checked = False AndAlso X_Proxy.Checked AndAlso (Trim(txt_Servidor.Text) = "" Or Trim(txt_Porta.Text) = "" Or Not IsNumeric(txt_Porta.Text)) Then
                MsgBox("Não foram informados parâmetros do Proxy", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' Running nMivorio processes are killed so that no running instance holds the
            ' executable while it is moved and replaced. A failed Kill is shown and the loop goes
            ' on to the next process.
            If Process.GetProcessesByName("nMivorio").Length > 0 Then
                For Each _Processo As Process In Process.GetProcessesByName("nMivorio")
                    Try
                        _Processo.Kill()
                    Catch a_Erro As Exception
                        MsgBox(a_Erro.Message)
                    End Try
                Next
            End If

            If X_Rede_Local.Checked = False Then
                If My.Computer.Network.IsAvailable Then

                    ' In the web path only this button is recorded and disabled, which stops a
                    ' second click from re-entering the handler through the DoEvents calls below.
                    _Estados(btn_Ultima_Versao_Servidor_Aplicacao) = btn_Ultima_Versao_Servidor_Aplicacao.Enabled
                    btn_Ultima_Versao_Servidor_Aplicacao.Enabled = False

                    Dim downloader As System.Net.WebClient = New WebClient

                    lbl_Informacao.Text = "Baixando executável 'nMivorioUpgrade'"

                    lst_Atualizacao.Items.Add("Renomeando executável da aplicação 'nMivorio.exe' para 'nMivorioView.exe'")
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    st_Status.Text = "Renomeando"

                    ' Lets the label, list and status repaint before the blocking file and network
                    ' work starts.
                    Application.DoEvents()

                    ' The current executable is kept as nMivorioView.exe. Any older copy is
                    ' deleted first because File.Move fails if the target exists. This frees the
                    ' nMivorio.exe name for the download and leaves a file to restore if the
                    ' download fails.
                    If File.Exists(Dir_nMivorio & "nMivorio.exe") Then
                        If File.Exists(Dir_nMivorio & "nMivorioView.exe") Then
                            File.Delete(Dir_nMivorio & "nMivorioView.exe")
                        End If
                        File.Move(Dir_nMivorio & "nMivorio.exe", Dir_nMivorio & "nMivorioView.exe")
                    End If

                    If X_Proxy.Checked Then
                        Dim _Credentials As New NetworkCredential(txt_Usuario.Text, txt_Senha.Text, "")
                        Dim _Proxy As New System.Net.WebProxy(txt_Servidor.Text, Convert.ToInt32(txt_Porta.Text))
                        _Proxy.Credentials = _Credentials
                        downloader.Proxy = _Proxy

                        ' DownloadFile blocks until it finishes and writes straight to
                        ' nMivorio.exe; no progress is reported on this path.
                        downloader.DownloadFile(URL & "nMivorioUpgrade.exe", Dir_nMivorio & "nMivorio.exe")
                    Else
                        Dim _Nome_Arquivo As String = String.Empty
                        Dim _Destino As String = ""
                        Dim _KB As Integer = 1024
                        Dim _MB As Integer = _KB * _KB
                        Dim _Buffer(256) As Byte
                        Dim _Lidos As Integer
                        Dim _Baixado As Integer

                        _Nome_Arquivo = Get_File_Name(URL & "nMivorioUpgrade.exe")
                        _Destino = Dir_nMivorio & "nMivorio.exe"

                        lbl_Baixado.Text = ""
                        lbl_Total.Text = ""
                        st_Status.Text = ""
                        Application.DoEvents()

                        ' FileMode.Create truncates any file already at the destination.
                        Dim _Arquivo As New FileStream(_Destino, FileMode.Create, FileAccess.Write)
                        Dim _Resposta As WebResponse = Nothing
                        Try
                            Dim _Requisicao As WebRequest = WebRequest.Create(URL & "nMivorioUpgrade.exe")

                            If X_Proxy.Checked Then
                                Dim _Credentials As New NetworkCredential(txt_Usuario.Text, txt_Senha.Text, "")
                                Dim _Proxy As New System.Net.WebProxy(txt_Servidor.Text, Convert.ToInt32(txt_Porta.Text))
                                _Proxy.Credentials = _Credentials
                                _Requisicao.Proxy = _Proxy
                            End If

                            _Resposta = _Requisicao.GetResponse()

                            st_Status.Text = ""
                            lbl_Informacao.Text = ""

                            ' Sizes are shown in kilobytes as unrounded doubles; for example, a
                            ' 1,048,576-byte response shows 1024.
                            lbl_Total.Text = (_Resposta.ContentLength / _KB).ToString("")
                            bar_Progresso.Value = 0
                            ' ContentLength is -1 when the server sends no length, so Math.Max
                            ' keeps the bar maximum at zero instead of negative.
                            bar_Progresso.Maximum = CInt(Math.Max(_Resposta.ContentLength, 0))

                            lst_Atualizacao.Items.Add("")
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            Dim _Stream As Stream = _Resposta.GetResponseStream()

                            ' Reads in 256-byte chunks until Read returns 0; the last pass writes
                            ' zero bytes and so changes nothing.
                            Do
                                Application.DoEvents()
                                _Lidos = _Stream.Read(_Buffer, 0, 256)
                                _Arquivo.Write(_Buffer, 0, _Lidos)
                                _Baixado = _Baixado + _Lidos
                                ' When the byte count passes ContentLength, as it does at once for
                                ' an unknown length of -1, the label is pinned to the advertised
                                ' size and the bar is left alone, so its Value never exceeds
                                ' Maximum. Otherwise, for example after 512 chunks (131,072 bytes)
                                ' of a 1,048,576-byte file, the label shows 128 and the bar moves
                                ' to 131,072.
                                If _Resposta.ContentLength < _Baixado Then
                                    lbl_Baixado.Text = (_Resposta.ContentLength / _KB).ToString("")
                                    Application.DoEvents()
                                Else
                                    lbl_Baixado.Text = (_Baixado / _KB).ToString("")
                                    ' The percentage is taken from the bar before its Value is
                                    ' updated for this chunk.
                                    lbl_Percentual.Text = CStr(CInt(bar_Progresso.Value / bar_Progresso.Maximum * 100)) & ""
                                    bar_Progresso.Value = _Baixado
                                    Application.DoEvents()
                                End If
                                Application.DoEvents()
                            Loop Until _Lidos = 0

                            _Stream.Close()
                        Catch
                            ' On any failure the partial file is closed and deleted, and the saved
                            ' nMivorioView.exe is moved back to nMivorio.exe. The exception is
                            ' then rethrown to the outer Catch. The Finally closes the file stream
                            ' again and closes the response if one was received.
                            _Arquivo.Close()
                            File.Delete(_Destino)
                            If File.Exists(Dir_nMivorio & "nMivorioView.exe") Then File.Move(Dir_nMivorio & "nMivorioView.exe", _Destino)
                            Throw
                        Finally
                            _Arquivo.Close()
                            If _Resposta IsNot Nothing Then _Resposta.Close()
                        End Try
                    End If

                    ' Reached only when the download finished without an exception; the rename and
                    ' download above left the new file as nMivorio.exe.
                    lst_Atualizacao.Items.Add("Concluído")
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Parado"

                    MsgBox("", MsgBoxStyle.Information, My.Application.Info.Title)

                    '=========================================================================================================

                Else
                    ' Network unavailability is checked only for the web path, after the processes
                    ' have already been killed but before anything is renamed.
                    MsgBox("Rede não disponível", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                ' In local-network mode the path box must be filled, and the URL, Dir_Backup and
                ' Dir_nMivorio values must not be blank. In this branch URL is used as a
                ' file-system folder rather than a web address.
                If Trim(txt_Caminho.Text) = "" Then
                    MsgBox("Não foram informados parâmetros de Rede Local", MsgBoxStyle.OkOnly)
                    txt_Caminho.Focus()
                    Exit Sub
                Else
                    If Trim(URL) = "" Or Trim(Dir_Backup) = "" Or Trim(Dir_nMivorio) = "" Then
                        MsgBox("Não foram informados parâmetros de Rede Local. Entre em contato com o Suporte", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Exit Sub
                    Else

                        '=========================================================================================================

                        For Each _Controle As Control In New Control() {btn_Cancelar, btn_Avancar, btn_Voltar, btn_Proxy, btn_Configurar, btn_Ultima_Versao_Atualizador, btn_Ultima_Versao_Servidor_Aplicacao, cmb_Conexao, cmb_Origem, X_SomenteDB, X_Versao_Completa, X_BaseDados, X_Proxy, X_Suporte, X_Mivorio_Empresarial, X_Mivorio_Empresarial_Cereais, X_Mivorio_Empresarial_PDV, X_Mivorio_Empresarial_CTE, X_Servidor_Aplicacao, X_Relatorio_Grafico, X_Relatorio_Texto, X_Schemas_NFE, X_Schemas_CCe, X_Schemas_MDe, X_Schemas_NFSE, X_Schemas_CTE, X_Suporte_OnLine_CQS, X_Biblioteca}
                            ' Each control disabled below is recorded first, so the Finally block
                            ' can put it back in whatever state it had before.
                            _Estados(_Controle) = _Controle.Enabled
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

                        ' The same status texts as the web path are shown, even though this branch
                        ' copies a file instead of downloading.
                        lbl_Informacao.Text = "Baixando executável 'nMivorioUpgrade'"

                        lst_Atualizacao.Items.Add("Renomeando executável da aplicação 'nMivorio.exe' para 'nMivorioView.exe'")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Renomeando"
                        Application.DoEvents()

                        ' Nothing is renamed or copied unless nMivorio.exe exists in the source
                        ' folder. If it is missing, the run still ends with Concluído and the
                        ' completion message.
                        If File.Exists(URL & "nMivorio.exe") Then

                            lst_Atualizacao.Items.Add("Copiando 'nMivorioUpgrade.exe' para 'nMivorio.exe'")
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            ' Uses the same rename-then-replace order as the web path. File.Copy
                            ' without overwrite needs nMivorio.exe to be gone, and the move makes
                            ' sure of that.
                            If File.Exists(Dir_nMivorio & "nMivorioView.exe") Then File.Delete(Dir_nMivorio & "nMivorioView.exe")
                            If File.Exists(Dir_nMivorio & "nMivorio.exe") Then File.Move(Dir_nMivorio & "nMivorio.exe", Dir_nMivorio & "nMivorioView.exe")

                            File.Copy(URL & "nMivorio.exe", Dir_nMivorio & "nMivorio.exe")

                            lst_Atualizacao.Items.Add("Atualização realizada com sucesso")
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        End If

                        lst_Atualizacao.Items.Add("Concluído")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Parado"

                        ' Tells the user the new executable is in place and the Mivorio
                        ' application must be opened to finish the upgrade.
                        MsgBox("Completado." + Chr(13) + _
                               "Abra o Mivorio para efetuar o Upgrade do Executável nMivorio.exe", MsgBoxStyle.Information, My.Application.Info.Title)

                    End If
                End If
            End If

            ' Resets the status after either branch finishes without an exception.
            st_Status.Text = "Parado"

        Catch a_Erro As System.Exception
            ' All errors end up here, including those rethrown from the download; the message gets
            ' the routine name from reflection.
            Trata_Erros(a_Erro.Message & vbCrLf + vbCrLf + "Rotina: " + Reflection.MethodInfo.GetCurrentMethod().Name)
        Finally
            ' Runs on every exit, including the Exit Sub returns. When the dictionary is empty,
            ' nothing changes.
            For Each _Estado As KeyValuePair(Of Control, Boolean) In _Estados
                _Estado.Key.Enabled = _Estado.Value
            Next
        End Try
    End Sub

#End Region

    Private Sub lst_Atualizacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Atualizacao.Click

    End Sub

End Class
