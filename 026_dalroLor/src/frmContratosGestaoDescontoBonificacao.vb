' Edits the discount or bonus items of one contract: each item carries a percentage or a fixed
' amount, a start and end date and a note, stored in one of two tables chosen at load from the
' value of Variaveis.frm_Chamou. The toolbar buttons send the form's own shortcut keys through
' SendKeys, so KeyDown dispatches every command to Novo, Gravar, Alterar, Excluir or Cancelar.
' Localizar reads a row into the fields and reloads the grid. Gravar inserts or updates through a
' recordset and then calls Localizar again. Excluir deletes a row and renumbers the rest through
' AtualizaItem. ControlaBotoes switches between new (1), edit (3) and view (4) modes according to
' _tbPermissoes, and a disabled btn_Editar marks unsaved editing, which FormClosing and Novo
' check.
Imports System.ComponentModel
Imports System.Text

Public Class frmContratosGestaoDescontoBonificacao

#Region "Variáveis"
    ''' <summary>
    ''' User permission flags for this form, filled by Get_Permissao_Usuario in Load before anything
    ''' reads them; the fields X_INCLUIR, X_EXCLUIR and X_ALTERAR are compared as booleans in
    ''' ControlaBotoes and FormClosing.
    ''' </summary>
    Private _tbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the row shown in the fields. Load gives it a client-side cursor on CnBanco, Localizar
    ''' is the only method that opens it, and Novo(2) and FormClosed close it.
    ''' </summary>
    Private _tbItensDescontoBonificacao As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index that CarregaGridItens reselects after a reload; only Excluir sets it, and
    ''' values of zero or below leave the grid's default selection, e.g. deleting from row 1 stores
    ''' 0 and nothing is reselected.
    ''' </summary>
    Private _linhaAtual As Integer
    ''' <summary>
    ''' Table name with surrounding spaces so it can be spliced straight into SQL; the same string
    ''' also names the DataSet table in CarregaGridItens and is handed to Deleta_Dados,
    ''' Busca_MaxItem and Busca_Identity.
    ''' </summary>
    Private _nomeTabelaPesquisa As String = ""
    ''' <summary>
    ''' Extra AND clause on CD_VALOR_FIXO, set only for the fixed-values caller and appended only by
    ''' CarregaGridItens.
    ''' </summary>
    Private _filtroValorFixo As String = ""
#End Region

#Region "Eventos"

    ''' <summary>
    ''' Releases both recordsets and the form; any exception is routed to Trata_Erros with the
    ''' handler's name, the same pattern every handler here uses.
    ''' </summary>
    Private Sub frmContratosGestaoDescontoBonificacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' A State of 1 is adStateOpen; ADO raises an error when Close is called on a recordset
            ' that is not open, hence the check.
            If _tbPermissoes.State = 1 Then
                _tbPermissoes.Close()
            End If
            _tbPermissoes = Nothing
            Call Fechar_Recordset(_tbItensDescontoBonificacao)
            _tbItensDescontoBonificacao = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for users with alter permission. A disabled btn_Editar means ControlaBotoes left
    ''' the form in new or edit mode, so the user is asked about the unsaved record; the reply is
    ''' matched against vbCancel, vbYes and vbNo.
    ''' </summary>
    Private Sub frmContratosGestaoDescontoBonificacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo. " & Chr(13) & " Salvar Registro?", vbOKCancel + vbQuestion + vbAbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancelling the prompt keeps the form open and skips the
                            ' error-provider check below.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar()
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed here after the
                            ' user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Overwrites e.Cancel with the error-provider result, so after Gravar or outside
                ' edit mode any field still flagged keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for commands: the keyboard shortcuts and, through SendKeys, the toolbar
    ''' buttons both arrive here, and every branch requires Shift to be up. The print key is
    ''' recognised but only sets Handled.
    ''' </summary>
    Private Sub frmContratosGestaoDescontoBonificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                ' Novo(0) may do nothing when btn_Novo is disabled, so focus is moved only if the
                ' percentage box is enabled.
                If Me.txtPercentualDescontoBonificacao.Enabled = True Then Me.txtPercentualDescontoBonificacao.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If Me.txtPercentualDescontoBonificacao.Enabled = True Then Me.txtPercentualDescontoBonificacao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for whichever table Load selected.
                Call Informacao_Tabelas(Me, _nomeTabelaPesquisa, "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmContratosGestaoDescontoBonificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Every key pressed anywhere on the form is passed to Enter_Tab.
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Order matters: permissions must load before Novo(0) reaches ControlaBotoes, and the item
    ''' recordset needs its connection before Localizar opens it from Shown.
    ''' </summary>
    Private Sub frmContratosGestaoDescontoBonificacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tab order manager is built outside the Try and applies the AcrossFirst scheme to the
        ' form's controls.
        Dim tm As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            tm.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call CarregaImagens()
            Call Carrega_Configuracoes_Formulario(Me)

            _tbItensDescontoBonificacao.ActiveConnection = CnBanco
            ' A client-side cursor lets Localizar rely on RecordCount after Open; ADO server-side
            ' cursors can report -1 there.
            _tbItensDescontoBonificacao.CursorLocation = ADODB.CursorLocationEnum.adUseClient


            ' The caller name picks the table. The fixed-values caller also filters by that form's
            ' lbl_Cod, inserted without quotes, so a code of 15 gives " AND CD_VALOR_FIXO = 15 ".
            Select Case Variaveis.frm_Chamou
                Case "frm_Contratos_Gestao"
                    _nomeTabelaPesquisa = " DBO.TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO "
                Case "frm_Contratos_Gestao_Valores_Fixos"
                    _nomeTabelaPesquisa = " DBO.TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO_SERVICOS_FIXOS "
                    _filtroValorFixo = $" AND CD_VALOR_FIXO = {frm_Contratos_Gestao_Valores_Fixos.lbl_Cod.Text} "

            End Select

            ' Starts the form as a blank new entry.
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The header and the grid are loaded here, after the controls exist, instead of in Load.
    ''' AlinhaHeader runs first so that AutoGenerateColumns is already off before Localizar binds
    ''' the grid.
    ''' </summary>
    Private Sub frmContratosGestaoDescontoBonificacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call AlinhaHeader()
            Call CarregaDadosCabecalho()
            Me.WindowState = FormWindowState.Maximized
            ' The saved item is searched only when the header received a contract number above
            ' zero. Novo(0) then clears the fields but keeps the grid that Localizar loaded; if
            ' the user lacks include permission, view mode leaves btn_Novo disabled and Novo(0)
            ' returns at once.
            If Trim(Me.ed_Contrato.Text) > 0 Then
                Call Localizar()
                Call Novo(0)
            End If

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its command key wrapped in braces, using the key name from
            ' Busca_Descricao_Tecla, so a click follows the same KeyDown path as the keyboard
            ' shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Comandos Adicionais aqui
    Private Sub txtDataFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataFinal.GotFocus
        ' Focus handlers pass the control and its caption to ComFocus and SemFocus; the same pair
        ' is repeated for each input box below.
        Call ComFocus(Me, Me.txtDataFinal, "Data Final.", 0)
    End Sub

    Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
        ' Each typed character is passed through Numeros and replaced by its result before the box
        ' receives it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataFinal.LostFocus
        Call SemFocus(Me, Me.txtDataFinal, 1)
    End Sub

    ''' <summary>
    ''' An empty end date only gets an error icon, so focus may still leave. A date that Format_Data
    ''' rejects cancels the focus change. Otherwise the two dates are compared: a start of 10/03
    ''' with an end of 05/03 flags the end date, and a valid pair clears the icons on both boxes.
    ''' </summary>
    Private Sub txtDataFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataFinal.Validating
        Try
            If String.IsNullOrWhiteSpace(Trim(Me.txtDataFinal.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Not String.IsNullOrWhiteSpace(Trim(Me.txtDataFinal.Text)) Then
                If Not Format_Data(Me.txtDataFinal, Me.txtDataFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                ElseIf Not String.IsNullOrWhiteSpace(Trim(Me.txtDataInicial.Text)) Then
                    ' The comparison runs only when the start box has text; the start box's own
                    ' Validating handler makes the mirror check.
                    If CDate(Me.txtDataInicial.Text) > CDate(Me.txtDataFinal.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "A Data Final precisa ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDataInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataInicial.GotFocus
        Call ComFocus(Me, Me.txtDataInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataInicial.LostFocus
        Call SemFocus(Me, Me.txtDataInicial, 1)
    End Sub

    ''' <summary>
    ''' Mirror of the end-date check, with the error placed on the start date; a valid pair clears
    ''' both icons here too, so fixing either box removes the other box's icon.
    ''' </summary>
    Private Sub txtDataInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataInicial.Validating
        Try
            If String.IsNullOrWhiteSpace(Trim(Me.txtDataInicial.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Not String.IsNullOrWhiteSpace(Trim(Me.txtDataInicial.Text)) Then
                If Not Format_Data(Me.txtDataInicial, Me.txtDataInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                ElseIf Not String.IsNullOrWhiteSpace(Trim(Me.txtDataFinal.Text)) Then
                    If CDate(Me.txtDataInicial.Text) > CDate(Me.txtDataFinal.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataInicial, "A Data Inicial precisa ser menor que a final.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualDescontoBonificacao_GotFocus(sender As Object, e As EventArgs) Handles txtPercentualDescontoBonificacao.GotFocus
        Call ComFocus(Me, Me.txtPercentualDescontoBonificacao, "Percentual Desconto/Bonificação.", 0)
    End Sub

    Private Sub txtPercentualDescontoBonificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualDescontoBonificacao.KeyPress
        ' NumerosD receives the box's current text along with the typed character, and its result
        ' replaces the character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.txtPercentualDescontoBonificacao.Text))
    End Sub

    Private Sub txtPercentualDescontoBonificacao_LostFocus(sender As Object, e As EventArgs) Handles txtPercentualDescontoBonificacao.LostFocus
        Call SemFocus(Me, Me.txtPercentualDescontoBonificacao, 1)
    End Sub

    ''' <summary>
    ''' Keeps percentage and fixed amount mutually exclusive. Example: typing 150 turns a
    ''' non-numeric value into nothing, sets the amount to "0", clears both icons because neither
    ''' holds "0,00", then fails the 100 limit and cancels before FormataCampos, so the box keeps
    ''' "150".
    ''' </summary>
    Private Sub txtPercentualDescontoBonificacao_Validating(sender As Object, e As CancelEventArgs) Handles txtPercentualDescontoBonificacao.Validating
        Try
            ' The box holding the text in Variaveis.txt_DescCampo skips validation entirely.
            If Me.txtPercentualDescontoBonificacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Not IsNumeric(Me.txtPercentualDescontoBonificacao.Text) Then Me.txtPercentualDescontoBonificacao.Text = 0

            ' A positive percentage zeroes the amount box, so only one kind of discount is
            ' entered.
            If Trim(Me.txtPercentualDescontoBonificacao.Text) > 0 Then Me.txtValorDescontoBonificacao.Text = 0

            ' These are text comparisons against the comma-decimal form that FormataCampos
            ' produces, so a freshly zeroed "0" does not count as "0,00".
            If Not Me.txtPercentualDescontoBonificacao.Text.ToString.Equals("0,00") AndAlso Not Me.txtValorDescontoBonificacao.Text.ToString.Equals("0,00") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtValorDescontoBonificacao, "", ErrorIconAlignment.MiddleLeft)
            End If


            If ToDouble(Me.txtPercentualDescontoBonificacao.Text, 0) > 100 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "O Percentual de Descontos não pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                Exit Sub
            ElseIf ToDouble(Me.txtPercentualDescontoBonificacao.Text, 0) <= 100 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Reformats both boxes, e.g. "10" becomes "10,00" and the zeroed amount becomes
            ' "0,00".
            Call FormataCampos()
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorDescontoBonificacao_GotFocus(sender As Object, e As EventArgs) Handles txtValorDescontoBonificacao.GotFocus
        Call ComFocus(Me, Me.txtValorDescontoBonificacao, "Valor Desconto/Bonificação.", 0)
    End Sub

    Private Sub txtValorDescontoBonificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorDescontoBonificacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.txtValorDescontoBonificacao.Text))
    End Sub

    Private Sub txtValorDescontoBonificacao_LostFocus(sender As Object, e As EventArgs) Handles txtValorDescontoBonificacao.LostFocus
        Call SemFocus(Me, Me.txtValorDescontoBonificacao, 1)
    End Sub

    ''' <summary>
    ''' Mirror of the percentage rule with no Try: a positive amount zeroes the percentage. The
    ''' required message appears only when both boxes already hold the formatted "0,00"; e.g. typing
    ''' 250 sets the percentage to "0", clears the icons and formats the boxes to "250,00" and
    ''' "0,00". ValidarDadosInformados repeats the rule numerically before saving.
    ''' </summary>
    Private Sub txtValorDescontoBonificacao_Validating(sender As Object, e As CancelEventArgs) Handles txtValorDescontoBonificacao.Validating
        If Not IsNumeric(Me.txtValorDescontoBonificacao.Text) Then Me.txtValorDescontoBonificacao.Text = 0

        If Trim(Me.txtValorDescontoBonificacao.Text) > 0 Then Me.txtPercentualDescontoBonificacao.Text = 0

        If Me.txtPercentualDescontoBonificacao.Text.ToString.Equals("0,00") AndAlso Me.txtValorDescontoBonificacao.Text.ToString.Equals("0,00") Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "Informar um Percentual de Desconto/Bonificação ou valor de Desconto/Bonificação.", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtValorDescontoBonificacao, "Informar um Percentual de Desconto/Bonificação ou valor de Desconto/Bonificação.", ErrorIconAlignment.MiddleLeft)

        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtValorDescontoBonificacao, "", ErrorIconAlignment.MiddleLeft)
        End If

        Call FormataCampos()
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If Me.dgv_Detalhamento.RowCount > 0 Then
                ' Hands the item number to Localizar through the shared Codigo_Pesquisado, which
                ' Localizar resets to 0 after using it.
                Codigo_Pesquisado = CType(Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value, Long)
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas"

    ''' <summary>
    ''' The column names must match the designer columns of dgv_Detalhamento, or the lookups throw.
    ''' Turning off AutoGenerateColumns keeps data binding from adding columns beyond the designer
    ''' ones.
    ''' </summary>
    Private Sub AlinhaHeader()
        Try
            Me.dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_CONTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.dgv_Detalhamento.Columns("DT_INICIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DT_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The enabled state of the button doubles as the permission and mode check, so the
            ' shortcut key cannot bypass it.
            If btn_Editar.Enabled = False Then Exit Sub
            ControlaBotoes(3)
            If Me.txtPercentualDescontoBonificacao.Enabled = True Then Me.txtPercentualDescontoBonificacao.Focus()
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the contract's items to 1..n in their current CD_ITEM order, one UPDATE per row
    ''' keyed by contract and old number. Example: after item 3 of 1, 2, 4 is deleted, rows 1 and 2
    ''' keep their numbers and row 4 becomes 3. Each new number is at most the old one, and lower
    ''' numbers were already moved, so no update matches a row twice.
    ''' </summary>
    Private Sub AtualizaItem()
        Try
            Dim tbDescontoBonificacao As New ADODB.Recordset
            Dim strSql As New StringBuilder

            With tbDescontoBonificacao
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The ordering by CD_ITEM is what makes the renumbering keep the items' sequence.
            strSql.Append($"SELECT * FROM {_nomeTabelaPesquisa} WHERE (CD_CONTRATO = {CLng(Me.ed_Contrato.Text)}) ORDER BY CD_ITEM")
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, tbDescontoBonificacao, strSql.ToString)
            strSql.Clear()

            If tbDescontoBonificacao.RecordCount > 0 Then
                Dim N_Item As Integer = 1

                tbDescontoBonificacao.MoveFirst()
                ' The loop reads old numbers from the client-side recordset loaded before the
                ' updates, while the UPDATE statements change only the database.
                Do While Not tbDescontoBonificacao.EOF
                    strSql.Append($"UPDATE {_nomeTabelaPesquisa} SET CD_ITEM = {N_Item} ")
                    strSql.Append($"WHERE (CD_CONTRATO = {CLng(Me.ed_Contrato.Text)}) AND (CD_ITEM = {tbDescontoBonificacao.Fields("CD_ITEM").Value} )")
                    CnBanco.Execute(strSql.ToString)
                    strSql.Clear()

                    N_Item = N_Item + 1
                    tbDescontoBonificacao.MoveNext()

                Loop
            End If

            tbDescontoBonificacao.Close()
            tbDescontoBonificacao = Nothing

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric lblID means the record exists in the database, so cancelling reloads it
            ' through Localizar by its item number; otherwise the unsaved entry is reset and the
            ' form returns to new mode.
            If IsNumeric(Me.lblID.Text) = True Then  ' Cancela Alteração de Registro
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Type_Cast(Me)
                ControlaBotoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the contract code and entity from the frm_Contratos_Gestao default instance.
    ''' ed_Contrato feeds CLng in every query, so its text must be numeric. Shown, Localizar and
    ''' mode 1 of ControlaBotoes call this method.
    ''' </summary>
    Private Sub CarregaDadosCabecalho()
        Try
            stStatus.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status bar repaint before the work continues, a pattern repeated
            ' throughout the form.
            Application.DoEvents()

            Me.ed_Contrato.Text = frm_Contratos_Gestao.lbl_Cod.Text
            Me.ed_Entidade.Text = frm_Contratos_Gestao.txt_Entidade.Text
            Me.lblEntidade.Text = frm_Contratos_Gestao.lbl_Entidade.Text

            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid with every item of the contract, narrowed to one fixed value when
    ''' _filtroValorFixo is set, ordered by item number and bound through a new BindingSource on
    ''' each call.
    ''' </summary>
    Private Sub CarregaGridItens()
        Try
            Dim strSql As New StringBuilder
            Dim Tabela As New DataSet
            Dim myBindingSource As New BindingSource

            strSql.Append("SELECT CD_ID, CD_CONTRATO, CD_ITEM, PR_DESCONTO, VL_DESCONTO, DT_INICIAL, DT_FINAL, DS_OBS ")
            strSql.Append($" FROM {_nomeTabelaPesquisa} ")
            strSql.Append($"WHERE CD_CONTRATO = {CLng(Me.ed_Contrato.Text)} {_filtroValorFixo} ")
            strSql.Append(" ORDER BY CD_ITEM")

            stStatus.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            ' Set_Data_Pesquisa receives _nomeTabelaPesquisa as the DataSet table name, spaces
            ' included, and the same string is used next to find that table.
            Call Set_Data_Pesquisa(strSql.ToString, Tabela, _nomeTabelaPesquisa, 0)

            myBindingSource.DataSource = Tabela
            myBindingSource.DataMember = Tabela.Tables(_nomeTabelaPesquisa).TableName

            Me.dgv_Detalhamento.DataSource = myBindingSource
            strSql.Clear()

            If Me.dgv_Detalhamento.RowCount = 0 Then
                stStatus.Text = "Nenhum Registro Localizado."
            Else
                ' _linhaAtual is not reset here, so later reloads select the same index again
                ' until Excluir changes it.
                If _linhaAtual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(_linhaAtual).Selected = True
                End If
            End If

            Loading_Fim(False)
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Borrows the toolbar images from the main form's image list by fixed index; bar_Menu shares
    ''' that list.
    ''' </summary>
    Private Sub CarregaImagens()
        Try
            'Menus de Ferramentas
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 is new mode, 3 edit mode and 4 view mode; other values change no controls. A user
    ''' with none of the include, delete or alter permissions gets locked fields and disabled edit
    ''' buttons whatever the mode.
    ''' </summary>
    Private Sub ControlaBotoes(ByVal Comando As Byte)
        Try
            stStatus.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If _tbPermissoes.Fields("X_INCLUIR").Value = False And
                _tbPermissoes.Fields("X_EXCLUIR").Value = False And
                _tbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New mode disables Editar, which is the flag FormClosing and Novo read as
                    ' unsaved work, and refreshes the formatting and the header.
                    Case 1
                        If _tbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        Call FormataCampos()
                        Call CarregaDadosCabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode changes nothing without alter permission, so the buttons stay as
                    ' view mode left them.
                    Case 3
                        If _tbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If _tbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    ' View mode locks the fields; Novo and Editar follow the include and alter
                    ' permissions, and Salvar, Excluir and Cancelar are off.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If _tbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If _tbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For an existing record, asks to confirm, deletes it by contract and item, then renumbers the
    ''' rest. For an unsaved entry it only confirms discarding. Both paths end by reloading the grid
    ''' and resetting the form through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            stStatus.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lblID.Text) = True Then
                If MsgBox($"Confirma Exclusão do Item: {Me.ed_Item.Text}?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                Deleta_Dados(_nomeTabelaPesquisa, $"(CD_CONTRATO = {CLng(Me.ed_Contrato.Text)}) AND (CD_ITEM = {CLng(Me.ed_Item.Text)})")
                ' Remembers the grid row above the current one so that CarregaGridItens reselects a
                ' neighbour of the deleted row.
                _linhaAtual = If(Me.dgv_Detalhamento.CurrentRow Is Nothing, 0, Me.dgv_Detalhamento.CurrentRow.Index) - 1
                ' Closes the gap left by the deleted item number.
                Call AtualizaItem()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call CarregaGridItens()
            ' Novo(2) skips the save prompt and closes the item recordset.
            Call Novo(2)
            If Me.txtPercentualDescontoBonificacao.Enabled = True Then Me.txtPercentualDescontoBonificacao.Focus()
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns non-numeric text into 0, then formats both values with thousands separators and two
    ''' decimals in the current culture; e.g. 1234.5 becomes "1.234,50" under a comma-decimal
    ''' culture, the form the "0,00" checks expect.
    ''' </summary>
    Public Sub FormataCampos()
        Try
            stStatus.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(Me.txtPercentualDescontoBonificacao.Text) Then Me.txtPercentualDescontoBonificacao.Text = 0
            If Not IsNumeric(Me.txtValorDescontoBonificacao.Text) Then Me.txtValorDescontoBonificacao.Text = 0

            Me.txtPercentualDescontoBonificacao.Text = Format(CDbl(Me.txtPercentualDescontoBonificacao.Text), "#,##0.00")
            Me.txtValorDescontoBonificacao.Text = Format(CDbl(Me.txtValorDescontoBonificacao.Text), "#,##0.00")
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar()
        ' Both guards run before the Try, so a failed validation leaves the status text and
        ' loading indicator untouched.
        If btn_Salvar.Enabled = False Then Exit Sub
        If ValidarDadosInformados() = False Then
            Exit Sub
        End If

        Dim strSql As New StringBuilder
        Dim tbGravar As New ADODB.Recordset

        Call FormataCampos()
        Try
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' For an existing record the query narrows to its item, so Update edits that row; for
            ' a new record it opens the contract's rows only to have a recordset to AddNew into.
            strSql.Append($"SELECT * FROM {_nomeTabelaPesquisa} WHERE CD_CONTRATO = {CLng(Me.ed_Contrato.Text)} ")
            If IsNumeric(Me.lblID.Text) = True Then
                strSql.Append($" AND CD_ITEM = {CLng(Me.ed_Item.Text)} ")
            End If

            With tbGravar
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' An optimistic-lock dynamic cursor is what lets the AddNew and Update below write
                ' back through the recordset.
                .Open(strSql.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            End With

            strSql.Clear()

            ' Only inserts set the creating user and date and, for the fixed-values caller,
            ' CD_VALOR_FIXO; the item number is taken from Busca_MaxItem before the common fields
            ' below use it.
            If Not IsNumeric(Me.lblID.Text) Then ' Grava Inclusao
                tbGravar.AddNew()
                tbGravar.Fields("CD_USUARIO").Value = Codigo_Usuario
                tbGravar.Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                If Variaveis.frm_Chamou = "frm_Contratos_Gestao_Valores_Fixos" Then
                    tbGravar.Fields("CD_VALOR_FIXO").Value = frm_Contratos_Gestao_Valores_Fixos.lbl_Cod.Text
                End If

                Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", _nomeTabelaPesquisa, $"CD_CONTRATO = {CLng(Me.ed_Contrato.Text)}")
            End If

            ' These fields are written on insert and update alike; the amounts come from the text
            ' that FormataCampos formatted above.
            tbGravar.Fields("CD_CONTRATO").Value = Me.ed_Contrato.Text
            tbGravar.Fields("CD_ITEM").Value = Me.ed_Item.Text
            tbGravar.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            tbGravar.Fields("PR_DESCONTO").Value = CDbl(Me.txtPercentualDescontoBonificacao.Text)
            tbGravar.Fields("VL_DESCONTO").Value = CDbl(Me.txtValorDescontoBonificacao.Text)
            tbGravar.Fields("DT_INICIAL").Value = CDate(Me.txtDataInicial.Text)
            tbGravar.Fields("DT_FINAL").Value = CDate(Me.txtDataFinal.Text)

            tbGravar.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            ' A blank note is stored as NULL rather than an empty string.
            If String.IsNullOrWhiteSpace(Trim(Me.txtOBS.Text)) = False Then
                tbGravar.Fields("DS_OBS").Value = Trim(Me.txtOBS.Text)
            Else
                tbGravar.Fields("DS_OBS").Value = DBNull.Value
            End If

            tbGravar.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert lblID takes the new key from Busca_Identity; both branches then
            ' reload the saved item through Localizar, which leaves the form in view mode.
            If Not IsNumeric(Me.lblID.Text) Then
                Me.lblID.Text = Busca_Identity(_nomeTabelaPesquisa)
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If


            stStatus.Text = "Aguarde... Gerando Contabilização do Lançamento."
            Application.DoEvents()


            Call CarregaGridItens()
            ' X_Novo_Registro_Item sends the Novo key, so another entry starts right after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        Finally
            ' Runs on success or error, closing the recordset only if it is still open.
            If tbGravar.State = 1 Then
                tbGravar.Close()
            End If
            tbGravar = Nothing
        End Try
    End Sub

    Private Sub Localizar()
        Dim strSql As New StringBuilder
        Try
            ' Type_Cast runs first so that fields with no value in the found row do not keep data
            ' from the previous record.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' ADO raises an error when Open is called on a recordset that is already open, so any
            ' earlier search result is closed first.
            If _tbItensDescontoBonificacao.State = ADODB.ObjectStateEnum.adStateOpen Then
                _tbItensDescontoBonificacao.Close()
            End If

            strSql.Append("SELECT DESCONTO.CD_ID, DESCONTO.CD_CONTRATO, DESCONTO.CD_ITEM, DESCONTO.PR_DESCONTO, DESCONTO.VL_DESCONTO, DESCONTO.DT_INICIAL, DESCONTO.DT_FINAL, ")
            strSql.Append("DESCONTO.DS_OBS, DESCONTO.CD_USUARIO, USUARIO.DS_USUARIO AS DS_LOGIN, DESCONTO.CD_USUARIOAT, USUARIO_AT.DS_USUARIO AS DS_LOGINAT, DESCONTO.DT_CADASTRO, DESCONTO.DT_ATUALIZACAO ")
            strSql.Append("FROM " + _nomeTabelaPesquisa + " DESCONTO ")
            ' Inner joins return an item only when both CD_USUARIO and CD_USUARIOAT match a row in
            ' TBL_USUARIOS.
            strSql.Append("INNER JOIN TBL_USUARIOS USUARIO ON DESCONTO.CD_USUARIO = USUARIO.CD_CODUSUARIO ")
            strSql.Append("INNER JOIN TBL_USUARIOS USUARIO_AT ON DESCONTO.CD_USUARIOAT = USUARIO_AT.CD_CODUSUARIO ")
            strSql.Append($"WHERE (DESCONTO.CD_CONTRATO = {CLng(Me.ed_Contrato.Text)}) ")
            ' With Codigo_Pesquisado at zero every item of the contract matches and the fields are
            ' filled from the first row returned.
            If Not Codigo_Pesquisado = 0 Then
                strSql.Append($"And (CD_ITEM = {Codigo_Pesquisado})")
            End If

            _tbItensDescontoBonificacao.Open(strSql.ToString(), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Reset right after use, so the next caller starts from zero unless it sets a new
            ' item.
            Codigo_Pesquisado = 0

            strSql.Clear()

            ' With no rows the form goes to view mode with the fields left as Type_Cast set them.
            If _tbItensDescontoBonificacao.RecordCount <= 0 Then
                Call ControlaBotoes(4)
                Call Loading_Fim(False)
                Exit Sub
            End If

            ' Each value is copied only when it is numeric, a date or non-null, so empty columns
            ' keep what Type_Cast left.
            If IsNumeric(_tbItensDescontoBonificacao.Fields("CD_ID").Value) Then Me.lblID.Text = _tbItensDescontoBonificacao.Fields("CD_ID").Value
            If IsNumeric(_tbItensDescontoBonificacao.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = _tbItensDescontoBonificacao.Fields("CD_ITEM").Value
            If IsNumeric(_tbItensDescontoBonificacao.Fields("PR_DESCONTO").Value) Then Me.txtPercentualDescontoBonificacao.Text = _tbItensDescontoBonificacao.Fields("PR_DESCONTO").Value
            If IsNumeric(_tbItensDescontoBonificacao.Fields("VL_DESCONTO").Value) Then Me.txtValorDescontoBonificacao.Text = _tbItensDescontoBonificacao.Fields("VL_DESCONTO").Value
            If Not IsDBNull(_tbItensDescontoBonificacao.Fields("DS_OBS").Value) Then Me.txtOBS.Text = _tbItensDescontoBonificacao.Fields("DS_OBS").Value

            If IsDate(_tbItensDescontoBonificacao.Fields("DT_CADASTRO").Value) Then Me.lblDtCadastro.Text = _tbItensDescontoBonificacao.Fields("DT_CADASTRO").Value
            If IsDate(_tbItensDescontoBonificacao.Fields("DT_ATUALIZACAO").Value) Then Me.lblDtAtualizacao.Text = _tbItensDescontoBonificacao.Fields("DT_ATUALIZACAO").Value

            If IsDate(_tbItensDescontoBonificacao.Fields("DT_INICIAL").Value) Then Me.txtDataInicial.Text = _tbItensDescontoBonificacao.Fields("DT_INICIAL").Value
            If IsDate(_tbItensDescontoBonificacao.Fields("DT_FINAL").Value) Then Me.txtDataFinal.Text = _tbItensDescontoBonificacao.Fields("DT_FINAL").Value

            stStatus.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(_tbItensDescontoBonificacao.Fields("DS_LOGIN").Value) Then Me.lblUsuario.Text = _tbItensDescontoBonificacao.Fields("DS_LOGIN").Value
            If Not IsDBNull(_tbItensDescontoBonificacao.Fields("DS_LOGINAT").Value) Then Me.lblUsuarioAt.Text = _tbItensDescontoBonificacao.Fields("DS_LOGINAT").Value

            ' Refreshes the header and the grid and switches to view mode, which enables Editar
            ' for users with alter permission.
            Call CarregaDadosCabecalho()
            Call CarregaGridItens()
            Call ControlaBotoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled and, when Editar is disabled, offers
    ''' to save first. Comando 2 comes from Excluir and skips both checks, closing the item
    ''' recordset instead.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            stStatus.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then ' Perguntar se deseja Salvar
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar()
                    End If
                End If
            End If

            If Comando = 2 Then If _tbItensDescontoBonificacao.State = 1 Then _tbItensDescontoBonificacao.Close()

            ' The item box is cleared explicitly before Type_Cast; FormataCampos then shows "0,00"
            ' in both amount boxes before new mode is applied.
            Me.ed_Item.Text = String.Empty
            Type_Cast(Me)
            Call FormataCampos()
            Call ControlaBotoes(1)
            stStatus.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every check runs and only adds icons to the error provider without clearing earlier ones, so
    ''' flags left by the Validating handlers also count. Example: a start of 01/05 with an end of
    ''' 30/04, both amounts zero and a 120% percentage put errors on the end date and on the
    ''' percentage box.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsDate(Me.txtDataInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataInicial, "A Data Inicial deve ser informada.", ErrorIconAlignment.MiddleLeft)
        If Not IsDate(Me.txtDataFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "A Data Final deve ser informada.", ErrorIconAlignment.MiddleLeft)

        If IsDate(Me.txtDataInicial.Text) AndAlso IsDate(Me.txtDataFinal.Text) Then
            If CDate(Me.txtDataInicial.Text) > CDate(Me.txtDataFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        ' ToDecimal treats text it cannot convert as 0, so such text counts as missing here.
        If ToDecimal(Me.txtPercentualDescontoBonificacao.Text, 0) = 0 AndAlso
        ToDecimal(Me.txtValorDescontoBonificacao.Text, 0) = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "O Percentual de Desconto/Bonificação ou Valor de Desconto/Bonificação deve ser Informado.", ErrorIconAlignment.MiddleLeft)
        End If

        If ToDecimal(Me.txtPercentualDescontoBonificacao.Text, 0) > 100 Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtPercentualDescontoBonificacao, "O Percentual de Descontos não pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any flagged field shows a message, moves focus to the first error and returns False,
        ' which makes Gravar stop before it opens a recordset.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            frm_Principal.st_Status.Text = "Pronto."
            Return False
        End If

        Return True
    End Function

#End Region

End Class
