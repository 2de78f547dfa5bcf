' Handles field-level input, lookups and auxiliary windows for a form that edits records of
' TBL_FINANCEIRO_CHEQUES_RECEBIDOS. Text fields call ComFocus and SemFocus as focus arrives and
' leaves, and filter keystrokes through Numeros or Letras. Each Validating handler that looks up a
' code opens an ADODB recordset on the shared connection CnBanco through
' Procedures.Abrir_RecordSet. It then fills a description label, reports the outcome through
' Provider_Erro on frm_Principal.ErrorProvider, and for an unknown code sets e.Cancel to hold
' focus. The launch code field either loads an existing record by setting Codigo_Pesquisado and
' calling Localizar, or resets the form with Novo(0). Buttons set Variaveis.frm_Nome before
' opening search, history or detail windows, and exceptions go to Trata_Erros with the handler's
' name.
Imports ADODB
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the wallet code when focus leaves the field and fills lbl_Carteira with its
    ''' description. Only an unknown numeric code sets e.Cancel and keeps focus here. An empty or
    ''' non-numeric entry shows the error icon without cancelling, so the user can still move on.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking database call runs.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Carteira As New Recordset
                Dim Sql As String
                With Rst_Carteira
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below a real count; ADO
                    ' server-side forward-only cursors report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When validarFiliaisCarteiraPagamento is set, the query text comes from
                ' ValidarFiliaisCarteira with the typed code and two False flags; otherwise only
                ' active wallets (X_ATIVO = 1) with that code match. Either query must return a
                ' DS_CARTEIRA column, because the found branch reads that field by name.
                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Carteira, Sql)
                Sql = String.Empty
                If Rst_Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Example: typing 999 when no matching wallet exists shows "Nenhuma Carteira
                    ' com este Código." and the cancel stops the user from tabbing away until the
                    ' code is changed.
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value
                    ' An empty message is passed on the found path, the same call this form makes
                    ' on every successful validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Carteira.Close()
                Rst_Carteira = Nothing
            Else
                ' Non-numeric text also blanks the description, so a previous wallet name is not
                ' left beside an invalid code.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is set before Centra_Pesquisa opens the generic search form. Here it
    ''' carries a "_Carteira" suffix, unlike the bare Me.Name used by the history and transfer
    ''' account buttons.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each GotFocus/LostFocus pair in this class passes the field's help text to ComFocus and 1 to
    ''' SemFocus. Only the transfer account field passes 1 instead of 0 as ComFocus's last argument.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character's code goes through Numeros and the result replaces the keystroke.
        ' The date, transfer account and invoice fields share this same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed launch code in TBL_FINANCEIRO_CHEQUES_RECEBIDOS and either loads that
    ''' record or resets the form. Non-numeric text only resets the status to "Pronto.", and this
    ''' handler never cancels validation.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst_Valida_Codigo_Entidade As New ADODB.Recordset
                Dim Sql As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With Rst_Valida_Codigo_Entidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                    Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Valida_Codigo_Entidade, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado has to be set before Localizar runs, since the load is
                        ' keyed by it. The value comes from the database field, not from the text
                        ' box.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Call Localizar()
                    Else
                        ' Example: typing 125 with no matching CD_LANCAMENTO shows this warning,
                        ' which says the code is for searching only. Focus then returns only if
                        ' the field is enabled, and the code is blanked before Novo(0) resets the
                        ' form.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.",
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                Rst_Valida_Codigo_Entidade = Nothing
            End If
            ' This status line is reached on every path that does not throw, including non-numeric
            ' input.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only while txt_Codigo holds a number.
        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
        Variaveis.frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    ''' <summary>
    ''' Opens the movement detail window for the current check through Centra_Detalhamento, then
    ''' reloads the record with Localizar. The numeric test on lbl_Cod is repeated after that call,
    ''' so the reload runs only if the label still holds a number at that point.
    ''' </summary>
    Private Sub btn_Movimentacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Movimentacao.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Call Centra_Detalhamento(frm_Financeiro_Cheques_Recebidos_Movimentacao, 0)
        If IsNumeric(lbl_Cod.Text) Then
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        End If
    End Sub

    Private Sub txt_DtBaixa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtBaixa.GotFocus
        Call ComFocus(Me, txt_DtBaixa, "Data de Lançamento Contábil.", 0)
    End Sub

    Private Sub txt_DtBaixa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtBaixa.LostFocus
        Call SemFocus(Me, txt_DtBaixa, 1)
    End Sub

    Private Sub txt_DtBaixa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBaixa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank posting date is accepted and its error icon cleared. A non-blank one must pass
    ''' Format_Data, which receives the text box and its text; otherwise validation is cancelled and
    ''' focus stays.
    ''' </summary>
    Private Sub txt_DtBaixa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtBaixa.Validating
        Try
            If Trim(txt_DtBaixa.Text) <> "" Then
                If Not Format_Data(txt_DtBaixa, txt_DtBaixa.Text) Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The choice depends only on item position: index 0 disables the posting date, blanks it and
    ''' greys its background, and any other index enables it. Switching back to index 0 discards a
    ''' date already typed, and reordering the combo's items would invert this behaviour.
    ''' </summary>
    Private Sub cmb_Baixado_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Baixado.SelectedValueChanged
        If cmb_Baixado.SelectedIndex = 0 Then
            txt_DtBaixa.Enabled = False
            lab_DtBaixa.Enabled = False
            txt_DtBaixa.Text = ""
            txt_DtBaixa.BackColor = System.Drawing.SystemColors.ButtonFace
        Else
            txt_DtBaixa.Enabled = True
            lab_DtBaixa.Enabled = True
            txt_DtBaixa.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub txt_NrAgencia_DV_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAgencia_DV.GotFocus
        Call ComFocus(Me, txt_NrAgencia_DV, "Digito Verificador da Agência Bancária.", 0)
    End Sub

    Private Sub txt_NrAgencia_DV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAgencia_DV.LostFocus
        Call SemFocus(Me, txt_NrAgencia_DV, 1)
    End Sub

    Private Sub txt_NrAgencia_DV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAgencia_DV.KeyPress
        ' The agency, account and both check-digit fields filter keys through Letras with False
        ' rather than through Numeros, so they accept whatever Letras lets through.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrAgencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAgencia.GotFocus
        Call ComFocus(Me, txt_NrAgencia, "Número/Código Agência Bancária.", 0)
    End Sub

    Private Sub txt_NrAgencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAgencia.LostFocus
        Call SemFocus(Me, txt_NrAgencia, 1)
    End Sub

    Private Sub txt_NrAgencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAgencia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrConta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConta.GotFocus
        Call ComFocus(Me, txt_NrConta, "Número da Conta Corrente.", 0)
    End Sub

    Private Sub txt_NrConta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConta.LostFocus
        Call SemFocus(Me, txt_NrConta, 1)
    End Sub

    Private Sub txt_NrConta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrConta.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_NrConta_DV_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConta_DV.GotFocus
        Call ComFocus(Me, txt_NrConta_DV, "Digito Verificador da Conta Corrente.", 0)
    End Sub

    Private Sub txt_NrConta_DV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConta_DV.LostFocus
        Call SemFocus(Me, txt_NrConta_DV, 1)
    End Sub

    Private Sub txt_NrConta_DV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrConta_DV.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' These transfer account handlers are wired to txt_Conta_Corrente_Transferencia through
    ''' Handles, despite their shorter names.
    ''' </summary>
    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Transferencia.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente_Transferencia, "Código da Conta Corrente.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Transferencia.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Transferencia, 1)
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Transferencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Variaveis.Cd_Campo_Pesq opens the account search exactly
    ''' as the button does. The KeyEventArgs is passed on as the button's EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Transferencia.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the typed code is a transitory account (X_TRANSITORIA = 1) that the current user
    ''' may use, and shows its description in lbl_Conta_Corrente_Transferencia. An unknown numeric
    ''' code cancels validation. Blank or non-numeric text clears the label and the icon and lets
    ''' focus leave, so the field is optional.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Transferencia.Validating
        Try
            If txt_Conta_Corrente_Transferencia.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String
                Dim Rst_Conta_Corrente As New ADODB.Recordset
                With Rst_Conta_Corrente
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE " & _
                          "WHERE X_TRANSITORIA = 1 AND CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text
                    ' Codigo_Usuario 0 takes the outer Else branch, limited to the exact current
                    ' filial and empresa with no all-filiais exception. Any other user goes
                    ' through Usa_Controle_Conta_Corrente, which chooses between the view query
                    ' and an access-list join.
                    If Variaveis.Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' This reads (filial match or X_EXIBIR_TODAS_FILIAIS = 1) and empresa
                            ' match. An account flagged to show in all filiais passes whatever
                            ' its filial, but only in the current empresa.
                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                  "WHERE (X_TRANSITORIA = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text & ") " & _
                                  "AND (CD_FILIAL = " & Variaveis.Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                        Else
                            ' With access control on, a numeric Cod_Grupo_Usuario checks the
                            ' group's access list; otherwise the user's own list is checked. Both
                            ' still require the exact current filial and empresa. Example: in
                            ' group 3, typing 40 passes only if account 40 is transitory, granted
                            ' to group 3 and belongs to the current filial and empresa.
                            If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " & _
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                      "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " & _
                                      "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                      "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_TRANSITORIA = 1) " & _
                                      "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ") " & _
                                      "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text & ") " & _
                                      "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") " & _
                                      "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"

                            Else
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " & _
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                      "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " & _
                                      "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                      "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_TRANSITORIA = 1) " & _
                                      "AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ") " & _
                                      "AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text & ") " & _
                                      "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") " & _
                                      "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                              "WHERE (X_TRANSITORIA = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text & ") " & _
                              "AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If

                    ' Every query branch returns DS_CONTA_CORRENTE, the only column read below.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Conta_Corrente, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente_Transferencia.Text = Rst_Conta_Corrente.Fields("DS_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Conta_Corrente = Nothing
            Else
                ' Unlike the wallet field, an empty or non-numeric entry here raises no error
                ' message.
                lbl_Conta_Corrente_Transferencia.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub



    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Transferencia.Click
        Variaveis.frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        Call ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        Call SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Validates an 11-digit CPF or a 14-digit CNPJ after stripping formatting, and rewrites the
    ''' field with the mask when the number is valid. No failure sets e.Cancel, so an invalid number
    ''' only shows the icon. Because stripping runs first, validating an already masked value again
    ''' gives the same result.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_NrCNPJ.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            '***************************************************************
            '* RETIRA CARACTERES DE FORMATAÇÃO DO CAMPO                    *
            '* PARA VALIDAÇÃO DO SEU CONTEÚDO, CASO HAJA DANOS NO CONTEÚDA *
            '* NUMÉRICO SOMENTE                                            *
            '***************************************************************
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

            ' Only dots, slashes and hyphens are removed, so spaces or other characters still
            ' count toward the length and move it off 11 or 14. On a failed check the field keeps
            ' the stripped digits, not the user's original formatting.
            If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
            ElseIf Len(txt_NrCNPJ.Text) = 11 Then
                If CPF_Valido(txt_NrCNPJ.Text) Then
                    ' Example: 12345678901, if CPF_Valido accepts it, becomes 123.456.789-01.
                    txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & _
                                      Mid(txt_NrCNPJ.Text, 4, 3) & "." & _
                                      Mid(txt_NrCNPJ.Text, 7, 3) & "-" & _
                                      Mid(txt_NrCNPJ.Text, 10, 2)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, _
                                       "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                ' The CNPJ check comes from an external utility library. A valid 12345678901234
                ' would be rewritten as 12.345.678/9012-34.
                If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido((txt_NrCNPJ.Text)) Then
                    txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & _
                                      Mid(txt_NrCNPJ.Text, 3, 3) & "." & _
                                      Mid(txt_NrCNPJ.Text, 6, 3) & "/" & _
                                      Mid(txt_NrCNPJ.Text, 9, 4) & "-" & _
                                      Mid(txt_NrCNPJ.Text, 13, 2)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, _
                                       "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        ' Copying is delegated entirely to Copiar_Registro.
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Nota_Fiscal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nota_Fiscal.GotFocus
        Call ComFocus(Me, txt_Nota_Fiscal, "Número da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_Nota_Fiscal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nota_Fiscal.LostFocus
        Call SemFocus(Me, txt_Nota_Fiscal, 1)
    End Sub

    Private Sub txt_Nota_Fiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nota_Fiscal.KeyPress
        ' The invoice number uses the same Numeros key filter as txt_Codigo.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


End Class
