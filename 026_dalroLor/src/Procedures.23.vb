' Central error handling for the application. Trata_Erros first restores the interface after a
' failed operation. It then records the message through Gravar_Historico_Erros, which inserts a
' row into TBL_HISTORICO_ERROS, and chooses how to show it by matching the message text.
' Connection failures end the program through Finaliza_Aplicacao, which disposes the open forms
' and exits. Enviar_Relatorio_Erro separately emails a report with the version, user, form, server
' time, message text and an optional image. The routines share the main form's status bar, the
' frm_Erros dialog and the global frm_Nome and Codigo_Usuario.
Imports System.IO
Imports System.Reflection

Partial Public Module Procedures

    ''' <summary>
    ''' Callers pass the message text and optionally the name of the form that failed. The exception
    ''' argument is late-bound (Object), so its StackTrace is read at run time.
    ''' </summary>
    Public Sub Trata_Erros(Erro As String, Optional Ds_Formulario As String = "", Optional exception As Object = Nothing)
        Try
            ' PEGA O ERRO E GRAVA O TEXTO EM UM ARQUIVO TXT, CASO NÃO EXISTA DERRORS.TXT
            ' GERA AUTOMATICAMENTE, GRAVE NESTE ARQUIVO O ERRO CORRENTE QUE ESTÁ SENDO PASSADO.
            ' A FUNÇÃO SERÁ CHAMADA SEMPRE QUE FOR NECESSÁRIO REPASSAR UM ERRO PARA O USUÁRIO.

            Ds_OrderBy = ""
            ' Global state is reset first, so the next form opening or query does not inherit
            ' values left over from the failed operation.
            X_Abrindo_Formulario_Local = False

            If Not IsNothing(exception) Then
                ' The exception is handed to the error dialog only when it carries a stack trace.
                ' Otherwise the dialog keeps whatever exception it already held.
                If Not String.IsNullOrEmpty(exception.StackTrace) Then
                    frm_Erros.exception = exception
                End If
            End If

            ' This step has its own Try so that a failure here, such as CnBanco not being set,
            ' cannot stop the error from being shown.
            Try
                CnBanco.CommandTimeout = 120
            Catch ex As Exception

            End Try

            ' The SQL Server phrase is translated before logging, so both the history row and the
            ' dialog show the Portuguese wording.
            Erro = Replace(Erro, "Incorrect syntax near", "Sintaxe Incorreta Próxima:")
            ' Ends the loading indicator, re-enables the main form and restores the cursor, so the
            ' user is not left locked out after the failure.
            Call Loading_Fim(False)
            frm_Principal.Enabled = True
            Cursor.Current = Cursors.Default

            Dim Ok As Boolean = False
            ' With a form name given, the error is handled only if a form with that Name is still
            ' open. A closed form makes the method exit without logging or showing anything. An
            ' empty or blank name always proceeds.
            If Trim(Ds_Formulario) <> "" Then
                For Each Frm In Application.OpenForms
                    If Frm.Name = Ds_Formulario Then
                        Ok = True
                    End If
                Next
            Else
                Ok = True 'MANDAR RELATORIOS DE ERROS SEM FORM
            End If

            If Ok = False Then Exit Sub
            Call Gravar_Historico_Erros(Erro, Ds_Formulario)
            ' The suffix is added before any branch builds its text, so every frm_Erros message
            ' that quotes the status bar includes " [ FALHOU ]".
            frm_Principal.st_Status.Text = frm_Principal.st_Status.Text & " [ FALHOU ]"
            Application.DoEvents()


            ' Branches are tested in order and the first match wins. This one matches when
            ' characters 5 to 10 read DELETE; the next matches DELETE at the very start. Both
            ' extract the related table name the same way.
            If Mid(Erro, 5, 6) = "DELETE" Then
                Dim Ds_Erro_Div_1() As String = Split(Erro, "dbo.")
                Dim Ds_Erro_Div_2() As String = Split(Erro, ", column")
                ' Gets the table name between "dbo." and ", column". Example: for abc "dbo.T",
                ' column the text before "dbo." is 5 characters and the text before ", column" is
                ' 11. Mid(Erro, 5, 7) gives "dbo.T" with its quotes, and removing dbo. leaves "T".
                ' If neither marker appears, both lengths equal the whole message and only its
                ' last character is taken.
                Dim DS_CADASTROS_RELACIONADOS As String = Replace(Mid(Erro, Len(Ds_Erro_Div_1(0)), 1 + Len(Ds_Erro_Div_2(0)) - Len(Ds_Erro_Div_1(0))), "dbo.", "")
                frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "Existem Informações Relacionadas com os Dados Atuais. " & vbNewLine & "Tabela Relacionada: " & DS_CADASTROS_RELACIONADOS & vbNewLine & vbNewLine & "IMPOSSÍVEL EXCLUIR." & vbNewLine & "BARRA STATUS: " & frm_Principal.st_Status.Text
                frm_Erros.ShowDialog()
            ElseIf Mid(Erro, 1, 6) = "DELETE" Then
                Dim Ds_Erro_Div_1() As String = Split(Erro, "dbo.")
                Dim Ds_Erro_Div_2() As String = Split(Erro, ", column")
                Dim DS_CADASTROS_RELACIONADOS As String = Replace(Mid(Erro, Len(Ds_Erro_Div_1(0)), 1 + Len(Ds_Erro_Div_2(0)) - Len(Ds_Erro_Div_1(0))), "dbo.", "")
                frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "Existem Informações Relacionadas com os Dados Atuais. " & vbNewLine & "Tabela Relacionada: " & DS_CADASTROS_RELACIONADOS & vbNewLine & vbNewLine & "IMPOSSÍVEL EXCLUIR." & vbNewLine & "BARRA STATUS: " & frm_Principal.st_Status.Text
                frm_Erros.ShowDialog()
            ElseIf Mid(Erro, 1, 12) = "SQLSERVER - " Then
                frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = Mid(Erro, 13, Len(Erro)) & vbNewLine & "BARRA STATUS: " & frm_Principal.st_Status.Text
                frm_Erros.ShowDialog()
            ElseIf Erro.IndexOf("CrystalDecisions.CrystalReports") >= 0 Then
                frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "RUN TIME CRYSTAL REPORTS NÃO ENCONTRADO!" & vbNewLine & Erro & vbNewLine & "BARRA STATUS: " & frm_Principal.st_Status.Text 'CrystalDecisions.CrystalReports.Engine.CrystalReportsException
                frm_Erros.ShowDialog()
            ElseIf Erro.IndexOf("Erro geral de rede. Verifique a documentação da rede") >= 0 Then
                ' The message box is modal, so the application closes only after the user
                ' dismisses it.
                MsgBox("FALHA DE CONEXÃO!" & vbNewLine & "Motivo: " & Erro & vbNewLine & "A APLICAÇÃO SERÁ ENCERRADA...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Finaliza_Aplicacao()
            ElseIf Erro.IndexOf("Falha de conexão") >= 0 Then
                ' The box runs on its own STA background thread. The main thread waits 5 seconds,
                ' aborts that thread and shuts down, so the program closes even if nobody clicks
                ' OK.
                Dim messageBoxThread As New Threading.Thread(Sub() MessageBox.Show("FALHA DE CONEXÃO!" & vbNewLine & "Motivo: " & Erro & vbNewLine & "A APLICAÇÃO SERÁ ENCERRADA...", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation))
                messageBoxThread.SetApartmentState(Threading.ApartmentState.STA)
                messageBoxThread.IsBackground = True
                messageBoxThread.Start()
                Threading.Thread.Sleep(5000)
                messageBoxThread.Abort()
                Finaliza_Aplicacao()
            ElseIf (Erro.IndexOf("SelectedIndex") >= 0 OrElse Erro.IndexOf("CreateHandle") >= 0 OrElse Erro.IndexOf("Dispose") >= 0 OrElse Erro.IndexOf("acessar um objeto descartado") >= 0 OrElse Erro.IndexOf("access a disposed object") >= 0) Then
            ElseIf Erro.IndexOf("SSL/TLS") >= 0 Then
                MsgBox("Cadeias de Segurança do Certificado Digital não foram Validadas!" & vbNewLine & "A Causa provável do Erro é a Inexistência da Cadeia de Certificação do Serviço WEB." & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: A Instalação/Atualização das Cadeias de Certificação Correspondente deve Resolver o Problema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.IndexOf("HTTP 403: Forbidden") >= 0 Then
                MsgBox("O Certificado Digital Utilizado não é um Certificado Aceito pelo Serviço WEB que está Configurado para Estabelecer a Conexão!" & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: O Emissor deve Adquirir um Certificado Digital Autêntico/Válido para Prosseguir.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.IndexOf("DISP_E_BADINDEX") >= 0 Then
                MsgBox("Fórmula Interna do Relatório não Encontrada!" & vbNewLine & "O Relatório não poderá ser Exibido." & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Atualize os Relatórios Gráficos do Sistema." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Mid(Erro, 1, 48) = "A linha não pode ser localizada para atualização" Then
                MsgBox("Os Dados do Lançamento Atual Foram Alterados!" & vbNewLine & "Não é Possível Atualizar o Lançamento com os Dados Atuais." & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Localize e Abra o Lançamento Atual Novamente." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Mid(Erro, 1, 26) = "ConnectionOpen (Connect())" Then
                MsgBox("O Servidor do Banco de Dados não foi Localizado!" & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Verifique as Configurações da Conexão com o Servidor." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Mid(Erro, 1, 21) = "Login failed for user" Or Mid(Erro, 1, 25) = "Falha de logon do usuário" Then
                MsgBox("Falha no Login do Usuário do Banco de Dados!" & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Verifique a Senha do Usuário do Banco de Dados." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.IndexOf("IDQ_TBL_NOTAS_FATURAMENTO_NR_CHAVE_NFE") >= 0 Then
                MsgBox("Falha ao Gerar Número da Nota Fiscal!" & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Verifique se o Número do Próximo Documento Fiscal a Gerar já Existe." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.IndexOf("IDQ_TBL_NOTAS_EMITIDAS_NR_CHAVE_NFE") >= 0 Then
                MsgBox("Falha ao Gerar Número da Nota Fiscal!" & vbNewLine & "Motivo: " & Erro & vbNewLine & vbNewLine & "Solução: Verifique se o Número do Próximo Documento Fiscal a Gerar já Existe." & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.ToString.Contains("Requisição não localizada com os dados informados") Then
                MsgBox("Requisição não localizada com os dados informados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            ElseIf Erro.ToString.Contains("Operação não autorizada. Usuário realizou autenticação válida nos últimos 60 segundos.") Then
                MsgBox("Aguarde 60 segundos para reabrir a tela.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Cursor.Current = Cursors.Default
            Else
                frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = Erro & vbNewLine & "BARRA STATUS: " & frm_Principal.st_Status.Text
                frm_Erros.ShowDialog()
            End If

            Ds_Formulario = String.Empty

        Catch ex As Exception
            ' Logs the description of the failure raised inside this handler, not the original
            ' message. The box then shows both.
            Call Gravar_Historico_Erros(Err.Description, Ds_Formulario)
            MsgBox("ERRO DESCONHECIDO: " & Err.Description & " - " & Erro)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per call. The optional connection lets a caller log on a different
    ''' connection; otherwise ConexaoBd.CnBanco is used. Any failure is swallowed, so logging never
    ''' throws back into Trata_Erros.
    ''' </summary>
    Public Sub Gravar_Historico_Erros(Erro As String, Ds_Formulario As String, Optional Cn As ADODB.Connection = Nothing)
        Try

            Dim Ds_Usuario As String = CStr(Codigo_Usuario)
            Dim Ds_Form As String = If(Ds_Formulario, "")
            ' Single quotes are stripped from the text. Replace can return Nothing for an empty
            ' input, and the If fallback turns that into an empty string.
            Dim Ds_Erro As String = If(Replace(Erro, "'", ""), "")
            Dim Ds_Terminal As String = My.Computer.Name

            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = If(Cn, ConexaoBd.CnBanco)
            ' The four ? placeholders are filled by position, so the Append calls below must stay
            ' in user, form, error, terminal order. DS_ERRO_ADICIONAL and DS_APLICACAO are fixed
            ' literals.
            Cmd.CommandText = "INSERT INTO DBO.TBL_HISTORICO_ERROS (" & _
                                 "    CD_USUARIO, " & _
                                 "             DS_FORM, " & _
                                 "                DS_ERRO, " & _
                                 "      DS_ERRO_ADICIONAL, " & _
                                 "            DS_TERMINAL, " & _
                                 "           DS_APLICACAO) " & _
                                       "VALUES (?, ?, ?, '', ?, 'Empresarial')"
            ' Each size is at least 1, because an empty value would otherwise give a
            ' variable-length parameter a size of 0.
            Cmd.Parameters.Append(Cmd.CreateParameter("CD_USUARIO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Usuario)), Ds_Usuario))
            Cmd.Parameters.Append(Cmd.CreateParameter("DS_FORM", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Form)), Ds_Form))
            Cmd.Parameters.Append(Cmd.CreateParameter("DS_ERRO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Erro)), Ds_Erro))
            Cmd.Parameters.Append(Cmd.CreateParameter("DS_TERMINAL", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Terminal)), Ds_Terminal))
            Call Cmd.Execute()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shuts the program down after a lost connection, and calls Application.Exit even if disposing
    ''' the forms fails.
    ''' </summary>
    Public Sub Finaliza_Aplicacao()
        Try

            frm_Principal.Tag = "FALHA CONEXÃO SQL SERVER"
            Try                                ' Enumera todos os form´s filhos e dá o comando de Dispose em todos os item´s enumerados, exceto o form principal.
                ' Runs backwards because disposing a form removes it from OpenForms, which would
                ' shift the later indexes in a forward loop.
                For I As Integer = My.Application.OpenForms.Count - 1 To 0 Step -1
                    If My.Application.OpenForms(I) IsNot frm_Principal Then
                        My.Application.OpenForms(I).Dispose()
                    End If
                Next
            Catch ex As Exception
            End Try

            ' A separate Try means a failure in the first pass still lets the MDI children be
            ' disposed.
            Try                                ' Enumera todos os forms filhos, da o comando Dispose neste lote de itens.
                For Each FormFilho In frm_Principal.MdiChildren
                    FormFilho.Dispose()
                Next
            Catch ex As Exception
            End Try
            Application.Exit()

        Catch ex As Exception
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' The report is built from the main form's status fields and database lookups, then sent over
    ''' SMTP. A send failure only shows a message.
    ''' </summary>
    Public Sub Enviar_Relatorio_Erro(Ds_Erro As String, Ds_Formulario As String)
        Try
            Cursor.Current = Cursors.WaitCursor

            '###### CONFIGURACOES DO SMTP 
            Dim email As String = "relatorio.erros@mail.example" ' Email de Saida e Credenciais SMTP
            Dim smtpServer As String = "smtp.gmail.com" ' Servidor SMTP
            Dim senha As String = "<SENHA_SMTP>"
            ' Port 587 with EnableSsl set on the client means the session is upgraded with
            ' STARTTLS before the credentials are sent.
            Dim smtpPort As Int32 = 587 ' Porta do servidor
            Dim Email_Destinatario As String = "erros@suporte.example"   ' Email do destinatário

            Dim smtp As New System.Net.Mail.SmtpClient(smtpServer, smtpPort)
            smtp.EnableSsl = True ' Usar STARTTLS 

            Dim De As New System.Net.Mail.MailAddress(email, frm_Principal.st_Empresa.Text)

            ' DoEvents lets the new status text repaint before the blocking database lookups and
            ' the send.
            frm_Principal.st_Status.Text = "Aguarde... Enviando Email."
            Application.DoEvents()

            Dim Para As New System.Net.Mail.MailAddress(Email_Destinatario, Email_Destinatario)
            Dim email_mensagem As New System.Net.Mail.MailMessage(De, Para)
            email_mensagem.Body = "DESCRIÇÃO DO ERRO"
            email_mensagem.Body += vbNewLine & "Versão : " & frm_Principal.st_Versao.Text
            ' The database version and the user's email are read through
            ' Funcoes.Busca_Campo_Tabela, with the current method's name passed as its first
            ' argument. The email lookup filters on CD_CODUSUARIO equal to the global
            ' Codigo_Usuario.
            email_mensagem.Body += vbNewLine & "Versão Database: " & Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DS_VERSAO", "TBL_CONFIGURACOES_SERVER_APP", "", "", "")
            email_mensagem.Body += vbNewLine & "Usuário: " & frm_Principal.st_Usuario.Text
            email_mensagem.Body += vbNewLine & "Email Usuário: " & Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, "", "DS_EMAIL", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            email_mensagem.Body += vbNewLine & "Form   : " & Ds_Formulario
            email_mensagem.Body += vbNewLine & "Data   : " & Funcoes.Busca_DataHora_Servidor(4) & vbNewLine & vbNewLine & vbNewLine & Ds_Erro
            email_mensagem.Body += vbNewLine & vbNewLine & vbNewLine & vbNewLine & vbNewLine & "Software - Mivorio Empresarial." & vbLf & "Fone (00)0000-0000"
            email_mensagem.Subject = "Relatorio de Erro"

            '### ANEXAR ARQUIVO
            Dim Arquivo As String = My.Application.Info.DirectoryPath & "\Print_Erro.jpeg"
            ' The image is attached only if Print_Erro.jpeg exists in the application folder.
            ' Otherwise the mail goes without an attachment.
            If File.Exists(Arquivo) = True Then
                Dim Anexo As System.Net.Mail.Attachment
                Anexo = New System.Net.Mail.Attachment(Arquivo)
                email_mensagem.Attachments.Add(Anexo)
            End If

            Dim cred As System.Net.NetworkCredential
            cred = New System.Net.NetworkCredential(email, senha, "")
            smtp.Credentials = cred
            ' UTF-8 keeps the accented Portuguese text in the body intact.
            email_mensagem.BodyEncoding = System.Text.Encoding.UTF8

            ' The send has its own Try, so a failure is reported and the code still continues to
            ' dispose the message and reset the status bar to "Pronto.".
            Try
                smtp.Send(email_mensagem)
                MsgBox("Email Enviado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox(ex.Message, vbCritical + vbOKOnly, My.Application.Info.Title)
            End Try

            Cursor.Current = Cursors.Default

            ' Disposing the message also releases the attached file, so the image is not left
            ' locked after sending.
            email_mensagem.Dispose()
            email_mensagem = Nothing
            smtp.Dispose()
            smtp = Nothing
            Ds_Formulario = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Catches failures while building the message, such as a lookup or attachment error.
            ' It resets the cursor and shows the exception text.
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, vbCritical + vbOKOnly, My.Application.Info.Title)
        End Try
    End Sub

End Module
