' Company registration form logic: keyboard commands, toolbar buttons, per-field focus and
' validation handlers, and a duplicate CNPJ/CPF lookup. Every toolbar button sends its function
' key through SendKeys, so frm_Empresa_KeyDown is the one place that runs Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar and the report. Load must run first: it reads the user's permissions
' into TbPermissoes, which KeyDown and FormClosing both read, and it binds TbEmpresa to CnBanco.
' The shared fields frm_Nome, frm_Chamou and Codigo_Pesquisado carry the caller and the selected
' code between this form and the search forms, and frm_Principal.ErrorProvider holds the
' validation state that decides whether a search or a close may go on.
Imports ADODB
Imports nMivorio.TabOrder

Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for another company with the same CNPJ/CPF; on a match it tells the user, moves focus
    ''' and loads that company through Localizar; with no match it only resets the status bar.
    ''' </summary>
    Private Sub Verifica_CNPJ_CPF_Duplicado()
        Try
            ' The status text is set and DoEvents is called before the query so the label repaints
            ' while the blocking database call runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
            Application.DoEvents()

            Dim TbDuplica As New Recordset
            Dim SQL As String
            Dim Encriptar As New Cryptografia

            With TbDuplica
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The typed number goes through clsCrypto first, so the match works only if
                ' NR_CNPJCPF holds values in that same transformed form. Single quotes in the
                ' result are then doubled (O'X becomes O''X) so a quote cannot end the SQL
                ' literal.
                SQL = "SELECT " & _
                            "CD_EMPRESA, " & _
                            "NR_CNPJCPF, " & _
                            "DS_EMPRESA " & _
                       "FROM " & _
                            "DBO.TBL_EMPRESAS " & _
                       "WHERE " & _
                            "(NR_CNPJCPF = '" & Replace(Encriptar.clsCrypto(txt_NrCNPJ.Text, False), "'", "''") & "')"

                ' The current method name and form name are passed along with the recordset and
                ' query so that Abrir_RecordSet receives the calling context.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDuplica, SQL)

                SQL = vbNullString

                ' RecordCount gives a real count here because the cursor is client-side; with a
                ' server-side cursor ADO may report -1.
                If .RecordCount > 0 Then
                    MsgBox("CNPJ Já Cadastrado. Para a Empresa: " & !CD_EMPRESA.Value & " - " & !DS_EMPRESA.Value & vbCr & vbCr & _
                           "Pesquisando Registro.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Application.DoEvents()
                    If txt_Entidade.Enabled Then txt_Entidade.Focus()
                    ' Codigo_Pesquisado is set to the existing company's code before Localizar is
                    ' called, so the shared field already holds that code when Localizar runs.
                    Codigo_Pesquisado = !CD_EMPRESA.Value
                    Call Localizar()
                Else
                    ' The no-match branch closes the recordset and leaves early, so the Close
                    ' after End If only runs for the match path and no recordset is closed twice.
                    .Close()
                    TbDuplica = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                .Close()
            End With

            TbDuplica = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only combo index 1 enables the advance account box, its search button and its label. Any
    ''' other index, including -1 for no selection, blanks the code and description and disables
    ''' them, so no stale account stays behind a disabled field.
    ''' </summary>
    Private Sub Configurar_Conta_Adiantamento()
        Try
            If cmb_Conta_Adto_Cliente.SelectedIndex = 1 Then
                txt_Conta_CTB_Adto_Cliente.Enabled = True
                btn_Conta_CTB_Adto_Cliente.Enabled = True
                lab_Conta_CTB_Adto_Cliente.Enabled = True
            Else
                txt_Conta_CTB_Adto_Cliente.Text = ""
                lbl_Conta_CTB_Adto_Cliente.Text = ""
                txt_Conta_CTB_Adto_Cliente.Enabled = False
                btn_Conta_CTB_Adto_Cliente.Enabled = False
                lab_Conta_CTB_Adto_Cliente.Enabled = False
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message() & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is adStateOpen. Close is called only on open recordsets because closing one
            ' that is already closed raises an ADO error.
            If TbEmpresa.State = 1 Then TbEmpresa.Close()
            TbEmpresa = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher, reached by real key presses and by the SendKeys calls from the
    ''' toolbar buttons. Every branch requires Shift to be up, so Shift plus a command key runs no
    ''' command.
    ''' </summary>
    Private Sub frm_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before a search, a user allowed to edit who is mid-edit (btn_Editar disabled)
                ' and whose code already exists in TBL_EMPRESAS is asked to save first. Answering
                ' No clears the pending validation errors instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_EMPRESAS", "CD_EMPRESA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If any validation error is still shown, the search is abandoned, so the form is
                ' never reloaded over a record that failed validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome records this form as the caller before the search form opens, and
                ' Localizar runs once Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS", "SEL_EMPRESAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Procedures.Enter_Tab before any field-level
            ' KeyPress handling.
            Call Procedures.Enter_Tab(Me, e)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            Call ComFocus(Me, txt_Empresa, "Nome da Empresa.", 0)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character is replaced by whatever Letras returns for it, so filtering happens
        ' before the character reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Empresa, 1)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' Validation is skipped when the box text equals txt_DescCampo.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Trim makes a name of only spaces count as empty. Passing an empty message in the
            ' Else branch clears the icon left by an earlier failure.
            If Trim(txt_Empresa.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "O Nome da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' A returned key name such as F2 becomes "{F2}", so the click runs the same KeyDown
            ' branch as pressing the key. The other buttons below follow the same pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it is already in place when the KeyDown
            ' search branch runs.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' This runs in Shown, after Load's Novo(0) has set up an empty record. A positive
            ' Codigo_Pesquisado passed in by a caller under "CHAMOU_CADASTRO" then replaces it
            ' with that record; zero or a negative code leaves the blank form.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: tab order and permissions come first, because KeyDown and FormClosing
    ''' read TbPermissoes.Fields("X_ALTERAR"). Then images and settings, then TbEmpresa gets its
    ''' connection and client cursor. Novo(0) runs last, starting the form on a new record.
    ''' </summary>
    Private Sub frm_Empresa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cfg As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            Call cfg.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbEmpresa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' The number passed to ComFocus differs between fields (1 here, 0 for the company name);
        ' the text is the field's hint.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character is turned into its code, Numeros returns a code, and that code is
        ' turned back into the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the entity search by calling the button's click handler
            ' directly.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Numeric input is looked up in TBL_ENTIDADES. An unknown code sets e.Cancel so focus stays in
    ''' the box, while a found code copies DS_ENTIDADE into lbl_Entidade and clears the error. Empty
    ''' or non-numeric text, such as "" or "abc", clears the label and shows the required-field
    ''' error but does not cancel, so focus can still leave.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim SQL As String
                Dim TbDes As New Recordset

                With TbDes
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated unquoted because the IsNumeric test above is the
                    ' only check on the typed text before it reaches the query.
                    SQL = "SELECT " & _
                                    "CD_ENTIDADE, " & _
                                    "DS_ENTIDADE " & _
                            "FROM " & _
                                    "DBO.TBL_ENTIDADES " & _
                            "WHERE " & _
                                    "CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDes, SQL)

                    SQL = vbNullString

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = !DS_ENTIDADE.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbDes = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Campo Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' frm_Nome is set to this form before the entity search opens, the same hand-off used
            ' for the company search.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Localizar.Click
        ' Carrega_Foto handles choosing the picture; Apagar below only empties img_Foto and
        ' changes nothing in the database directly.
        Call Carrega_Foto()
    End Sub

    Private Sub btn_Apagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Apagar.Click
        img_Foto.Image = Nothing
    End Sub

    Private Sub frm_Empresa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes prompt applies only to users allowed to edit, and only while
            ' editing is in progress (btn_Editar disabled).
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open. Yes saves, No drops the errors and disposes the form when the MDI
                    ' parent is closing, and Cancel stops the close at once.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After Yes or No, any validation error still shown cancels the close, so a failed
                ' save keeps the form open. Without edit permission this check is skipped and the
                ' form always closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Ativa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativa.GotFocus
        Try
            ' Combos use the same ComFocus/SemFocus pair as the text boxes, so each control shows
            ' its hint on entry and is restored on exit.
            Call ComFocus(Me, cmb_Ativa, "Situação da Empresa.", 0)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Ativa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativa.LostFocus
        Try
            Call Procedures.SemFocus(Me, cmb_Ativa, 1)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Tributacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tributacao.GotFocus
        Try
            Call ComFocus(Me, cmb_Tributacao, "Tipo de Tributação.", 0)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Tributacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tributacao.LostFocus
        Try
            Call Procedures.SemFocus(Me, cmb_Tributacao, 1)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        ' Unlike the other GotFocus handlers, this one has no Try block, so an exception from
        ' ComFocus here is not routed to Trata_Erros.
        Call ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        Try
            ' Leaving the CNPJ/CPF box only restores its look; the duplicate check is a separate
            ' method.
            Call Procedures.SemFocus(Me, txt_NrCNPJ, 1)
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
