' Reads, shows and releases e-mail configuration records for a Windows Forms screen, through the
' ADODB recordset TbEmail that the load handler binds to the shared connection CnBanco with a
' client-side cursor. Localizar fills the controls from the view SEL_CONFIGURACOES_EMAIL for the
' code in Codigo_Pesquisado and then resets that code to zero. Novo prepares a blank entry. The
' key handler maps configured keys to the toolbar actions. The closing handlers ask about unsaved
' edits and release both recordsets. Throughout, a disabled btn_Editar is treated as meaning a
' record is being edited and may not be saved yet.
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CursorLocationEnum

Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    ' Commands of Novo: 0 from the buttons (offers to save), 2 after delete (closes the recordset).
    Private Enum Tipo_Gravar As Byte
        ''' <summary>
        ''' Novo takes a plain Byte, so callers may pass numbers or these members. Only 0 and 2
        ''' change its behaviour; any other value skips both branches and goes straight to the reset
        ''' steps.
        ''' </summary>
        Novo_Rapido = 0
        Novo = 2
    End Enum

    ''' <summary>
    ''' Loads one configuration into the controls. The key handler calls it right after
    ''' Centra_Pesquisa, and it does nothing unless Codigo_Pesquisado is non-zero by then.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means no record was chosen, so the form is left exactly as it was.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbEmail
                Dim StrSql As String = ""
                ' ADODB raises an error when Open is called on a recordset that is already open,
                ' so any earlier record is closed first.
                If .State = adStateOpen Then .Close()
                ' The code goes into the filter as a number. For example, 15 gives "... WHERE
                ' (CD_CONFIGURACAO = 15)".
                StrSql = "SELECT * FROM DBO.SEL_CONFIGURACOES_EMAIL WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                ' No connection argument is passed, so the connection set in the load handler is
                ' used. With adUseClient as the cursor location, ADO supplies a static cursor
                ' whatever type is requested here.
                .Open(StrSql, , adOpenDynamic, adLockPessimistic)
                ' Resets the code so a later call without a new search exits at the top instead of
                ' reloading the same record.
                Codigo_Pesquisado = 0
                StrSql = String.Empty
                ' Numeric and date fields are checked with IsNumeric or IsDate and text fields
                ' with IsDBNull. A null therefore leaves the control's current text in place. If
                ' no row matched, reading Fields at EOF raises an ADO error and control passes to
                ' the Catch.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then
                    lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                End If
                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                End If
                If Not IsDBNull(.Fields("DS_CONFIGURACAO").Value) Then
                    txt_Nome.Text = .Fields("DS_CONFIGURACAO").Value
                End If
                If Not IsDBNull(.Fields("DS_SMTP").Value) Then
                    txt_SMTP.Text = .Fields("DS_SMTP").Value
                End If
                If Not IsDBNull(.Fields("NR_PORTA").Value) Then
                    txt_Porta.Text = .Fields("NR_PORTA").Value
                End If
                ' The stored flag is used directly as the combo index, so 0 picks the first item
                ' and 1 the second. Unlike the guarded fields, a DBNull here makes Convert.ToInt32
                ' throw, and the remaining controls are not filled.
                cmb_SSL.SelectedIndex = Convert.ToInt32(.Fields("X_SSL").Value)
                ' Convert.ToBoolean turns any non-zero value into a checked box.
                chb_utilizar_email_padrao.Checked = Convert.ToBoolean(.Fields("X_UTILIZA_EMAIL_PADRAO").Value)
                If Not IsDBNull(.Fields("DS_EMAIL").Value) Then
                    txt_Email.Text = .Fields("DS_EMAIL").Value
                End If
                If Not IsDBNull(.Fields("DS_EMAIL_NOME_CONTA").Value) Then
                    txt_Nome_Conta_Email.Text = .Fields("DS_EMAIL_NOME_CONTA").Value
                End If
                If Not IsDBNull(.Fields("DS_EMAIL_SENHA").Value) Then
                    txt_Email_Senha.Text = .Fields("DS_EMAIL_SENHA").Value
                End If

                If Not IsDBNull(.Fields("DS_TITULO_PADRAO").Value) Then
                    txt_Titulo_Padrao.Text = .Fields("DS_TITULO_PADRAO").Value
                End If

                If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL").Value) Then
                    txt_Cabecalho_Email.Text = .Fields("DS_CABECALHO_EMAIL").Value
                End If

                If Not IsDBNull(.Fields("DS_RODAPE_EMAIL").Value) Then
                    txt_Rodape_Email.Text = .Fields("DS_RODAPE_EMAIL").Value
                End If

                'NFSe

                If Not IsDBNull(.Fields("DS_TITULO_PADRAO_NFSE").Value) Then
                    txt_Titulo_Padrao_NFSe.Text = .Fields("DS_TITULO_PADRAO_NFSE").Value
                End If

                If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL_NFSE").Value) Then
                    txt_Cabecalho_Email_NFSe.Text = .Fields("DS_CABECALHO_EMAIL_NFSE").Value
                End If

                If Not IsDBNull(.Fields("DS_RODAPE_EMAIL_NFSE").Value) Then
                    txt_Rodape_Email_NFSe.Text = .Fields("DS_RODAPE_EMAIL_NFSE").Value
                End If

                If Not IsDBNull(.Fields("DS_COPIA").Value) Then
                    txtCopia.Text = .Fields("DS_COPIA").Value
                End If

                If Not IsDBNull(.Fields("DS_SMTP_EMAIL_PADRAO").Value) Then
                    txt_SMTP_Email.Text = .Fields("DS_SMTP_EMAIL_PADRAO").Value
                End If
                If IsNumeric(.Fields("NR_PORTA_EMAIL_PADRAO").Value) Then
                    txt_Porta_Email.Text = .Fields("NR_PORTA_EMAIL_PADRAO").Value
                End If

                ' The same index mapping as X_SSL applies, for the SMTP settings of the default
                ' e-mail.
                cmb_SSL_Padrao.SelectedIndex = Convert.ToInt32(.Fields("X_SSL_EMAIL_PADRAO").Value)


                If Not IsDBNull(.Fields("DS_EMAIL_COBRANCA").Value) Then
                    txtEmailCobranca.Text = .Fields("DS_EMAIL_COBRANCA").Value
                End If
                If Not IsDBNull(.Fields("DS_SENHA_EMAIL_COBRANCA").Value) Then
                    txtSenhaEmailCobranca.Text = .Fields("DS_SENHA_EMAIL_COBRANCA").Value
                End If
                If Not IsDBNull(.Fields("DS_CONTA_EMAIL_COBRANCA").Value) Then
                    txtContaEmailCobranca.Text = .Fields("DS_CONTA_EMAIL_COBRANCA").Value
                End If
                If Not IsDBNull(.Fields("DS_COPIA_EMAIL_COBRANCA").Value) Then
                    txtCopiaEmailCobranca.Text = .Fields("DS_COPIA_EMAIL_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_SMTP_EMAIL_COBRANCA").Value) Then
                    txtSmtpEmailCobranca.Text = .Fields("DS_SMTP_EMAIL_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("NR_PORTA_EMAIL_COBRANCA").Value) Then
                    txtPortaEmailCobranca.Text = .Fields("NR_PORTA_EMAIL_COBRANCA").Value
                End If

                ' The same index mapping applies, for the billing e-mail's SSL choice.
                cmbSSLEmailCobranca.SelectedIndex = Convert.ToInt32(.Fields("X_SSL_EMAIL_COBRANCA").Value)

                If Not IsDBNull(.Fields("DS_TITULO_EMAIL_COBRANCA").Value) Then
                    txtTituloEmailCobranca.Text = .Fields("DS_TITULO_EMAIL_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL_COBRANCA").Value) Then
                    txtCabecalhoEmailCobranca.Text = .Fields("DS_CABECALHO_EMAIL_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_RODAPE_EMAIL_COBRANCA").Value) Then
                    txtRodapeEmailCobranca.Text = .Fields("DS_RODAPE_EMAIL_COBRANCA").Value
                End If

                ' The label gets the date's default string form for the current culture.
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If
            End With

            ' Stores the loaded text of the focused control. The Validating handlers compare
            ' against txt_DescCampo and skip their checks while the text is unchanged.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If
            ' Called with 4 after a load, while Novo uses 1, so the two paths leave the toolbar in
            ' different states.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Each handler in this form reports errors the same way: the exception message plus
            ' the running method's name, taken by reflection, go to Trata_Erros.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into new-record state. With 0 it may first save pending edits; with 2 it drops
    ''' the loaded record.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = Tipo_Gravar.Novo_Rapido Then
                ' When the New button is disabled, the new-record key does nothing, and no prompt
                ' or reset happens.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        ' Whatever Gravar does, the method continues and resets the form
                        ' afterwards.
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = Tipo_Gravar.Novo Then
                ' Closing the recordset here means a later Localizar starts from a closed
                ' recordset.
                If TbEmail.State = adStateOpen Then TbEmail.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Configuracao_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if open, because Close on a closed ADODB recordset
            ' raises an error. The references are then dropped.
            If TbEmail.State = adStateOpen Then TbEmail.Close()
            TbEmail = Nothing
            If TbPermissoes.State = adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Configuracao_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users whose permission row allows changes; other
            ' users close without being asked.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbDefaultButton3 + vbYesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, the
                            ' form is disposed directly.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Runs after Yes or No and also when nothing was being edited. If
                ' Verifica_ErrorProvider returns True, the form stays open. For example, after
                ' choosing Yes, any error it reports blocks the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Configuracao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'BOTÃO NOVO
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(Tipo_Gravar.Novo_Rapido)
                ' Focus goes to the SMTP box only when Novo left it enabled.
                If txt_SMTP.Enabled = True Then
                    txt_SMTP.Focus()
                End If
                Exit Sub
            End If
            'BOTÃO GRAVAR
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            'BOTÃO PESQUISAR
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' The save prompt appears only when Verifica_Localizar returns True for
                        ' the displayed code. Answering No clears the error markers before the
                        ' search opens.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_EMAIL", "CD_CONFIGURACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Outstanding validation errors stop the search from opening.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name & "_Email_Configuracao"
                ' Localizar runs after the search form and loads whatever code is in
                ' Codigo_Pesquisado; if it is zero, nothing changes.
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Email_Configuracao", False, False)
                Call Localizar()
                Exit Sub
            End If
            'BOTÃO IMPRIMIR
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            'BOTÃO EDITAR
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            'BOTÃO EXCLUIR
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            'BOTÃO CANCELAR
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves before Cancelar runs.
                If txt_SMTP.Enabled = True Then
                    txt_SMTP.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            'INFORMAÇÕES SOBRE AS TABELAS
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table name and the view name that this form reads from.
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EMAIL", "SEL_CONFIGURACOES_EMAIL")
                Exit Sub
            End If
            'BOTÃO SAIR
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Configuracao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Configuracao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because the closing and key handlers read fields of
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbEmail
                ' The connection must be set before Localizar, since its Open call supplies none.
                .ActiveConnection = CnBanco : .CursorLocation = adUseClient
            End With
            ' The form opens in new-record state through the same path as the new-record key.
            Call Novo(Tipo_Gravar.Novo_Rapido)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nome.GotFocus
        Call ComFocus(Me, txt_Nome, "Nome da Configuração.", 0)
    End Sub

    Private Sub txt_Nome_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nome.LostFocus
        Call SemFocus(Me, txt_Nome, 1)
    End Sub

    Private Sub txt_Nome_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nome_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nome.Validating
        Try
            ' Unchanged text, compared with the value captured in txt_DescCampo, skips validation.
            ' For example, leaving a loaded name untouched raises no error.
            If txt_Nome.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Trim makes a name of only spaces count as blank. The valid branch passes an empty
            ' message for the same control. e.Cancel is never set, so focus can still leave the
            ' box.
            If Trim(txt_Nome.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "O Nome da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SMTP_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SMTP.GotFocus
        Call ComFocus(Me, txt_SMTP, "Nome do SMTP.", 0)
    End Sub

    Private Sub txt_SMTP_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SMTP.LostFocus
        Call SemFocus(Me, txt_SMTP, 1)
    End Sub

    Private Sub txt_SMTP_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SMTP.Validating
        Try
            ' The same unchanged-text rule as the name field applies to the SMTP box.
            If txt_SMTP.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' An SMTP entry of only spaces counts as missing, and the error marker is set just as
            ' for the name.
            If Trim(txt_SMTP.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SMTP, "O Nome do SMTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SMTP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
