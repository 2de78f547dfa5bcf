' Handles input on the filter fields of the frm_Rel_Materiais form. Most code fields follow one
' path: GotFocus and LostFocus call ComFocus and SemFocus, and KeyPress replaces each typed
' character with the result of Numeros or Letras. Pressing the key held in Cd_Campo_Pesq forwards
' to the field's lookup button. Validating runs a query on the shared CnBanco connection, which
' fills the companion label on a match or flags the field and cancels the focus change on a miss.
' Each lookup button assigns the shared frm_Nome before calling Centra_Pesquisa with the search
' form to open.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the supplier search from the keyboard when the pressed key equals Cd_Campo_Pesq.
    ''' KeyEventArgs derives from EventArgs, so it can be handed to the click handler unchanged.
    ''' </summary>
    Private Sub txt_Fornecedor_Principal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor_Principal.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Fornecedor_Principal_Click(sender, e)

            End If

        Catch ex As System.Exception

            ' The message sent to Trata_Erros is the exception text, a newline, then "Natureza do
            ' Evento: " and the running method's name, for example
            ' "txt_Fornecedor_Principal_KeyDown". Catching here keeps the exception from leaving
            ' the event handler.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves a typed supplier entry. Numeric text is looked up as either an entity code or a
    ''' cleaned CPF/CNPJ. Other non-empty text opens the supplier search, and empty text clears the
    ''' label and the field's error.
    ''' </summary>
    Private Sub txt_Fornecedor_Principal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor_Principal.Validating

        Try

            ' When the text equals txt_DescCampo, the handler returns without a query, leaving the
            ' label and error state as they were.
            If txt_Fornecedor_Principal.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Fornecedor_Principal.Text) = True Then

                ' DoEvents on the next line lets the status text repaint before the query blocks
                ' the UI thread. These handlers do not restore the status text afterwards.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."

                Application.DoEvents()

                Dim MyRs As Recordset = New Recordset
                Dim Sql As String

                With MyRs

                    .ActiveConnection = CnBanco
                    ' 3 is adUseClient. A client-side cursor makes RecordCount return the real row
                    ' count, which the zero test below relies on.
                    .CursorLocation = 3

                    ' The same text is compared with CD_ENTIDADE and with
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ), so either a code or a document
                    ' number finds the row. X_FORNECEDOR = 1 limits matches to suppliers. ISNULL
                    ' turns a missing NR_IE into an empty string, so the label concatenation below
                    ' does not meet a DBNull.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES " &
                          "WHERE (CD_ENTIDADE = " & txt_Fornecedor_Principal.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor_Principal.Text & "') AND X_FORNECEDOR = 1"

                    ' Abrir_RecordSet receives the handler name and Me.Name along with the
                    ' recordset and SQL.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRs, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling Validating keeps focus in the text box until the entry
                        ' matches or changes.
                        e.Cancel = True

                    Else

                        ' Overwrites the user's text with the entity code. If a CPF/CNPJ was
                        ' typed, the box ends up holding the matching CD_ENTIDADE instead.
                        txt_Fornecedor_Principal.Text = .Fields("CD_ENTIDADE").Value

                        ' Builds a label such as "NAME  CNPJ: 123  INSC. ESTADUAL: 456  -
                        ' CITY/UF" from the first returned row.
                        lbl_Fornecedor_Principal.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        ' The same Provider_Erro call is made with an empty message on success,
                        ' unlike the miss branch.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                MyRs = Nothing

            Else

                If txt_Fornecedor_Principal.Text <> "" Then

                    ' Mid(Me.Name, 1, 17) takes the first 17 characters. For "frm_Rel_Materiais",
                    ' which is exactly 17 long, frm_Nome becomes "frm_Rel_Materiais_Fornecedor".
                    frm_Nome = Mid(Me.Name, 1, 17) & "_Fornecedor"

                    ' This is the same call the supplier button makes, so non-numeric text routes
                    ' to the search form rather than to an error.
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                Else

                    lbl_Fornecedor_Principal.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome is assigned before Centra_Pesquisa is called, so it already holds this form's name
    ''' plus "_Fornecedor" when the search form is opened.
    ''' </summary>
    Private Sub btn_Fornecedor_Principal_Click(sender As Object, ByVal e As System.EventArgs) Handles btn_Fornecedor_Principal.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17) & "_Fornecedor"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The character is converted to its integer code, passed through Numeros, and the returned
        ' code is turned back into a char. Whatever Numeros returns becomes the key the text box
        ' receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_FrPagto_Click(sender, e)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves a payment method code into its description. Non-numeric text, including empty text,
    ''' simply clears the label and error without opening the search.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                Application.DoEvents()

                Dim MyRs As Recordset = New Recordset
                Dim Sql As String

                With MyRs

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The flag validarFiliaisCarteiraPagamento chooses between SQL built by
                    ' ValidarFiliaisFormaPagamento and a fixed query limited to active methods.
                    ' Either result must expose DS_FORMA_PAGAMENTO for the label below.
                    If validarFiliaisCarteiraPagamento Then
                        ' CInt is safe to reach here only because IsNumeric already passed. A
                        ' numeric text outside Integer range would throw and land in the Catch,
                        ' leaving e.Cancel unset.
                        Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRs, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Takes the description from the first row. RecordCount > 0 guarantees
                        ' that row exists.
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                MyRs = Nothing

            Else

                lbl_FrPagto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try

            ' Yields "frm_Rel_Materiais_FrPagto" for this form's name, and opens the standard
            ' search form keyed by "frm_Forma_Pagamento".
            frm_Nome = Mid(Me.Name, 1, 17) & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Corredor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Corredor.GotFocus
        ' The four location fields (Corredor, Estante, Box, Lado) pass 0 as ComFocus's last
        ' argument, while most numeric code fields pass 1. SemFocus always receives 1.
        Call ComFocus(Me, txt_Corredor, "Corredor do Produto.", 0)
    End Sub

    Private Sub txt_Corredor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Corredor.LostFocus
        Call SemFocus(Me, txt_Corredor, 1)
    End Sub

    Private Sub txt_Corredor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Corredor.KeyPress
        ' Each location field replaces the typed character with Letras(e.KeyChar, False) rather
        ' than the Numeros filter the code fields use.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Estante_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Estante.GotFocus
        Call ComFocus(Me, txt_Estante, "Estante do Produto.", 0)
    End Sub

    Private Sub txt_Estante_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Estante.LostFocus
        Call SemFocus(Me, txt_Estante, 1)
    End Sub

    Private Sub txt_Estante_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Estante.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Box_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Box.GotFocus
        Call ComFocus(Me, txt_Box, "Box Utilizado.", 0)
    End Sub

    Private Sub txt_Box_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Box.LostFocus
        Call SemFocus(Me, txt_Box, 1)
    End Sub

    Private Sub txt_Box_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Box.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Lado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lado.GotFocus
        Call ComFocus(Me, txt_Lado, "Lado Utilizado.", 0)
    End Sub

    Private Sub txt_Lado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lado.LostFocus
        Call SemFocus(Me, txt_Lado, 1)
    End Sub

    Private Sub txt_Lado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lado.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus

        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)

    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus

        Call SemFocus(Me, txt_Centro_Custo, 1)

    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Centro_Custo_Click(sender, e)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves a cost centre code. The query is additionally limited to the current Codigo_Empresa
    ''' and to active rows, so a code valid only for another company reports "Nenhum Registro com
    ''' este Código.".
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Centro_Custo.Validating

        Try

            If txt_Centro_Custo.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Centro_Custo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."

                Application.DoEvents()

                Dim MyRs As Recordset = New Recordset
                Dim Sql As String

                With MyRs

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Codigo_Empresa is concatenated directly into the WHERE clause next to the
                    ' typed code.
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
                          "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRs, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                MyRs = Nothing

            Else

                lbl_Centro_Custo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Centro_Custo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Centro_Custo.Click

        Try

            ' Unlike the supplier and payment buttons, frm_Nome gets no suffix here: it is just
            ' the first 17 characters of the form name.
            frm_Nome = Mid(Me.Name, 1, 17)

            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Ordem_Servico.GotFocus

        Call ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)

    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Ordem_Servico.LostFocus

        Call SemFocus(Me, txt_Ordem_Servico, 1)

    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Servico.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Ordem_Servico_Click(sender, e)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up a service order by CD_ORDEM and shows the order's client name. CD_CLIENTE is
    ''' selected but only DS_CLIENTE is displayed.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ordem_Servico.Validating

        Try

            If txt_Ordem_Servico.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Ordem_Servico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."

                Application.DoEvents()

                Dim MyRs As Recordset = New Recordset
                Dim Sql As String

                With MyRs

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' No active-flag or company filter applies here, so any order with that code
                    ' matches.
                    Sql = "SELECT CD_CLIENTE, DS_CLIENTE FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & txt_Ordem_Servico.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRs, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                MyRs = Nothing

            Else

                lbl_Ordem_Servico.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Servico.Click

        Try

            ' frm_Nome is the bare 17-character form name, the same value the cost centre and
            ' production order buttons use.
            frm_Nome = Mid(Me.Name, 1, 17)

            Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Ordem_Producao_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Producao.GotFocus

        Call ComFocus(Me, txt_Ordem_Producao, "Código da Ordem de Produção.", 1)

    End Sub

    Private Sub txt_Ordem_Producao_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Producao.LostFocus

        Call SemFocus(Me, txt_Ordem_Producao, 1)

    End Sub

    Private Sub txt_Ordem_Producao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Producao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Ordem_Producao_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Ordem_Producao.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Ordem_Producao_Click(sender, e)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up a production order by its CD_ENTRADA column and shows DS_ENTIDADE in the label. The
    ''' flow is otherwise the same as the other code validators.
    ''' </summary>
    Private Sub txt_Ordem_Producao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Ordem_Producao.Validating

        Try

            If txt_Ordem_Producao.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Ordem_Producao.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."

                Application.DoEvents()

                Dim MyRs As Recordset = New Recordset

                With MyRs

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Sql is declared inside the With block here, but it is used the same way as
                    ' in the other validators.
                    Dim Sql As String = "SELECT DS_ENTIDADE FROM DBO.SEL_ORDEM_PRODUCAO WHERE CD_ENTRADA = " & txt_Ordem_Producao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRs, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' On a match, only the label is filled. The typed code is left as entered.
                        lbl_Ordem_Producao.Text = .Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                MyRs = Nothing

            Else

                lbl_Ordem_Producao.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ordem_Producao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ordem_Producao.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Call Centra_Pesquisa(frm_PesqOrdem_Producao, "frm_Ordem_Producao", False, False)

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The stock location field has focus handlers but no KeyPress filter in this file, so every
    ''' typed character is accepted.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque.GotFocus

        Call ComFocus(Me, txt_Localizacao_Estoque, "Localização Livre no Estoque.", 0)

    End Sub

    Private Sub txt_Localizacao_Estoque_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque.LostFocus

        Call SemFocus(Me, txt_Localizacao_Estoque, 1)

    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ' The Almoxarifado field passes 0 to ComFocus, like the free-text fields, even though its
        ' KeyPress uses the numeric filter.
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Forwards the search key to btn_Almoxarifado_Click, following the same pattern as the
            ' other code fields.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Applies the same Numeros character filter as the other numeric code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

End Class
