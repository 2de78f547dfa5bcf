' Handles the field-level events of a data-entry form for a financial settlement record, covering
' focus hints, keystroke filtering, lookup keys and validation. Each field's GotFocus calls
' ComFocus with a hint and a mode, and its LostFocus calls SemFocus, always with
' Alinhamento.Centro. KeyPress replaces every typed character with the one Numeros returns for its
' code. KeyDown opens a lookup when the key equals Variaveis.Cd_Campo_Pesq. Validating handlers
' query the shared connection ConexaoBd.CnBanco, fill the matching description label, and show or
' clear an icon on frm_Principal.ErrorProvider, setting e.Cancel to keep focus only when a lookup
' code or a date is rejected.
Imports System.ComponentModel

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus/SemFocus: 0 plain hint, 1 lookup hint / white back colour.
    Private Enum Alinhamento
        Esquerda = 0
        Centro = 1
    End Enum

    ''' <summary>
    ''' Validates the client code. Text equal to Variaveis.txt_DescCampo skips validation entirely.
    ''' Numeric text is resolved to a description by ObterDescricaoCliente, and an empty description
    ''' counts as no match: the error is shown, the text is selected and focus is held. On a match
    ''' the default data, the debit account and the duplicate-title check are run, in that order.
    ''' Non-numeric or empty text clears the label and shows a required error but does not cancel,
    ''' so focus can leave.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = Variaveis.txt_DescCampo Then Exit Sub
            If (IsNumeric(txt_Cliente.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                ' Pumps the message queue so the status bar repaints before the blocking lookup
                ' runs.
                Application.DoEvents()
                lbl_Cliente.Text = ObterDescricaoCliente()
                If lbl_Cliente.Text = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)

                    txt_Cliente.SelectAll()
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                    CarregarDadosPadroesCliente()
                    CarregarContaDebitoCliente()
                    VerificarTituloDuplicado()
                End If
            Else
                lbl_Cliente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            ' Any exception is reported with the handler name through Trata_Erros. e.Cancel is
            ' left unset, so focus moves on even though the lookup failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each keystroke is swapped for the character Numeros maps its code to, so what reaches
        ' the box is decided there and not by the raw key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        SemFocus(Me, txt_Codigo, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Looks up an existing record by the typed code, which serves only as a search key. When the
    ''' code exists it is copied into Variaveis.Codigo_Pesquisado before Localizar is called. When
    ''' it does not exist, the user is told, the box is refocused and emptied, and Novo(True) is
    ''' called. This handler never sets e.Cancel. Non-numeric text skips the query and only resets
    ''' the status bar.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If (IsNumeric(txt_Codigo.Text)) Then
                Dim rst_Codigo As New ADODB.Recordset, sSql As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                rst_Codigo.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives ADO an accurate RecordCount, which the check below
                ' depends on; a server-side forward-only cursor reports -1.
                rst_Codigo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The code is placed straight into the SQL text; the only check before it is the
                ' IsNumeric test above.
                sSql = String.Format("SELECT CD_ID FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS WHERE (CD_ID = {0})", txt_Codigo.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Codigo, sSql)
                sSql = String.Empty
                If rst_Codigo.RecordCount > 0 Then
                    Variaveis.Codigo_Pesquisado = rst_Codigo.Fields("CD_ID").Value
                    Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Novo(True)
                End If
                rst_Codigo.Close()
                rst_Codigo = Nothing
            End If
            ' Runs on every path that reaches the end of the Try block, including the non-numeric
            ' one, so the status always returns to "Pronto." unless an exception occurs.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Cta_Gerencial.GotFocus

        ComFocus(Me, txt_Cta_Gerencial, "Código da Conta Gerencial.", Alinhamento.Centro)

    End Sub

    Private Sub txt_Cta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Cta_Gerencial.LostFocus

        SemFocus(Me, txt_Cta_Gerencial, Alinhamento.Centro)

    End Sub

    Private Sub txt_Cta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cta_Gerencial.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then PesquisarContaGerencial()

    End Sub

    Private Sub txt_Cta_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cta_Gerencial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the managerial account against the current company. The query accepts only active
    ''' rows with X_TIPO = 0 that have at least one accounting account, credit or debit, filled in.
    ''' An empty result from retornarValorConsulta means no match, and focus is held. A match loads
    ''' that account's defaults.
    ''' </summary>
    Private Sub txt_Cta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cta_Gerencial.Validating
        Try
            If txt_Cta_Gerencial.Text = Variaveis.txt_DescCampo Then Exit Sub
            If (IsNumeric(txt_Cta_Gerencial.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                lbl_Cta_Gerencial.Text = retornarValorConsulta(Of String)($"SELECT DS_CONTA_GERENCIAL FROM TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {txt_Cta_Gerencial.Text} AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND (X_ATIVO = 1) AND (X_TIPO = 0) AND (CD_CONTA_CTB_CREDITO IS NOT NULL OR CD_CONTA_CTB_DEBITO IS NOT NULL)", "", False)
                If lbl_Cta_Gerencial.Text = String.Empty Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "Nenhuma Conta Gerencial com este Código", ErrorIconAlignment.MiddleLeft)
                    txt_Cta_Gerencial.SelectAll()
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    CarregarDadosPadroesContaGerencial()
                End If
            Else
                lbl_Cta_Gerencial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Credito.Text = ""
                txt_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                CarregarContaDebitoCliente()
            End If
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus

        ComFocus(Me, txt_Documento, "Número do Documento fiscal.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus

        SemFocus(Me, txt_Documento, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Sits outside a Try block. A blank document number shows a required error but never cancels.
    ''' The duplicate-title check runs after every validation, blank or not, except when the text
    ''' equals Variaveis.txt_DescCampo.
    ''' </summary>
    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Documento.Validating
        If txt_Documento.Text = Variaveis.txt_DescCampo Then Exit Sub
        If Trim(txt_Documento.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
        End If

        VerificarTituloDuplicado()
    End Sub

    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.GotFocus

        ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.LostFocus

        SemFocus(Me, txt_DtCompetencia, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Normalises the competence month to MM/YYYY. None of these errors sets e.Cancel, so an
    ''' invalid value can still be left behind.
    ''' </summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            ' The slash is removed before anything else, so when the entry is rejected the box
            ' keeps the unslashed digits; for example "13/2024" stays as "132024".
            Me.txt_DtCompetencia.Text = Me.txt_DtCompetencia.Text.Replace("/", "")
            If Trim(Me.txt_DtCompetencia.Text) <> "" Then
                ' Slashes are stripped first, so "03/2024" and "032024" reach the length checks
                ' alike. Only the first two digits are tested as a month, against the range 1 to
                ' 12. A one-character entry makes Substring throw, and non-digit text
                ' makes the Double conversion throw. Both are caught below and reported through
                ' Trata_Erros.
                Dim Mes As Double = CType(Me.txt_DtCompetencia.Text.Substring(0, 2), Double)
                ' The month is checked before the length, so "132024" reports an invalid month and
                ' not a format error.
                If Mes > 12 OrElse Mes < 1 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 4 Then
                    Me.txt_DtCompetencia.Text = $"{Me.txt_DtCompetencia.Text.Substring(0, 2)}/20{txt_DtCompetencia.Text.Substring(2, 2)}"
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 6 Then
                    Me.txt_DtCompetencia.Text = $"{Me.txt_DtCompetencia.Text.Substring(0, 2)}/{Me.txt_DtCompetencia.Text.Substring(2, 4)}"
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus

        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus

        SemFocus(Me, txt_DtEmissao, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' A truly empty box shows a required error and returns without cancelling. Otherwise
    ''' Format_Data receives both the box and its text, and focus is held only when it returns
    ''' False. Whitespace-only text passes the first test but fails the Trim test, so it gets
    ''' neither an error nor a cancel.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    txt_DtEmissao.SelectAll()
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus

        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus

        SemFocus(Me, txt_DtLancamento, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Follows the same rules as the emission date. Empty text gives a non-blocking required error,
    ''' and a False result from Format_Data selects the text and holds focus.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    txt_DtLancamento.SelectAll()
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus

        ComFocus(Me, txt_Filial, "Código da Filial.", Alinhamento.Centro)

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then PesquisarFilial()

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus

        SemFocus(Me, txt_Filial, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Validates the branch within the current company. Here the empty check comes before the
    ''' Variaveis.txt_DescCampo check, unlike most other fields. Empty text gives a required error
    ''' that does not block. A numeric code with no row selects the text and holds focus. A match
    ''' copies DS_FILIAL into the label.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If (IsNumeric(txt_Filial.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim rst_Filial As New ADODB.Recordset
                With rst_Filial
                    Dim sSql As String

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the client and managerial-account lookups, the branch and
                    ' payment-method lookups go through Abrir_RecordSet and close the recordset
                    ' themselves.
                    sSql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name(), 0, rst_Filial, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        txt_Filial.SelectAll()
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                rst_Filial = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", Alinhamento.Centro)
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then PesquisarFormaPagamento()

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Validates the payment method. An empty box also clears the label before returning, without
    ''' cancelling. A numeric code with no matching row holds focus. A match fills the label from
    ''' DS_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If (IsNumeric(txt_FrPagto.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rst_FrPagto As New ADODB.Recordset

                rst_FrPagto.ActiveConnection = ConexaoBd.CnBanco
                rst_FrPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sSql As String

                ' The flag chooses where the SQL comes from. When it is set,
                ' Funcoes.ValidarFiliaisFormaPagamento builds the query from the code as an
                ' integer. Otherwise the query accepts only active methods flagged X_SOMENTE_VENDA
                ' = 1. Either query must return a DS_FORMA_PAGAMENTO column, because the success
                ' branch reads it.
                If _validarFiliaisCarteiraFormaPagamento Then
                    sSql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                Else
                    sSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE " &
                        "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name(), 0, rst_FrPagto, sSql)
                sSql = String.Empty

                If rst_FrPagto.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    txt_FrPagto.SelectAll()
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = rst_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst_FrPagto.Close()
                rst_FrPagto = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus

        ComFocus(Me, txt_Moeda, "Código da Moeda.", Alinhamento.Esquerda)

    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then PesquisarMoeda()

    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus

        SemFocus(Me, txt_Moeda, Alinhamento.Centro)

    End Sub

    ''' <summary>
    ''' Validates the currency code against SEL_FINANCEIRO_MOEDAS, with no company filter. A numeric
    ''' code with no row holds focus. Non-numeric or empty text clears the label and the icon and
    ''' treats the field as optional.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If (IsNumeric(txt_Moeda.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim rst_Moeda As New ADODB.Recordset
                With rst_Moeda
                    Dim sSql As String

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name(), 0, rst_Moeda, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)

                        txt_Moeda.SelectAll()
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst_Moeda = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The exchange-rate reload runs after every branch, including a rejected code with
            ' e.Cancel set. It is skipped only by the Variaveis.txt_DescCampo early exit or an
            ' exception.
            CarregarValorCotacaoMoeda()
        Catch Ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus

        ComFocus(Me, txt_OBS, "Observações Gerais.", Alinhamento.Esquerda)

    End Sub

    ''' <summary>
    ''' Pressing Enter in the observations box asks whether to save. DefaultButton2 makes "No" the
    ''' default, so a second Enter declines, and Gravar runs only on an explicit Yes.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar()
            End If
        End If
    End Sub

End Class
