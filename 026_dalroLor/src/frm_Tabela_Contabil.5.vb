' Runs the maintenance screen for accounting tables, where keyboard shortcuts and toolbar buttons
' drive one shared dispatch. Each toolbar button sends its shortcut key with SendKeys, so the
' form's KeyDown handler runs the matching routine: Novo, Gravar, Localizar, Relatorio, Alterar,
' Excluir, Cancelar, Informacao_Tabelas or Close. Load configures tab order, permissions and the
' TbTabela recordset before calling Novo(0). The credit and debit account fields are checked
' against each other and looked up in TBL_CONTABIL_PLANO_CONTAS for the current company.
' Module-level values such as frm_Nome, frm_Chamou and Codigo_Pesquisado pass state to and from
' the search forms.
Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÃO"

#End Region

    ''' <summary>
    ''' Handles one action per keystroke and only when Shift is not held. For example, the Cd_Salvar
    ''' key with Shift held matches no branch and does nothing. Every branch sets e.Handled to
    ''' False, so the key is not marked as consumed, and then exits, so the later checks are never
    ''' reached.
    ''' </summary>
    Private Sub frm_Tabela_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Clearing dgv_Detalhamento.DataSource after Novo(0) empties the detail grid, so rows
            ' from the previous record are not shown next to a new one.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                Call Novo(0)

                If txt_Tabela.Enabled Then txt_Tabela.Focus()

                dgv_Detalhamento.DataSource = Nothing

                Exit Sub

            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)

                Exit Sub

            End If

            ' Before a search opens, an edit in progress may be saved. Nothing opens while the
            ' error provider still holds errors.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                'Antes de abrir qualquer coisa, checar se existe alterações para salvar
                If TbPermissoes!X_ALTERAR = True Then

                    ' A disabled Editar button is taken to mean the form is in edit mode. The save
                    ' prompt appears only when Verifica_Localizar accepts the code in lbl_Cod for
                    ' the CD_TABELA_CONTABIL column.
                    If Not btn_Editar.Enabled Then
                        'Está editando, verificar se há infomações a serem gravadas
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTABIL_TABELA_CONTABIL", "CD_TABELA_CONTABIL", 0) Then

                            ' DefaultButton2 makes No the default answer, so pressing Enter does
                            ' not save. Answering No clears the shared ErrorProvider, so errors
                            ' left from the unsaved edit do not block the Verifica_ErrorProvider
                            ' check below.
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                'Grava informações antes de abrir outro cadastro                            
                                Call Gravar(0)
                            Else
                                'Se não gravar, limpar mensagens de erros do provider
                                frm_Principal.ErrorProvider.Clear()
                            End If

                        End If

                    End If

                End If

                ' This check also runs after Gravar(0), so any errors left by the save attempt
                ' stop the search from opening.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome records this form as the caller before the search form opens. The
                ' search form is opened first, then Localizar runs to load whatever it selected.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)

                Call Localizar()

                Exit Sub

            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False

                Call Relatorio()

                Exit Sub

            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()

                Exit Sub

            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False

                Call Excluir()

                Exit Sub

            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                If txt_Tabela.Enabled Then txt_Tabela.Focus()

                Call Cancelar()

                Exit Sub

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_CONTABIL_TABELA_CONTABIL", "SEL_CONTABIL_TABELA_CONTABIL")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Me.Close()

                Exit Sub

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Tabela_Contabil_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The order matters. The tab order and permissions are set up before any field can receive
    ''' focus, and TbTabela gets its connection and client batch cursor before Novo(0) prepares an
    ''' empty record. The window is maximized before Alinha_Header runs.
    ''' </summary>
    Private Sub frm_Tabela_Contabil_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tbo As New nMivorio.TabOrder.TabOrderManager(Me)

        Dim tabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try

            tabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

            tbo.SetTabOrder(tabScheme)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            TbTabela.ActiveConnection = CnBanco 'Define a conexão Ativa

            TbTabela.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch 'Define o Tipo do Cursor

            Me.WindowState = FormWindowState.Maximized

            Call Novo(0)

            Call Alinha_Header()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tabela_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela.GotFocus

        Try

            Call ComFocus(Me, txt_Tabela, "Nome da Tabela Contábil.", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Letras returns the character to keep, so returning a different character replaces the typed
    ''' key in the text box.
    ''' </summary>
    Private Sub txt_Tabela_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    '================================================= VALIDAÇÃO DE CAMPO ========================================================*

    Private Sub txt_Tabela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela.Validating

        Try

            ' If the text equals txt_DescCampo, validation is skipped. Otherwise the field must
            ' contain more than whitespace.
            If txt_Tabela.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Tabela.Text) = "" Then

                ' Only an error icon is set and e.Cancel is left unchanged, so focus can still
                ' leave an empty name. The error is enforced later through Verifica_ErrorProvider.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "O Nome da Tabela Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)


            Else

                ' Passing an empty message removes the icon that an earlier failed check left on
                ' this field.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "", ErrorIconAlignment.MiddleLeft)


            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "BAR_MENU"
    ''' <summary>
    ''' The toolbar buttons do not call their routines directly. Each one sends the key for its
    ''' action, wrapped in braces as SendKeys expects, so a click runs the same path in
    ''' frm_Tabela_Contabil_KeyDown as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the key is sent, so the caller is already recorded when the search
    ''' branch in KeyDown opens the search form.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

    Private Sub txt_Tabela_TextChanged(sender As Object, e As EventArgs) Handles txt_Tabela.TextChanged


    End Sub

    ''' <summary>
    ''' Runs Localizar once the form is shown only when another screen opened it with frm_Nome set
    ''' to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado. A code of 0 or any other frm_Nome
    ''' leaves the blank record created in Load.
    ''' </summary>
    Private Sub frm_Tabela_Contabil_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                    End If

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Tabela_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela.LostFocus

        Call SemFocus(Me, txt_Tabela, 1)

    End Sub

#Region "CREDITO"
    Private Sub txt_Conta_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.GotFocus

        Call ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)

    End Sub

    Private Sub txt_Conta_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.LostFocus

        Call SemFocus(Me, txt_Conta_Credito, 1)

    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the same account search as the button. The KeyEventArgs passes
    ''' through as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Credito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Conta_Credito_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' The character is converted to its integer code, filtered by Numeros, and converted back, so
    ''' the key is replaced by whatever character Numeros returns.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Runs only when lbl_Cod holds a number, so nothing is checked or looked up until a record
    ''' code is shown.
    ''' </summary>
    Private Sub txt_Conta_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The comparison is exact text. For example, credit "105" and debit "105" is rejected,
            ' but "105" and "0105" are not. This error exits without setting e.Cancel, so focus
            ' can move on and the account description is not refreshed.
            If Trim(txt_Conta_Credito.Text) <> "" AndAlso txt_Conta_Credito.Text.Equals(txt_Conta_Debito.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Conta Contábil já informada a Débito", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)

            End If

            If txt_Conta_Credito.Text = txt_DescCampo Then Exit Sub

            ' Blank or non-numeric text goes to the Else branch, which clears the description and
            ' the error icon instead of querying.
            If IsNumeric(txt_Conta_Credito.Text) Then

                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Crédito."

                Application.DoEvents()

                Dim tb1 As New ADODB.Recordset

                With tb1

                    .ActiveConnection = CnBanco 'Define a conexão Ativa

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch 'Define o Tipo do Cursor

                End With

                Dim strSQl As String

                ' The lookup is limited to the logged-in company (Codigo_Empresa) and to rows with
                ' X_TIPO = 0. A code that exists only for another company or type therefore counts
                ' as not found.
                strSQl = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Credito.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb1, strSQl)

                strSQl = String.Empty

                ' When no row is found, e.Cancel keeps focus in the field until a valid code is
                ' entered. When a row is found, its DS_CONTA is copied to the label beside the
                ' field.
                If tb1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Conta_Credito.Text = tb1!DS_CONTA

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed only on the success path. If an exception is thrown
                ' after the query, it goes to Trata_Erros and tb1 stays open.
                tb1.Close()

                tb1 = Nothing

            Else

                lbl_Conta_Credito.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' The "_Credito" suffix on frm_Nome lets the shared account search form tell which field asked
    ''' for it. After the search returns, validation runs with a new CancelEventArgs, so the chosen
    ''' code is looked up and labelled, but setting Cancel there cannot keep focus anywhere.
    ''' </summary>
    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click

        Try

            frm_Nome = Me.Name & "_Credito"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

            Call txt_Conta_Credito_Validating(sender, New System.ComponentModel.CancelEventArgs())

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "DEBITO"
    Private Sub txt_Conta_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.GotFocus

        Call ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)

    End Sub

    Private Sub txt_Conta_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.LostFocus

        Call SemFocus(Me, txt_Conta_Debito, 1)

    End Sub

    Private Sub txt_Conta_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Debito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Conta_Debito_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub txt_Conta_Debito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Mirrors the credit validation with the roles swapped. Both fields must hold different codes,
    ''' and the lookup again uses the current company and X_TIPO = 0.
    ''' </summary>
    Private Sub txt_Conta_Debito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only this field gets the conflict icon. The credit field keeps its own state until
            ' it is validated again.
            If Trim(txt_Conta_Debito.Text) <> "" AndAlso txt_Conta_Debito.Text.Equals(txt_Conta_Credito.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Conta Contábil já informada a Crédito", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)

            End If

            If txt_Conta_Debito.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Debito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Débito."

                Application.DoEvents()

                Dim tb1 As New ADODB.Recordset

                With tb1

                    .ActiveConnection = CnBanco 'Define a conexão Ativa

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch 'Define o Tipo do Cursor

                End With

                Dim strSQl As String

                strSQl = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Debito.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb1, strSQl)

                strSQl = String.Empty

                ' A missing account sets e.Cancel, so focus stays here. A found account fills
                ' lbl_Conta_Debito from DS_CONTA and clears the icon.
                If tb1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Conta_Debito.Text = tb1!DS_CONTA

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)

                End If

                tb1.Close()

                tb1 = Nothing

            Else

                lbl_Conta_Debito.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Marks the search as coming from the debit field with the "_Debito" suffix, then validates
    ''' the returned code at once, as the credit button does.
    ''' </summary>
    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click

        Try

            frm_Nome = Me.Name & "_Debito"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

            Call txt_Conta_Debito_Validating(sender, New System.ComponentModel.CancelEventArgs())

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Unlike the two account fields, this field passes 0 as the last argument to ComFocus while
    ''' still passing 1 to SemFocus when it loses focus.
    ''' </summary>
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus

        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus

        Call SemFocus(Me, txt_Historico, 1)

    End Sub

    ''' <summary>
    ''' Cd_Campo_Pesq in the history field opens its search through btn_Historico_Click, following
    ''' the same pattern as the account fields.
    ''' </summary>
    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Historico_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same Numeros filter as the account fields, so every typed key is passed through
    ''' that character filter.
    ''' </summary>
    Private Sub txt_Historico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
End Class
