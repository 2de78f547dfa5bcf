' Handles the keyboard, focus, validation and search-button events for the header fields of a
' quotation form: observations, supplier, request, carteira, payment form, freight and delivery
' term. Each lookup field follows the same chain. GotFocus and LostFocus call ComFocus and
' SemFocus, KeyPress filters the typed character, and the Cd_Campo_Pesq key reroutes to the
' field's search button. Validating then queries the shared connection CnBanco through an ADODB
' recordset, fills the matching label and sets or clears the icon on frm_Principal.ErrorProvider.
' Every search button assigns the shared frm_Nome before calling Centra_Pesquisa. Every handler
' that catches exceptions passes the message and its own method name to Trata_Erros.
Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On a plain Enter in the observations box, saves or offers to save the record, moves on, and
    ''' can open the items screen.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' A Control-modified key leaves the box untouched, so only an unmodified Return is
            ' intercepted.
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode <> Keys.Return Then Exit Sub
            ' Stops the Return from reaching the text box itself, since this handler consumes it.
            e.SuppressKeyPress = True
            ' A non-numeric lbl_Cod is taken as a record with no code yet, so Gravar(0) runs
            ' without asking. If lbl_Cod is still non-numeric afterwards, the handler stops there
            ' and the items prompt is skipped.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                ' For a record that already has a code, the save prompt appears only with the
                ' X_ALTERAR permission and while btn_Editar is disabled. The prompt defaults to
                ' No.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")
            ' The items prompt appears only while btn_Salvar is disabled. It also defaults to No
            ' (DefaultButton2).
            If btn_Salvar.Enabled = False Then
                If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' Calls the items button handler directly, passing this form and the
                    ' KeyEventArgs as its sender and EventArgs.
                    Call btn_Detalhamento_Itens_Click(Me, e)
                End If
            End If
        Catch ex As Exception
            ' Reflection supplies this method's name, so the error report shows which event failed
            ' without a hard-coded string.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        ' The text passed here is the hint shown while the supplier field has focus. The trailing
        ' 1 matches the flag SemFocus receives for this field.
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Passes the character through Letras rather than Numeros. The supplier field must accept
        ' non-numeric text because Validating opens a search for it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same search as the supplier button. The
            ' KeyEventArgs is handed over as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Fornecedor_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the supplier field in one of three ways. Numeric text is looked up in the database,
    ''' other non-empty text opens the search form, and empty text is flagged as required. No branch
    ''' sets e.Cancel, so focus can leave the field while its error icon is showing.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' Text equal to txt_DescCampo skips all checks and leaves the label and error icon as
            ' they are.
            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                ' Lets the status bar repaint with the wait message before the blocking query
                ' runs.
                Application.DoEvents()

                Dim TbFornecedor As New ADODB.Recordset : Dim Sql As String

                With TbFornecedor
                    .ActiveConnection = CnBanco
                    ' 3 is the ADO client-side cursor, which lets RecordCount below return the
                    ' real row count.
                    .CursorLocation = 3
                End With

                ' The typed number matches either the entity code or the unformatted CPF/CNPJ, so
                ' 12345678000190 finds a supplier by document as well as by code. Rows must be
                ' flagged as supplier and active. The filial filter text is appended directly
                ' after "X_ATIVO = 1", so any text it returns must start with its own space and
                ' operator.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " & _
                      "FROM DBO.SEL_ENTIDADES " & _
                      "WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1 " & _
                      "AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me)

                ' Sql is cleared as soon as the recordset is open, since the text is no longer
                ' needed.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFornecedor, Sql) : Sql = ""
                If TbFornecedor.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Rewrites the field with CD_ENTIDADE, so a search by CPF/CNPJ leaves the
                    ' supplier code in the box.
                    txt_Fornecedor.Text = TbFornecedor.Fields("CD_ENTIDADE").Value
                    ' NR_IE comes back as '' from the ISNULL in the query, so a supplier without
                    ' an IE still shows a complete label.
                    lbl_Fornecedor.Text = TbFornecedor.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TbFornecedor.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & TbFornecedor.Fields("NR_IE").Value & "  -  " & TbFornecedor.Fields("DS_CIDADE").Value & "/" & TbFornecedor.Fields("DS_UF").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)

                    ' Loads the supplier defaults only after a match. The button handler and the
                    ' search branch below follow the same rule.
                    Call Get_Dados_Padrao_Fornecedor()
                End If
                ' Closes the recordset and drops the reference on the found and not-found paths
                ' alike.
                TbFornecedor.Close() : TbFornecedor = Nothing
            ElseIf txt_Fornecedor.Text <> "" Then
                ' Same frm_Nome key as btn_Fornecedor_Click, so text typed here and the button
                ' both reach the search form identically.
                frm_Nome = Me.Name & "_Fornecedor"

                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                ' The field is re-read right after the search call. If it still is not numeric, no
                ' supplier code was filled in, so the text and label are cleared and the field is
                ' flagged as required.
                If IsNumeric(txt_Fornecedor.Text) = False Then
                    txt_Fornecedor.Text = "" : lbl_Fornecedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Get_Dados_Padrao_Fornecedor()
                End If
            Else
                ' An empty supplier field clears the label and shows the required message. The
                ' supplier is the only mandatory lookup in this file.
                lbl_Fornecedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the supplier search. Defaults are loaded only if the field holds a number once the
    ''' call returns.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Me.Name & "_Fornecedor"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

            If IsNumeric(txt_Fornecedor.Text) Then Call Get_Dados_Padrao_Fornecedor()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Solicitacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Solicitacao.GotFocus
        Call ComFocus(Me, txt_Solicitacao, "Código da Solicitação.", 1)
    End Sub

    Private Sub txt_Solicitacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Solicitacao.LostFocus
        Call SemFocus(Me, txt_Solicitacao, 1)
    End Sub

    Private Sub txt_Solicitacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Solicitacao.KeyPress
        ' Numeros receives the character code as an Integer, and its result is turned back into a
        ' Char, so any filtering or replacement happens on the numeric code. The carteira, payment
        ' and freight fields use the same pattern.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Solicitacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Solicitacao.KeyDown
        Try
            ' The search key in the request field calls the request button handler directly.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Solicitacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the request number and shows its requester. Unlike the supplier, an unknown number
    ''' sets e.Cancel, while empty or non-numeric text just clears the label and icon, which makes
    ''' this field optional.
    ''' </summary>
    Private Sub txt_Solicitacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Solicitacao.Validating
        Try
            If txt_Solicitacao.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Solicitacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Solicitação."
                Application.DoEvents()

                Dim TbCompras_Solicitacao As New ADODB.Recordset : Dim Sql As String

                With TbCompras_Solicitacao
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With
                ' Only DS_SOLICITANTE is read, and only to build the label text.
                Sql = "SELECT DS_SOLICITANTE FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = " & txt_Solicitacao.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCompras_Solicitacao, Sql) : Sql = ""
                If TbCompras_Solicitacao.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling validation keeps focus in the field until a valid request number
                    ' is entered or the field is emptied.
                    e.Cancel = True
                Else
                    lbl_Solicitacao.Text = "SOLICITANTE: " & TbCompras_Solicitacao.Fields("DS_SOLICITANTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbCompras_Solicitacao.Close() : TbCompras_Solicitacao = Nothing
            Else
                lbl_Solicitacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Solicitacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Solicitacao.Click
        Try
            ' Here frm_Nome is the bare form name, with no field suffix, unlike the other search
            ' buttons in this file.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Solicitacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the carteira and shows its description. Not found sets e.Cancel, and empty or
    ''' non-numeric text clears the label.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim TbCarteira As New ADODB.Recordset

                With TbCarteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Dim Sql As String
                ' The validarFiliaisCarteiraPagamento switch chooses between a filial-aware query
                ' built by ValidarFiliaisCarteira and the fixed query below. Both must return a
                ' DS_CARTEIRA column, because it is read further down.
                If validarFiliaisCarteiraPagamento Then
                    ' CInt runs only on this branch, after IsNumeric has accepted the text.
                    Sql = ValidarFiliaisCarteira(CInt(Me.txt_Carteira.Text), True, False)
                Else
                    ' Without the filial check, only active carteiras flagged X_SOMENTE_COMPRA = 1
                    ' are accepted.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCarteira, Sql) : Sql = ""
                If TbCarteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An unknown carteira keeps focus in the field.
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = TbCarteira.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbCarteira.Close() : TbCarteira = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            ' The "_Carteira" suffix on frm_Nome and the "frm_Carteira" argument pick what the
            ' generic frm_PesqPadrao search works on.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_FrPagto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the payment form the same way as the carteira. Not found sets e.Cancel, and empty
    ''' or non-numeric text clears the label and icon.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim TbForma_Pagamento As New ADODB.Recordset

                With TbForma_Pagamento
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Dim Sql As String
                If validarFiliaisCarteiraPagamento Then
                    ' The same switch as the carteira lookup, but ValidarFiliaisFormaPagamento
                    ' takes its two flags as False, True where the carteira call passed True,
                    ' False. The query it builds must expose DS_FORMA_PAGAMENTO.
                    Sql = ValidarFiliaisFormaPagamento(CInt(Me.txt_FrPagto.Text), False, True)
                Else
                    ' The fixed query again keeps only active, purchase-only entries.
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbForma_Pagamento, Sql) : Sql = ""
                If TbForma_Pagamento.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = TbForma_Pagamento.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbForma_Pagamento.Close() : TbForma_Pagamento = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            ' Shares frm_PesqPadrao with the carteira search and is told apart by the "_FrPagto"
            ' suffix and the "frm_Forma_Pagamento" argument.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Frete_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the freight code against TBL_FRETES. Not found sets e.Cancel, and empty text
    ''' clears the label.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim TbTipo_Frete As New ADODB.Recordset : Dim Sql As String

                With TbTipo_Frete
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With
                ' Unlike the carteira and payment lookups, this query has no active or
                ' purchase-only filter, so any existing freight code is accepted.
                Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTipo_Frete, Sql) : Sql = ""
                If TbTipo_Frete.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Frete.Text = TbTipo_Frete.Fields("DS_FRETE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and released before the handler leaves, on the found and
                ' not-found paths alike.
                TbTipo_Frete.Close()
                TbTipo_Frete = Nothing
            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            frm_Nome = Me.Name & "_Frete"

            ' The only search in this file that passes an empty string as the second argument to
            ' Centra_Pesquisa. Here only the "_Frete" suffix on frm_Nome sets it apart.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.GotFocus
        ' This is the only ComFocus call in this file whose last argument is 0 rather than 1.
        Call ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub

    Private Sub txt_PrEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.LostFocus
        ' SemFocus still gets 1 here, even though ComFocus for this field got 0.
        Call SemFocus(Me, txt_PrEntrega, 1)
    End Sub
End Class
