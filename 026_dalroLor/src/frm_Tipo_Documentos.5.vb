' Maintains the document-type records in TBL_TIPO_DOCUMENTOS, with the form's KeyDown handler
' acting as the single dispatcher for new, save, search, print, edit, delete, cancel, table info
' and exit. The main toolbar buttons do not act themselves: each sends its configured key through
' SendKeys, so mouse and keyboard end up in the same KeyDown branch. Field handlers pair
' ComFocus/SemFocus on focus changes, filter typed characters in KeyPress, and record failures on
' frm_Principal.ErrorProvider, which saving, searching and closing check through
' Verifica_ErrorProvider. The shared globals frm_Nome, frm_Chamou and Codigo_Pesquisado tell
' lookup forms who called them and tell Shown and Localizar which record to load.
#Region "Imports"

Imports ADODB

#End Region

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Const p_Mivorio As Byte = 1

#Region "Variáveis"

#End Region

#Region "Rotinas de Teclado"

    ''' <summary>
    ''' Each branch tests one configured key code with Shift up, runs its action and exits, so only
    ''' the first matching key acts. Any exception from the actions is caught here and reported
    ''' through Trata_Erros with this handler's name.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False

                ' Novo(0) runs before focus moves, and focus goes to txt_Codigo only if Novo left
                ' it enabled, since focusing a disabled control has no effect.
                Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Gravar(0)
                Exit Sub
            End If

            ' Before the lookup opens, a user who may alter records and has the Editar button
            ' disabled is offered a save, but only when Verifica_Localizar finds lbl_Cod's value
            ' in TBL_TIPO_DOCUMENTOS. Declining clears every error icon so the following check
            ' does not block the search.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' A True result from Verifica_ErrorProvider stops the search, so a save that left
                ' errors on the form keeps the user on the current record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome must be set before Centra_Pesquisa so the lookup form can tell which
                ' form asked; Localizar then runs after the lookup returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
                Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus moves to txt_Codigo before Cancelar runs, and only if that box is enabled
                ' at that moment.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Passes both the table name and the SEL_TIPO_DOCUMENTOS name to
                ' Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_TIPO_DOCUMENTOS", "SEL_TIPO_DOCUMENTOS")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                ' Closing raises FormClosing below, where unsaved work and error icons can still
                ' cancel the close.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Tipo_Documentos_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key press on the form together with the form itself.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Métodos"

    Private Sub txt_TipoDoc_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus

        Try
            ' Every GotFocus handler below calls ComFocus with a hint text, and the matching
            ' LostFocus calls SemFocus, so a new field needs both handlers.
            ComFocus(Me, txt_TipoDoc, "Nome do Tipo de Documento.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_TipoDoc_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        ' Letras rewrites the typed character before the text box receives it; the False argument
        ' is passed unchanged to Letras.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus

        SemFocus(Me, txt_TipoDoc, p_Mivorio)
    End Sub

    ''' <summary>
    ''' An empty or blank-only name sets the error icon but leaves e.Cancel alone, so focus can
    ''' still leave; the blocking happens later when Verifica_ErrorProvider sees the icon. Text
    ''' equal to txt_DescCampo skips the check entirely.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating

        Try
            If txt_TipoDoc.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_TipoDoc.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nome do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Calling Provider_Erro with an empty message removes an error set by an earlier
                ' failed check.
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Barra de Botões"

    Private Sub btn_Novo_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Busca_Descricao_Tecla turns the key code into its SendKeys name, and the braces make
            ' SendKeys send it as a named key. The keystroke reaches the focused control, and this
            ' form's KeyDown sees it only when the form gets key events ahead of its controls.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is recorded only on this button path, before the key is sent, so a search
            ' started from the keyboard leaves it unchanged.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Carregamento do Formulário"

    Private Sub frm_Tipo_Documentos_Shown(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            ' When another screen opened this form with frm_Nome set to "CHAMOU_CADASTRO", the
            ' caller is kept in frm_Detalhamento and the record in Codigo_Pesquisado is loaded.
            ' With Codigo_Pesquisado at 0 or below, the form stays on the state Novo(0) left
            ' during Load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Load do Formulário"

    Private Sub frm_Tipo_Documentos_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Permissions are read first because TbPermissoes is read again by the search key and
            ' by FormClosing.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Reads X_VALIDAR_CLIENTES_FILIAL from the system default settings table as a Boolean;
            ' the two False arguments are passed as given.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' TbTipoDoc gets the shared connection CnBanco and a client-side cursor here, once,
            ' before Novo(0) runs as the last step of Load.
            With TbTipoDoc
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Form Closing"

    Private Sub frm_Tipo_Documentos_FormClosing(ByVal Sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' The unsaved-record prompt and the error check run only for users whose X_Alterar
            ' permission is True; for anyone else the close goes ahead unchecked. A disabled
            ' Editar button is what triggers the prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form is disposed directly only when the close comes from
                            ' the MDI parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' Runs after Yes and No alike: if Gravar left error icons, a True result keeps the
                ' form open, while No has already cleared the icons so the close proceeds.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "CME"

    Private Sub txt_CME_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, p_Mivorio)
    End Sub

    ''' <summary>
    ''' The search key Cd_Campo_Pesq opens the CME lookup exactly as the button does, passing the
    ''' key event arguments as the click arguments.
    ''' </summary>
    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Numeros works on the character's Int32 code, and whatever code it returns becomes the
        ' character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_Validating(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            Dim TbConsulta As Recordset
            Dim T_SQL As String

            ' Text equal to Variaveis.txt_DescCampo skips validation but still refreshes
            ' VisibilidadeCampoNotaUsoConsumo. Of all the paths, only an empty box returns without
            ' calling it.
            If txt_CME.Text = Variaveis.txt_DescCampo Then
                VisibilidadeCampoNotaUsoConsumo()
                Exit Sub
            End If

            ' An empty code sets the required-field error and clears the description label, but
            ' does not cancel, so focus can leave.
            If txt_CME.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                TbConsulta = New Recordset
                With TbConsulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The lookup is limited to the current company. For example, text "12" with
                    ' Codigo_Empresa 3 yields WHERE (CD_CME = 12) AND (CD_EMPRESA = 3).
                    T_SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConsulta, T_SQL)
                    T_SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code is the only case in this handler that sets e.Cancel,
                        ' which keeps focus in txt_CME until the code is corrected.
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    VisibilidadeCampoNotaUsoConsumo()
                    .Close()
                    TbConsulta = Nothing
                End With
            Else
                lbl_CME.Text = ""
                VisibilidadeCampoNotaUsoConsumo()
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CME.Click
        ' frm_Nome tells the frm_PesqCME lookup which form called it; nothing here reads a result
        ' back, so the lookup form fills the field itself.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

#End Region

#Region "Ativo"

    Private Sub cmb_Ativo_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.GotFocus
        ComFocus(Me, cmb_Ativo, "Tipo de Documento Ativo.", 0)
    End Sub

    Private Sub cmb_Ativo_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.LostFocus
        SemFocus(Me, cmb_Ativo, p_Mivorio)
    End Sub

#End Region

#Region "Credito CIAP"

    Private Sub cmb_Credito_CIAP_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Credito_CIAP.GotFocus
        ComFocus(Me, cmb_Credito_CIAP, "Gerar Crédito Ciap.", 0)
    End Sub

    Private Sub cmb_Credito_CIAP_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Credito_CIAP.LostFocus
        SemFocus(Me, cmb_Credito_CIAP, p_Mivorio)
    End Sub

#End Region

#Region "Gera Financeiro CP"

    Private Sub cmb_Gera_Financeiro_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Gera_Financeiro_CP.GotFocus
        ComFocus(Me, cmb_Gera_Financeiro_CP, "Gerar Financeiro.", 0)
    End Sub

    Private Sub cmb_Gera_Financeiro_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Gera_Financeiro_CP.LostFocus
        SemFocus(Me, cmb_Gera_Financeiro_CP, p_Mivorio)
    End Sub

#End Region

#Region "Operação"

    Private Sub cmb_Operacao_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Operacao.GotFocus
        ComFocus(Me, cmb_Operacao, "Tipo de Operação.", 0)
    End Sub

    Private Sub cmb_Operacao_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmb_Operacao.LostFocus
        SemFocus(Me, cmb_Operacao, p_Mivorio)
    End Sub

#End Region

#Region "Códigos"

    Private Sub txt_Cod_Operacao_Fiscal_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Cod_Operacao_Fiscal.GotFocus

        ComFocus(Me, txt_Cod_Operacao_Fiscal, "Informe o Código da Operação Complementar para Exportação Fiscal Registro E.", 0)

    End Sub

    Private Sub txt_Cod_Operacao_Fiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cod_Operacao_Fiscal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cod_Operacao_Fiscal_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Cod_Operacao_Fiscal.LostFocus

        Call SemFocus(Me, txt_Cod_Operacao_Fiscal, p_Mivorio)

    End Sub

#End Region

#Region "Botão de Log"

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change-history lookup opens only when lbl_Cod holds a number, that is, once a record
        ' has been loaded.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "Códigos"

    Private Sub txt_Codigo_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        SemFocus(Me, txt_Codigo, p_Mivorio)
    End Sub

    ''' <summary>
    ''' Typing a code here only searches: an existing code loads that record through Localizar, and
    ''' a missing one shows a warning, clears the box and starts a new record with Novo(0).
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try
            Dim TbConsulta As Recordset
            Dim T_SQL As String

            ' Non-numeric text skips the query but still resets the status bar to "Pronto." below.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then
                TbConsulta = New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbConsulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    T_SQL = "SELECT CD_TIPODOCUMENTO FROM DBO.TBL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConsulta, T_SQL)
                    T_SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' Localizar reads the code from Codigo_Pesquisado, so that global must be
                        ' set before the call.
                        Codigo_Pesquisado = .Fields("CD_TIPODOCUMENTO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If
                        ' The box is cleared after focus returns to it and before Novo(0), so the
                        ' code that was not found does not stay on the new record.
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If
                    .Close()
                    TbConsulta = Nothing
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Forma Pagto"

    Private Sub txt_Forma_Pagamento_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Forma_Pagamento.GotFocus
        ' Unlike the other fields, this one passes p_Mivorio to ComFocus instead of 0.
        ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", p_Mivorio)
    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Forma_Pagamento.LostFocus
        SemFocus(Me, txt_Forma_Pagamento, p_Mivorio)
    End Sub

    ''' <summary>
    ''' Like txt_CME, the search key opens this field's lookup through its button handler, and the
    ''' KeyPress below limits typing through Numeros.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Forma_Pagamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
