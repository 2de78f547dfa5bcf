' Lets the user enter or search for the codes of a payment form, portfolio, price table, carrier
' and redispatch carrier on the client form. Each typed code is checked against its database
' table, and the matching description is shown in a label beside the box. The same form can also
' generate accounting accounts for every entity flagged as client. Each code box follows one
' cycle: keystrokes pass through Numeros, the Cd_Campo_Pesq key opens a search form, and
' Validating runs a one-row ADODB query on the shared connection CnBanco. A failed validation sets
' the ErrorProvider icon and cancels the focus change, a successful one clears it, and every
' handler sends exceptions to Trata_Erros with its own method name.
Imports ADODB
Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Private Sub txt_Forma_Pagamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma_Pagamento.LostFocus

        ' When focus leaves the box, SemFocus receives the form, the box and the value 1, the same
        ' arguments the other code boxes pass.
        Call SemFocus(Me, txt_Forma_Pagamento, 1)

    End Sub

    Private Sub txt_Forma_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown

        Try
            ' Only the key held in Cd_Campo_Pesq reacts, and it runs the search button's handler
            ' directly. The KeyEventArgs can be passed where an EventArgs is expected because
            ' KeyEventArgs derives from EventArgs. Other keys fall through untouched.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Forma_Pagamento_Click(sender, e)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress

        ' The typed character's code goes through Numeros, and the character for the returned code
        ' replaces the keystroke. Handled is not set here, so the box receives whatever Numeros
        ' yields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Resolves the typed code to a description, with four outcomes. Text equal to txt_DescCampo is
    ''' left alone. Text that IsNumeric rejects, empty text included, clears the label and the
    ''' error. A code containing a non-digit, or with no active row, shows the error and keeps
    ''' focus. A code that is found fills lbl_Forma_Pagamento and clears the error.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating

        Try

            ' Text equal to txt_DescCampo skips every check, so neither the label nor the error
            ' icon changes.
            If txt_Forma_Pagamento.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' IsNumeric is False for empty text, so clearing the box falls to the Else branch,
            ' which blanks the label and the error instead of complaining.
            If IsNumeric(txt_Forma_Pagamento.Text) Then

                ' IsNumeric also accepts signs, decimal separators and exponents, so this pattern
                ' rejects anything that has a character outside 0-9 once trimmed. For example,
                ' "12" passes, while "-3" or "1e3" are numeric but fail here and get the not-found
                ' message. Text that passes holds only digits apart from leading or trailing
                ' spaces, and that text is what gets concatenated into the SQL below.
                If Trim(txt_Forma_Pagamento.Text) Like "*[!0-9]*" Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling Validating keeps focus in the box until the text passes or is
                    ' changed to something the Else branch accepts.
                    e.Cancel = True

                    Exit Sub

                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim ObjAdoRs As New Recordset
                Dim Instrucao_sql As String
                Dim ObjAdoRs1 As Recordset

                ' ObjAdoRs1 and ObjAdoRs refer to the same Recordset object. It is configured
                ' through ObjAdoRs1, handed to Abrir_RecordSet as ObjAdoRs and read back through
                ' ObjAdoRs1, so the reads depend on Abrir_RecordSet opening that same object.
                ObjAdoRs1 = ObjAdoRs
                With ObjAdoRs1
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count; with ADO
                    ' server-side cursors it can be -1, and then the zero test below would not
                    ' catch a missing code.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Only rows with X_ATIVO = 1 match, so the code of an inactive payment form is
                ' treated as not found.
                Instrucao_sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                "WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text &
                                " AND (X_ATIVO = 1)"

                ' The method name, the form name and 0 go to Abrir_RecordSet along with the SQL,
                ' and the recordset must be open on return for RecordCount and Fields to be read.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdoRs, Instrucao_sql)
                Instrucao_sql = String.Empty

                ' For example, code 7 with no active row gives RecordCount 0, the error text and a
                ' cancelled focus change, while an existing active code gives 1 and its
                ' description.
                If ObjAdoRs1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    ' On the not-found path this label is not touched, so a description from an
                    ' earlier valid code stays visible next to the error icon.
                    lbl_Forma_Pagamento.Text = ObjAdoRs1.Fields("DS_FORMA_PAGAMENTO").Value

                    ' An empty message clears the error icon left by an earlier failed attempt.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)

                End If

                ObjAdoRs1.Close()
                ObjAdoRs = Nothing
                ObjAdoRs1 = Nothing

            Else

                ' Non-numeric text, empty text included, blanks the description and clears the
                ' error without querying or cancelling.
                lbl_Forma_Pagamento.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome is written before the shared frm_PesqPadrao search opens: the suffix "_FrPagto" is
    ''' appended to this form's name and "frm_Forma_Pagamento" is passed as the second argument.
    ''' These two values are what set this search apart from the portfolio search, which opens the
    ''' same form.
    ''' </summary>
    Private Sub btn_Forma_Pagamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Forma_Pagamento.Click

        Try

            frm_Nome = Me.Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        ' Gaining focus passes a hint text for the field to ComFocus, together with the form, the
        ' box and 1, and losing focus calls SemFocus with the same 1.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Carteira_Click(sender, e)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Follows the same steps as the payment-form validation, but against TBL_FINANCEIRO_CARTEIRA
    ''' and lbl_Carteira.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            If txt_Carteira.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Carteira.Text) Then
                ' The non-digit check, the error, the cancel and the exit are chained on one line
                ' with colons. All of them run only when the If is true, because a single-line If
                ' treats every colon-separated statement as part of its Then branch.
                If Trim(txt_Carteira.Text) Like "*[!0-9]*" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim ObjAdoRs As New Recordset
                Dim Instrucao_sql As String
                Dim ObjAdoRs1 As Recordset

                ObjAdoRs1 = ObjAdoRs
                With ObjAdoRs1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Only portfolios with X_ATIVO = 1 count as found, so an inactive code gets the
                ' not-found message.
                Instrucao_sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                                "WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                                " AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdoRs, Instrucao_sql)
                Instrucao_sql = String.Empty

                If ObjAdoRs1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Carteira.Text = ObjAdoRs1.Fields("DS_CARTEIRA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ObjAdoRs1.Close()
                ObjAdoRs = Nothing
                ObjAdoRs1 = Nothing

            Else

                lbl_Carteira.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try

            ' Opens frm_PesqPadrao like the payment-form button, but puts "_Carteira" in frm_Nome
            ' and passes "frm_Carteira" as the second argument.
            frm_Nome = Me.Name & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus

        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)

    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus

        Call SemFocus(Me, txt_Tabela_Preco, 1)

    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Tabela_Preco_Click(sender, e)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the price-table code against TBL_TABELA_PRECOS. Apart from the table, the columns
    ''' and the label, it follows the payment-form validation step by step, including the
    ''' single-line non-digit check.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try

            If txt_Tabela_Preco.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Tabela_Preco.Text) Then
                If Trim(txt_Tabela_Preco.Text) Like "*[!0-9]*" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim ObjAdoRs As New Recordset
                Dim Instrucao_sql As String
                Dim ObjAdoRs1 As Recordset

                ObjAdoRs1 = ObjAdoRs
                With ObjAdoRs1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' X_ATIVO is tested here without parentheses and the text ends in a trailing
                ' space, but the filter applies the same active-only rule as the other lookups.
                Instrucao_sql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS " &
                                "WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdoRs, Instrucao_sql)
                Instrucao_sql = String.Empty

                If ObjAdoRs1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Tabela_Preco.Text = ObjAdoRs1.Fields("DS_TABELA_PRECO").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

                End If

                ObjAdoRs1.Close()
                ObjAdoRs = Nothing
                ObjAdoRs1 = Nothing

            Else

                lbl_Tabela_Preco.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' This search uses its own form, frm_PesqTabela_Preco. frm_Nome is set to the bare
            ' form name and the second argument is empty, unlike the other buttons, which add a
            ' suffix.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus

        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)

    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus

        Call SemFocus(Me, txt_Transportador, 1)

    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Transportador_Click(sender, e)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Carrier validation accepts only TBL_ENTIDADES rows flagged X_TRANSPORTADOR = 1 instead of
    ''' using an active flag, and narrows them further with the filial filter.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating

        Try

            If txt_Transportador.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Transportador.Text) Then
                If Trim(txt_Transportador.Text) Like "*[!0-9]*" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim ObjAdoRs As New Recordset
                Dim Instrucao_sql As String
                Dim ObjAdoRs1 As Recordset

                ObjAdoRs1 = ObjAdoRs
                With ObjAdoRs1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Get_Filtro_Entidade_Filial(Me) is appended directly after "X_TRANSPORTADOR = 1"
                ' with no space or AND in between. Whatever it returns must therefore supply its
                ' own leading separator, or be empty, for the statement to stay valid. CD_ENTIDADE
                ' is selected, but only DS_ENTIDADE is read.
                Instrucao_sql = "SELECT CD_ENTIDADE, DS_ENTIDADE " &
                                "FROM DBO.TBL_ENTIDADES " &
                                "WHERE CD_ENTIDADE = " & txt_Transportador.Text &
                                " AND X_TRANSPORTADOR = 1" &
                                Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdoRs, Instrucao_sql)
                Instrucao_sql = String.Empty

                If ObjAdoRs1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Transportador.Text = ObjAdoRs1.Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

                End If

                ObjAdoRs1.Close()
                ObjAdoRs = Nothing
                ObjAdoRs1 = Nothing

            Else

                lbl_Transportador.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click

        Try

            ' Both carrier buttons open frm_PesqEntidades. The "_Transportador" suffix in frm_Nome
            ' and "frm_Transportador" as the second argument distinguish this call from the
            ' redispatch one.
            frm_Nome = Me.Name & "_Transportador"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The redispatch carrier box uses the same focus, key and lookup wiring as the carrier box,
    ''' with lbl_Transportador_Redespacho as its description label.
    ''' </summary>
    Private Sub txt_Transportador_Redespacho_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.GotFocus

        Call ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador Redespacho.", 1)

    End Sub

    Private Sub txt_Transportador_Redespacho_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.LostFocus

        Call SemFocus(Me, txt_Transportador_Redespacho, 1)

    End Sub

    Private Sub txt_Transportador_Redespacho_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Transportador_Redespacho_Click(sender, e)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_Redespacho_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Transportador_Redespacho_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador_Redespacho.Validating

        Try

            If txt_Transportador_Redespacho.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                If Trim(txt_Transportador_Redespacho.Text) Like "*[!0-9]*" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim ObjAdoRs As New Recordset
                Dim Instrucao_sql As String
                Dim ObjAdoRs1 As Recordset

                ObjAdoRs1 = ObjAdoRs
                With ObjAdoRs1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' This query uses the same entity table and carrier flag as the carrier lookup but
                ' appends no filial filter, so any entity code flagged as a carrier is accepted
                ' here.
                Instrucao_sql = "SELECT CD_ENTIDADE, DS_ENTIDADE " &
                                "FROM DBO.TBL_ENTIDADES " &
                                "WHERE CD_ENTIDADE = " & txt_Transportador_Redespacho.Text &
                                " AND X_TRANSPORTADOR = 1"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdoRs, Instrucao_sql)
                Instrucao_sql = String.Empty

                If ObjAdoRs1.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Transportador_Redespacho.Text = ObjAdoRs1.Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)

                End If

                ObjAdoRs1.Close()
                ObjAdoRs = Nothing
                ObjAdoRs1 = Nothing

            Else

                lbl_Transportador_Redespacho.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Transportador_Redespacho_Click(sender As Object, e As EventArgs) Handles btn_Transportador_Redespacho.Click

        Try

            ' The "_Transportador_Redespacho" suffix and the second argument are what separate
            ' this call from the carrier search on the same frm_PesqEntidades.
            frm_Nome = Me.Name & "_Transportador_Redespacho"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador_Redespacho", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A number that is blank after Trim shows the error icon but does not set e.Cancel, so focus
    ''' can still move on. Any other text runs Formata_Campos before the error is cleared.
    ''' </summary>
    Private Sub txt_Numero_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Numero.Validating

        Try

            If Trim(txt_Numero.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "O Número não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Formata_Campos()

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' After the user confirms, creates client and supplier accounting accounts for every entity
    ''' with X_CLIENTE = 1.
    ''' </summary>
    Private Sub btn_Gerar_Contas_Clientes_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Contas_Clientes.Click

        ' ObjAdo is declared before Try and set to Nothing so the Catch block can pass it to
        ' Fechar_Recordset even when the failure happens before the Recordset is created.
        Dim ObjAdo As Recordset = Nothing

        Try

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels and only an
            ' explicit Yes continues.
            If MsgBox("Confirma Geração de Contas Contábeis : ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contas."
            Application.DoEvents()

            ObjAdo = New Recordset

            With ObjAdo
                .ActiveConnection = CnBanco
                ' A client-side cursor makes the RecordCount test below reflect the actual number
                ' of client rows.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Instrucao_Sql As String = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE " &
                            "FROM DBO.TBL_ENTIDADES WHERE X_CLIENTE = 1"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjAdo, Instrucao_Sql)
            Instrucao_Sql = String.Empty

            ' With zero clients the loop is skipped, but the recordset is still closed and the
            ' status is set to "Pronto.".
            If ObjAdo.RecordCount > 0 Then

                Do While Not ObjAdo.EOF

                    ' X_Criar_Conta_Contabil_Plano_Todas_Empresas picks the variant for each row.
                    ' When it is False, both calls receive Codigo_Empresa and a final True; when
                    ' it is True, the _Todas_Empresas calls run without a company code. Either
                    ' way, each entity gets a client account call followed by a supplier account
                    ' call, both with the same NR_CPFCNPJ, DS_ENTIDADE and CD_ENTIDADE.
                    If Not X_Criar_Conta_Contabil_Plano_Todas_Empresas Then

                        ' An exception from any of these calls ends the loop at the current row
                        ' and jumps to the Catch block. Rows processed before it are not
                        ' revisited.
                        Call Gera_Conta_CTB_Clientes(ObjAdo.Fields("NR_CPFCNPJ").Value, ObjAdo.Fields("DS_ENTIDADE").Value, False, ObjAdo.Fields("CD_ENTIDADE").Value, Codigo_Empresa, "", True)

                        Call Gera_Conta_CTB_Fornecedor(ObjAdo.Fields("NR_CPFCNPJ").Value, ObjAdo.Fields("DS_ENTIDADE").Value, False, ObjAdo.Fields("CD_ENTIDADE").Value, Codigo_Empresa, "", True)

                    Else

                        Call Gera_Conta_CTB_Clientes_Todas_Empresas(ObjAdo.Fields("NR_CPFCNPJ").Value, ObjAdo.Fields("DS_ENTIDADE").Value, False, ObjAdo.Fields("CD_ENTIDADE").Value, "")

                        Call Gera_Conta_CTB_Fornecedor_Todas_Empresas(ObjAdo.Fields("NR_CPFCNPJ").Value, ObjAdo.Fields("DS_ENTIDADE").Value, False, ObjAdo.Fields("CD_ENTIDADE").Value, "")

                    End If

                    ' MoveNext is the only step that advances the cursor; without it the loop
                    ' would repeat the first row until EOF, which would never come.
                    ObjAdo.MoveNext()

                Loop

            End If

            ObjAdo.Close()
            ObjAdo = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Ex As Exception

            ' Fechar_Recordset receives ObjAdo in whatever state the failure left it: Nothing if
            ' the exception came before creation, otherwise the created recordset, open or not.
            Fechar_Recordset(ObjAdo)

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
