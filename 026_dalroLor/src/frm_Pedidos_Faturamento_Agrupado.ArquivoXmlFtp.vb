' Reads the current branch's FTP settings, decides whether the note's XML still has to be sent,
' picks the local XML file and the destination name, uploads it with FtpWebRequest and then marks
' the note as sent. All of this happens in Arquivo_XML_FTP. The state it shares with other code is
' the X_GRAVOU_XML_FTP flag of TBL_NOTAS_FATURAMENTO. That flag is read to skip a note already
' sent unless a resend is forced, and it is set to 1 only after the upload stream was written
' without a WebException. Progress is shown on the main form's status bar, and the wait cursor is
' restored on the normal and configuration exits.
Imports System.Net
Imports System.Reflection
Imports ADODB

''' <summary>
''' Uploads a generated note's authorized XML to the branch's FTP, as frm_Notas_Faturamento_Dinamico does.
''' </summary>
Partial Public Class frm_Pedidos_Faturamento_Agrupado

    ''' <summary>
    ''' X_Gravar_Novamente forces a resend even when the note is flagged as sent. It is also the
    ''' only case in which an unconfigured branch produces a message. Cod_Cliente and
    ''' Cod_Lancamento_NF go through CLng, and Nr_Documento_Nota goes through CDbl when naming
    ''' option 1 is active, so non-numeric text raises into the outer Catch.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean, ByVal Cod_Cliente As String, ByVal Nr_Chave_NFE As String, ByVal Nr_Documento_Nota As String, ByVal Cod_Lancamento_NF As String)

        Try

            ' Ends up True only when the note is already flagged as sent and no resend was
            ' requested; in that case the method returns without uploading.
            Dim X_Grava As Boolean = False

            Dim Rs As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Lets the status text repaint before the blocking query runs on the UI thread.
            Application.DoEvents()

            Dim Ds_Sql As String = ""

            Rs.ActiveConnection = CnBanco

            ' A client-side cursor gives a real RecordCount, which the test below relies on; a
            ' server-side ADO cursor can report -1.
            Rs.CursorLocation = CursorLocationEnum.adUseClient

            Ds_Sql = "SELECT " & _
                     "NR_NOME_ARQUIVOS, " & _
                     "DS_ENDERECO_FTP_NFE, " & _
                     "DS_ENDERECO_FTP_CTE, " & _
                     "X_ENDERECO_FTP_NFE_CNPJ, " & _
                     "X_GRAVA_XML_NFE_FTP, " & _
                     "X_GRAVA_XML_CTE_FTP, " & _
                     "DS_USUARIO_FTP, " & _
                     "DS_SENHA_FTP " & _
                     "FROM " & _
                     "DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS " & _
                     "WHERE " & _
                     "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " & _
                     "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs, Ds_Sql)

            Ds_Sql = String.Empty

            With Rs

                ' When the branch has no settings row, nothing is uploaded and no message is
                ' shown.
                If .RecordCount > 0 Then

                    If !X_GRAVA_XML_NFE_FTP.Value = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."

                        Application.DoEvents()

                        ' A forced resend skips the stored flag, so an XML already sent is
                        ' uploaded again.
                        If X_Gravar_Novamente Then

                            X_Grava = False

                        Else

                            ' The note's stored flag decides: unset means upload now, set means
                            ' the XML was already sent and the method will exit.
                            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture), "", "")) Then

                                X_Grava = False

                            Else

                                X_Grava = True

                            End If

                        End If

                        If X_Grava Then

                            .Close()

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        ' Address, user and password are checked in this order. The first missing
                        ' one shows its message, closes the recordset and leaves, so the note
                        ' keeps its unsent flag.
                        If IsDBNull(!DS_ENDERECO_FTP_NFE.Value) Then

                            MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        If IsDBNull(!DS_USUARIO_FTP.Value) Then

                            MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        If IsDBNull(!DS_SENHA_FTP.Value) Then

                            MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        Call Gera_XML_Distribuicao(False)

                        ' Removing ".", "/" and "-" turns a formatted CNPJ into 14 digits and a
                        ' formatted CPF into 11 digits. The length test for naming option 1
                        ' depends on this.
                        Dim CpfCnpjCliente As String = Replace(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Cod_Cliente).ToString(Globalization.CultureInfo.InvariantCulture), "", ""), ".", "")

                        CpfCnpjCliente = Replace(CpfCnpjCliente, "/", "")
                        CpfCnpjCliente = Replace(CpfCnpjCliente, "-", "")

                        Dim Ds_Endereco_FTP As String = ""

                        ' With this option each client gets its own subfolder, named by the digits
                        ' only, under the configured address.
                        If !X_ENDERECO_FTP_NFE_CNPJ.Value = True Then

                            Ds_Endereco_FTP = !DS_ENDERECO_FTP_NFE.Value & "/" & CpfCnpjCliente

                        Else

                            Ds_Endereco_FTP = !DS_ENDERECO_FTP_NFE.Value

                        End If

                        Dim Ds_Usuario_FTP As String = !DS_USUARIO_FTP.Value
                        Dim Ds_Senha_FTP As String = !DS_SENHA_FTP.Value

                        Dim Ds_Arquivo_Origem As String = ""
                        Dim Ds_Arquivo_Destino As String = ""

                        Dim NR_RECIBO_NFE As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture) & ")", "", "")

                        ' The distribution file named by the receipt number takes precedence over
                        ' the signed file named by the access key. Without naming option 1, the
                        ' uploaded name is the same as the local file name.
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & NR_RECIBO_NFE & "-procNFe.xml") Then

                            Ds_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & NR_RECIBO_NFE & "-procNFe.xml"
                            Ds_Arquivo_Destino = NR_RECIBO_NFE & "-procNFe.xml"

                        ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") Then

                            Ds_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"

                            Ds_Arquivo_Destino = Nr_Chave_NFE & "-nfe_sign.xml"

                        End If

                        ' Option 1 builds a fixed-width name. A 14-digit CNPJ with document 123
                        ' becomes "J", then the 14 digits, then "00000123", then ".xml". An
                        ' 11-digit CPF is padded with three leading zeros and prefixed "F". Any
                        ' length other than 14 is treated as a CPF.
                        If !NR_NOME_ARQUIVOS.Value = 1 Then

                            ' 1-Num_Doc+CPF/CNPJ Cliente.xml
                            If Len(CpfCnpjCliente) = 14 Then
                                'CNPJ
                                Ds_Arquivo_Destino = "J" & CpfCnpjCliente.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento_Nota), "00000000") & ".xml"
                            Else
                                'CPF
                                Ds_Arquivo_Destino = "F" & CpfCnpjCliente.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento_Nota), "00000000") & ".xml"
                            End If

                        End If

                        Dim ftpRequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(Ds_Endereco_FTP), FtpWebRequest)

                        ' The upload URI is the folder address plus the destination name. The
                        ' branch's user and password are attached as credentials.
                        Dim ftpRequest2 As FtpWebRequest = DirectCast(FtpWebRequest.Create(Ds_Endereco_FTP & "/" & Ds_Arquivo_Destino), FtpWebRequest)

                        ftpRequest2.Method = WebRequestMethods.Ftp.UploadFile

                        ftpRequest2.Credentials = New NetworkCredential(Ds_Usuario_FTP, Ds_Senha_FTP)

                        ' The whole file is read into memory before the request stream is opened,
                        ' so a read error happens before any FTP traffic.
                        Dim getContentBytes As Byte() = System.IO.File.ReadAllBytes(Ds_Arquivo_Origem)

                        Dim ioStream As IO.Stream
                        Try
                            ioStream = ftpRequest2.GetRequestStream()
                            ioStream.Write(getContentBytes, 0, getContentBytes.Length)
                            ioStream.Close()
                            ioStream.Dispose()

                        Catch ex As System.Net.WebException

                            ' The server reply text "File unavailable" (FTP status 550) is taken
                            ' to mean that the client folder is missing on the server, which
                            ' happens mostly with per-client subfolders.
                            If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then

                                MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine & _
                                       "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbNewLine & _
                                       "Erro Original: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Else

                                MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine & _
                                       "Motivo: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            End If

                            ' After a failed upload the method returns before the flag update, so
                            ' the note stays unsent and a later call tries again.
                            .Close()
                            Exit Sub
                        End Try

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."

                        Application.DoEvents()

                        ' The flag is set only after the upload stream was written and closed. The
                        ' key is passed as a Long parameter.
                        Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_GRAVOU_XML_FTP = 1 WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_NF))

                        'VERIFICAÇÃO DE INTEGRIDADE
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture)), "TBL_NOTAS_FATURAMENTO", "")

                    Else

                        ' Without a forced resend, a branch that does not upload XML is skipped
                        ' silently, so automatic billing is not interrupted.
                        If X_Gravar_Novamente Then

                            MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        End If

                    End If

                End If

                .Close()

            End With

            Rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch excecao As Exception

            ' Any other failure ends here and is reported with this method's name: a non-numeric
            ' key or document, a file read error, or an error from the database helpers.
            Call Trata_Erros(excecao.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
