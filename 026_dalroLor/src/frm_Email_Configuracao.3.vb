' Validates the email configuration form and saves it as a row of DBO.TBL_CONFIGURACOES_EMAIL
' through the ADODB recordset held in TbEmail. Gravar first flags missing required fields on the
' main form's ErrorProvider and stops with a message if any error remains. It then opens or reuses
' the recordset, adds a row when lbl_Cod holds no numeric code, copies every form field, and calls
' Update. After a save it writes CD_CONFIGURACAO back into lbl_Cod, so the next save edits that
' row instead of inserting another. On any exception it cancels the pending edit and hands the
' message to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando equal to 0 makes a successful save also call Controla_Botoes(4); any other value
    ''' saves without touching the buttons. A disabled btn_Salvar turns the whole call into a no-op,
    ''' so other callers such as shortcuts obey the same state as the button.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Cmd As String

        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Sending TAB moves focus off the control being edited, so its Validating handlers run
            ' before the checks below read the text boxes.
            Call SendKeys.SendWait("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Each failed check only marks its control on the shared ErrorProvider and continues,
            ' so every missing field is flagged in one pass and judged together further down.
            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_SMTP.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SMTP, "SMTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Porta.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Porta, "A Porta do Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Nome.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "O Nome da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Password, SMTP and port of the default sender are required only when an address is
            ' typed; with a blank address they stay optional.
            If Trim(txt_Email.Text) <> "" Then
                If Trim(txt_Email_Senha.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Email_Senha, "Senha do Email Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If Trim(txt_SMTP_Email.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SMTP_Email, "SMTP do Email Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If Trim(txt_Porta_Email.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Porta_Email, "Porta do Email Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' A True result aborts before any database work, so TbEmail is left exactly as it was.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' DoEvents lets the status bar repaint its new text before the loading indicator
            ' starts.
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbEmail
                Cmd = ""
                'Verifica Se a Tabela Esta Fechada.
                If .State = 0 Then
                    ' State 0 is adStateClosed. Filtering on code 0 yields a recordset with the
                    ' table's columns for AddNew, opened with a dynamic cursor and pessimistic
                    ' locking.
                    Cmd = "SELECT * FROM DBO.TBL_CONFIGURACOES_EMAIL WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Cmd = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    ' An open recordset with no numeric code in lbl_Cod means a new record, so it
                    ' is reopened empty rather than appending beside whatever row it was holding.
                    ' With a numeric code the open recordset is reused as is, and the changes land
                    ' on its current row.
                    .Close()
                    Cmd = "SELECT * FROM DBO.TBL_CONFIGURACOES_EMAIL WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Cmd = String.Empty
                End If

                If Not IsNumeric(lbl_Cod.Text) Then
                    ' CD_USUARIO is written only when inserting, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Text box values are assigned as strings and conversion to the column types is
                ' left to ADO; a failure jumps to the Catch.
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("DS_SMTP").Value = txt_SMTP.Text
                .Fields("DS_CONFIGURACAO").Value = txt_Nome.Text
                .Fields("NR_PORTA").Value = txt_Porta.Text
                ' SelectedIndex is stored as the number, so a combo with nothing selected stores
                ' -1.
                .Fields("X_SSL").Value = cmb_SSL.SelectedIndex
                ' Convert.ToSByte turns the check state into 1 when checked and 0 when not.
                .Fields("X_UTILIZA_EMAIL_PADRAO").Value = Convert.ToSByte(chb_utilizar_email_padrao.Checked)

                ' Optional texts follow one rule: blank or whitespace-only input becomes NULL,
                ' anything else is stored untrimmed, so "  Nota  " is saved with its spaces.
                If Trim(txt_Titulo_Padrao.Text) <> "" Then
                    .Fields("DS_TITULO_PADRAO").Value = txt_Titulo_Padrao.Text
                Else
                    .Fields("DS_TITULO_PADRAO").Value = DBNull.Value
                End If
                If Trim(txt_Cabecalho_Email.Text) <> "" Then
                    .Fields("DS_CABECALHO_EMAIL").Value = txt_Cabecalho_Email.Text
                Else
                    .Fields("DS_CABECALHO_EMAIL").Value = DBNull.Value
                End If
                If Trim(txt_Rodape_Email.Text) <> "" Then
                    .Fields("DS_RODAPE_EMAIL").Value = txt_Rodape_Email.Text
                Else
                    .Fields("DS_RODAPE_EMAIL").Value = DBNull.Value
                End If

                If Trim(txt_Titulo_Padrao_NFSe.Text) <> "" Then
                    .Fields("DS_TITULO_PADRAO_NFSE").Value = txt_Titulo_Padrao_NFSe.Text
                Else
                    .Fields("DS_TITULO_PADRAO_NFSE").Value = DBNull.Value
                End If
                If Trim(txt_Cabecalho_Email_NFSe.Text) <> "" Then
                    .Fields("DS_CABECALHO_EMAIL_NFSE").Value = txt_Cabecalho_Email_NFSe.Text
                Else
                    .Fields("DS_CABECALHO_EMAIL_NFSE").Value = DBNull.Value
                End If
                If Trim(txt_Rodape_Email_NFSe.Text) <> "" Then
                    .Fields("DS_RODAPE_EMAIL_NFSE").Value = txt_Rodape_Email_NFSe.Text
                Else
                    .Fields("DS_RODAPE_EMAIL_NFSE").Value = DBNull.Value
                End If

                If Trim(txt_Email.Text) <> "" Then
                    .Fields("DS_EMAIL").Value = txt_Email.Text
                Else
                    .Fields("DS_EMAIL").Value = DBNull.Value
                End If
                If Trim(txt_Email_Senha.Text) <> "" Then
                    .Fields("DS_EMAIL_SENHA").Value = txt_Email_Senha.Text
                Else
                    .Fields("DS_EMAIL_SENHA").Value = DBNull.Value
                End If
                If Trim(txt_Nome_Conta_Email.Text) <> "" Then
                    .Fields("DS_EMAIL_NOME_CONTA").Value = txt_Nome_Conta_Email.Text
                Else
                    .Fields("DS_EMAIL_NOME_CONTA").Value = DBNull.Value
                End If

                If Trim(txtCopia.Text) <> "" Then
                    .Fields("DS_COPIA").Value = txtCopia.Text
                Else
                    .Fields("DS_COPIA").Value = DBNull.Value
                End If

                If Trim(txt_SMTP_Email.Text) <> "" Then
                    .Fields("DS_SMTP_EMAIL_PADRAO").Value = txt_SMTP_Email.Text
                Else
                    .Fields("DS_SMTP_EMAIL_PADRAO").Value = DBNull.Value
                End If
                ' Ports are tested with IsNumeric instead of for blank, so text such as "abc" is
                ' stored as NULL rather than reaching the column, while "587" is stored.
                If IsNumeric(txt_Porta_Email.Text) Then
                    .Fields("NR_PORTA_EMAIL_PADRAO").Value = txt_Porta_Email.Text
                Else
                    .Fields("NR_PORTA_EMAIL_PADRAO").Value = DBNull.Value
                End If
                ' Saved whether or not a default sender address was entered.
                .Fields("X_SSL_EMAIL_PADRAO").Value = cmb_SSL_Padrao.SelectedIndex
                'Padrao do Email: Cobrança
                If Trim(txtEmailCobranca.Text) <> "" Then
                    .Fields("DS_EMAIL_COBRANCA").Value = txtEmailCobranca.Text
                Else
                    .Fields("DS_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtSenhaEmailCobranca.Text) <> "" Then
                    .Fields("DS_SENHA_EMAIL_COBRANCA").Value = txtSenhaEmailCobranca.Text
                Else
                    .Fields("DS_SENHA_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtContaEmailCobranca.Text) <> "" Then
                    .Fields("DS_CONTA_EMAIL_COBRANCA").Value = txtContaEmailCobranca.Text
                Else
                    .Fields("DS_CONTA_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtCopiaEmailCobranca.Text) <> "" Then
                    .Fields("DS_COPIA_EMAIL_COBRANCA").Value = txtCopiaEmailCobranca.Text
                Else
                    .Fields("DS_COPIA_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtSmtpEmailCobranca.Text) <> "" Then
                    .Fields("DS_SMTP_EMAIL_COBRANCA").Value = txtSmtpEmailCobranca.Text
                Else
                    .Fields("DS_SMTP_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                ' Same numeric rule as the default sender's port: non-numeric text becomes NULL.
                If IsNumeric(txtPortaEmailCobranca.Text) Then
                    .Fields("NR_PORTA_EMAIL_COBRANCA").Value = txtPortaEmailCobranca.Text
                Else
                    .Fields("NR_PORTA_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                .Fields("X_SSL_EMAIL_COBRANCA").Value = cmbSSLEmailCobranca.SelectedIndex
                'Padrao do Email: Cobrança
                If Trim(txtTituloEmailCobranca.Text) <> "" Then
                    .Fields("DS_TITULO_EMAIL_COBRANCA").Value = txtTituloEmailCobranca.Text
                Else
                    .Fields("DS_TITULO_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtCabecalhoEmailCobranca.Text) <> "" Then
                    .Fields("DS_CABECALHO_EMAIL_COBRANCA").Value = txtCabecalhoEmailCobranca.Text
                Else
                    .Fields("DS_CABECALHO_EMAIL_COBRANCA").Value = DBNull.Value
                End If
                If Trim(txtRodapeEmailCobranca.Text) <> "" Then
                    .Fields("DS_RODAPE_EMAIL_COBRANCA").Value = txtRodapeEmailCobranca.Text
                Else
                    .Fields("DS_RODAPE_EMAIL_COBRANCA").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits all the assignments above as one row; until it runs they are only
                ' pending in the recordset, which is what the Catch relies on to undo them.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then Call Controla_Botoes(4)

            ' After Update the recordset still sits on the inserted row, so its CD_CONFIGURACAO
            ' can be read back. Filling lbl_Cod switches later saves to the edit path.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbEmail.Fields("CD_CONFIGURACAO").Value
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate is attempted only when the recordset sits on a
            ' record, discarding a half-filled AddNew or edit so the recordset is not left in an
            ' edit state.
            If TbEmail.State = 1 AndAlso Not TbEmail.BOF AndAlso Not TbEmail.EOF Then TbEmail.CancelUpdate()
            ' The current method's name is appended to the message passed to Trata_Erros, along
            ' with the form name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
