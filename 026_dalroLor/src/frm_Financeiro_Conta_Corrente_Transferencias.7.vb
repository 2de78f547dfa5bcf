' Drives the form that records a transfer between an outgoing and an incoming current account. It
' handles the entity, branch and account lookups through shared search forms, filters keystrokes
' and shows focus hints, checks the outgoing account against the database, and asks whether to
' save when the form closes or Enter is pressed in the notes box. Each search form learns which
' form opened it from Variaveis.frm_Nome. Validation errors go to the main form's shared
' ErrorProvider, and FormClosing checks that provider before the form may close. Operation code 7
' in txt_Operacao limits the outgoing account to rows flagged X_CONTA_ADIANTAMENTO_CLIENTE and
' adds that account's current balance to its label.
Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Rotinas "

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click

        ' The search form reads frm_Nome to know which form called it, so it must be set before
        ' Centra_Pesquisa opens the search.
        Variaveis.frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        ' The note and the operation check run only when the user actually picked an entity;
        ' cancelling the search leaves the form unchanged.
        If Variaveis.SelecionouRegistroPesquisa Then
            ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
            VerificarOperacao()
        End If

    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click

        ' The branch search runs the same way as the entity search, but nothing follows it here.
        Variaveis.frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

    End Sub

    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The unsaved-record prompt is shown only to users whose permission row allows
            ' changes, and only while btn_Editar is disabled.
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, which is the Yes/No/Cancel
                    ' button set, so the cases below test vbYes, vbNo and vbCancel; DefaultButton3
                    ' makes Cancel the default.
                    Select Case (MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title))
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            ' On No, the shared error marks are cleared first, so the
                            ' Verifica_ErrorProvider check below runs on an emptied provider.
                            frm_Principal.ErrorProvider.Clear()

                            ' The form disposes itself here only when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                [Dispose]()
                            End If
                        Case vbCancel
                            ' Cancel keeps the form open and skips the error-provider check below.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' This runs after Yes or No, and whenever the edit button is enabled, so a True
                ' result from Verifica_ErrorProvider blocks the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlTransferencia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlTransferencia.GotFocus
        ComFocus(Me, txt_VlTransferencia, "Valor do Lançamento de Transferência.", 0)
    End Sub

    Private Sub txt_VlTransferencia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTransferencia.KeyPress

        ' NumerosD receives the key's character code and the text already typed, and its returned
        ' code replaces the keystroke. This is how unwanted characters are filtered out of the
        ' amount.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlTransferencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlTransferencia.LostFocus

        SemFocus(Me, txt_VlTransferencia, 1)

    End Sub

    Private Sub txt_VlTransferencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTransferencia.Validating

        Try

            ' When the box holds the same text as txt_DescCampo, both formatting and error
            ' clearing are skipped.
            If txt_VlTransferencia.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            Provider_Erro(frm_Principal.ErrorProvider, txt_VlTransferencia, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        Try

            ' Enter is the only key that triggers the save and breakdown logic; other keys pass
            ' through to the text box.
            If e.KeyCode = Keys.Enter = True Then

                ' Suppressing the key keeps Enter from adding a line break to the notes.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod means the transfer has not been saved yet, so the user is
                ' asked to confirm a new entry.
                If IsNumeric(lbl_Cod.Text) = False Then

                    If MsgBox("Confirma Lançamento?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar(0)

                    ' If the user declined, or Gravar left the code non-numeric, the breakdown
                    ' step below is skipped.
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

                Else

                    ' For a saved record, the save prompt appears only with change permission and
                    ' while btn_Editar is disabled.
                    If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)

                End If

                ' The breakdown form opens only when the current company's
                ' X_DESDOBRA_PLANO_GERENCIAL_BAIXAS field reads as true.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_DESDOBRA_PLANO_GERENCIAL_BAIXAS", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = True Then

                    ' frm_Chamou tells the breakdown form which form opened it.
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus

        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus

        SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_Referente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Referente.GotFocus

        ComFocus(Me, txt_Referente, "Informações de Referência do Lançamento.", 0)

    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Referente.LostFocus

        Try
            SemFocus(Me, txt_Referente, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


#End Region

#Region "Validação "

    Private Sub txt_Conta_Corrente_Saida_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Saida.GotFocus

        ComFocus(Me, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída.", 1)

    End Sub

    Private Sub txt_Conta_Corrente_Saida_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Saida.LostFocus

        SemFocus(Me, txt_Conta_Corrente_Saida, 1)

    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Saida.KeyPress

        ' Each typed character passes through Letras with True, and whatever it returns replaces
        ' the keystroke.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Saida.KeyDown

        Try

            ' The key held in Cd_Campo_Pesq opens the same search as the lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Corrente_Saida_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Saida.Validating

        Try

            ' An empty code is flagged as required, but e.Cancel is not set, so focus may still
            ' leave the box.
            If txt_Conta_Corrente_Saida.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)

                ' The operation box's error is also cleared, since a new outgoing account starts a
                ' fresh check.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)

                ' When the box holds the same text as txt_DescCampo, the lookup is skipped and the
                ' errors just cleared stay cleared.
                If txt_Conta_Corrente_Saida.Text = txt_DescCampo Then Exit Sub

                Dim Cd_Entidade As String = "0"
                Dim Adiantamentos As String = "0"

                If IsNumeric(txt_Conta_Corrente_Saida.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Saída."
                    ' DoEvents repaints the status bar so the wait message appears before the
                    ' query blocks.
                    Application.DoEvents()

                    Dim TbPesquisa As New ADODB.Recordset
                    Dim Sql As String

                    With TbPesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' There are three query shapes. With no user code, or with access control off,
                    ' any active account of this company is accepted if it belongs to the current
                    ' branch or is shown on all branches. Otherwise the account must also be
                    ' granted to the user's group when Cod_Grupo_Usuario is numeric, or else to
                    ' the user directly.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then

                            Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                            "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                            "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {0}) AND (CD_FILIAL = {1} OR X_EXIBIR_TODAS_FILIAIS = 1) AND " &
                            "(CD_EMPRESA = {2})"
                            ' Literal_Conta_Corrente formats the code the same way regardless of
                            ' the user's locale, so the number reads correctly in the SQL text.
                            Sql = String.Format(Sql, Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), Codigo_Filial, Codigo_Empresa)
                        Else
                            If IsNumeric(Cod_Grupo_Usuario) Then

                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {0}) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {1}) AND " &
                                "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {2} OR " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {3}) "
                                Sql = String.Format(Sql, Cod_Grupo_Usuario, Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), Codigo_Filial, Codigo_Empresa)
                            Else

                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {0}) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {1}) AND " &
                                "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {2} OR " &
                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {3}) "
                                Sql = String.Format(Sql, Codigo_Usuario, Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), Codigo_Filial, Codigo_Empresa)
                            End If
                        End If
                    Else
                        Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                            "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                            "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {0}) AND (CD_FILIAL = {1} OR X_EXIBIR_TODAS_FILIAIS = 1) AND " &
                            "(CD_EMPRESA = {2})"
                        Sql = String.Format(Sql, Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), Codigo_Filial, Codigo_Empresa)
                    End If

                    ' CDbl throws on a blank or non-numeric operation code; the outer Catch then
                    ' reports the error and the account is left unvalidated.
                    If CDbl(txt_Operacao.Text) = 7 Then
                        ' The clause is appended last, so it narrows whichever of the three
                        ' queries was built above.
                        Sql += " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPesquisa, Sql)
                    Sql = String.Empty

                    Try

                    ' No matching row means the account is missing, inactive, on another branch or
                    ' company, or not granted to this user. Setting e.Cancel keeps focus in the
                    ' box.
                    If TbPesquisa.RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' The label is rebuilt from DS_CONTA_CORRENTE on every validation, so a
                        ' balance suffix added earlier is replaced, not repeated.
                        lbl_Conta_Corrente_Saida.Text = TbPesquisa.Fields.Item("DS_CONTA_CORRENTE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)

                        If CDbl(txt_Operacao.Text) = 7 Then
                            If IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                                Cd_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_ENTIDADE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), "", "")

                                ' An account tied to an entity shows that entity's
                                ' customer-advance balance. Any other account shows its own
                                ' balance, filtered by the current user and the account.
                                If CDbl(Cd_Entidade) > 0 Then
                                    Adiantamentos = Busca_Saldo_AdiantamentoCliente(Cd_Entidade)
                                    lbl_VlSaldo_Conta_Corrente_Saida.Text = Adiantamentos
                                    lbl_Conta_Corrente_Saida.Text = lbl_Conta_Corrente_Saida.Text + " - Saldo Atual: " + lbl_VlSaldo_Conta_Corrente_Saida.Text
                                Else
                                    lbl_VlSaldo_Conta_Corrente_Saida.Text = Busca_Saldo_Conta_Corrente("(CD_USUARIO = " & Codigo_Usuario & ") AND " +
                                    "(CD_CONTA_CORRENTE =" & Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text) & ")", txt_Conta_Corrente_Saida.Text)
                                    lbl_Conta_Corrente_Saida.Text = lbl_Conta_Corrente_Saida.Text + " - Saldo Atual: " + lbl_VlSaldo_Conta_Corrente_Saida.Text
                                End If

                            End If
                        End If
                    End If

                    Finally
                        ' The Finally block closes the recordset whether or not the label and
                        ' balance steps above throw.
                        Fechar_Recordset(TbPesquisa)
                        TbPesquisa = Nothing
                    End Try

                Else
                    If txt_Conta_Corrente_Saida.Text <> "" Then

                        ' The "_Saida" suffix tells the shared account search to fill the outgoing
                        ' box, not the incoming one.
                        Variaveis.frm_Nome = Me.Name & "_Saida"
                        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                        ' If the search returned no numeric code, the box and label are blanked
                        ' and the error mark cleared.
                        If Not IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                            txt_Conta_Corrente_Saida.Text = ""
                            lbl_Conta_Corrente_Saida.Text = ""

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        lbl_Conta_Corrente_Saida.Text = ""

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Saida_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Corrente_Saida.Click

        ' The button runs the same outgoing-account search as typing a non-numeric code.
        Variaveis.frm_Nome = Me.Name & "_Saida"
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Dim Cd_Entidade As String = "0"
        Dim Adiantamentos As String = "0"

        ' IsNumeric is checked before CDbl, so an empty operation code skips the balance step
        ' instead of throwing.
        If IsNumeric(txt_Operacao.Text) AndAlso CDbl(txt_Operacao.Text) = 7 Then
            If IsNumeric(txt_Conta_Corrente_Saida.Text) Then

                ' After a search the label may still carry the earlier balance. Cutting at the
                ' marker keeps clicks from stacking suffixes, for example turning "Caixa - Saldo
                ' Atual: 10" back into "Caixa".
                Dim Pos As Integer = lbl_Conta_Corrente_Saida.Text.IndexOf(" - Saldo Atual: ")
                If Pos >= 0 Then lbl_Conta_Corrente_Saida.Text = lbl_Conta_Corrente_Saida.Text.Substring(0, Pos)

                ' The entity lookup uses the same formatted account code as the validation query.
                Cd_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_ENTIDADE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text), "", "")

                If CDbl(Cd_Entidade) > 0 Then
                    Adiantamentos = Busca_Saldo_AdiantamentoCliente(Cd_Entidade)
                    lbl_VlSaldo_Conta_Corrente_Saida.Text = Adiantamentos
                    lbl_Conta_Corrente_Saida.Text = lbl_Conta_Corrente_Saida.Text + " - Saldo Atual: " + lbl_VlSaldo_Conta_Corrente_Saida.Text
                Else
                    lbl_VlSaldo_Conta_Corrente_Saida.Text = Busca_Saldo_Conta_Corrente("(CD_USUARIO = " & Codigo_Usuario & ") AND " +
                "(CD_CONTA_CORRENTE =" & Literal_Conta_Corrente(txt_Conta_Corrente_Saida.Text) & ")", txt_Conta_Corrente_Saida.Text)
                    lbl_Conta_Corrente_Saida.Text = lbl_Conta_Corrente_Saida.Text + " - Saldo Atual: " + lbl_VlSaldo_Conta_Corrente_Saida.Text
                End If

            End If
        End If

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.GotFocus

        ComFocus(Me, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Entrada.", 1)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.LostFocus

        SemFocus(Me, txt_Conta_Corrente_Entrada, 1)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Entrada.KeyPress

        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Entrada.KeyDown

        Try

            ' The key held in Cd_Campo_Pesq opens the incoming-account search, the same as
            ' clicking its button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Corrente_Entrada_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns account-code text into a number literal for SQL. CDbl parses the text in the current
    ''' culture, and "R" with InvariantCulture writes it back with a dot separator. For example,
    ''' "1,5" under a comma-decimal culture becomes "1.5", and "12" stays "12". Non-numeric text
    ''' makes CDbl throw, so callers check IsNumeric first or rely on their own Catch.
    ''' </summary>
    Private Function Literal_Conta_Corrente(Texto As String) As String
        Return CDbl(Texto).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
