' Handles the three optional fields of a renegotiation: a new wallet, a new payment form and the
' current account. Each field is a code box paired with a description label. Typing in the wallet
' and payment-form boxes goes through Numeros, and the search key acts as a click on the matching
' button. Validating looks the code up in one of two ways: through the branch-aware SQL builders
' when validarFiliaisCarteiraPagamento is set, or through a plain query on active rows otherwise.
' A match fills the label; no match cancels the focus change and shows an error icon. The search
' buttons set Ds_Campo_Origem and frm_nome before opening their search form, and the wallet and
' payment-form buttons read the pick back through SelecionouRegistroPesquisa and
' Codigo_Pesquisado.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

#Region "Nova Carteira, Forma de Pagamento e Conta Corrente da Renegociação"

    ''' <summary>
    ''' One handler serves both code boxes: the typed character is replaced by whatever Numeros
    ''' returns for its code, so Numeros alone decides which keys reach the box.
    ''' </summary>
    Private Sub txtCarteiraRenegociacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteiraRenegociacao.KeyPress, txtFormaPagamentoRenegociacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key behaves as a click on the wallet button; the KeyEventArgs is passed on as the
    ''' EventArgs the click handler expects.
    ''' </summary>
    Private Sub txtCarteiraRenegociacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraRenegociacao.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnCarteiraRenegociacao_Click(sender, e)
    End Sub

    Private Sub txtFormaPagamentoRenegociacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamentoRenegociacao.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnFormaPagamentoRenegociacao_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The new wallet is optional: blank keeps the wallet of the original titles and shows the
    ''' prompt again; a code must be an active wallet (of the branch, when the setting asks so).
    ''' </summary>
    Private Sub txtCarteiraRenegociacao_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraRenegociacao.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped and the label and error
            ' icon stay as they were.
            If txtCarteiraRenegociacao.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, blank included, takes the Else branch. A numeric text too large
            ' for Long makes CLng raise, which lands in the Catch with e.Cancel left False.
            If IsNumeric(txtCarteiraRenegociacao.Text) Then
                Dim Rs As ADODB.Recordset
                ' With the branch setting on, the SQL comes from ValidarFiliaisCarteira and is
                ' opened on CnBanco with a client-side cursor. Otherwise a parameterised query
                ' accepts only active wallets. Both queries must return DS_CARTEIRA, because the
                ' code below reads it either way.
                If validarFiliaisCarteiraPagamento Then
                    Rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rs, ValidarFiliaisCarteira(txtCarteiraRenegociacao.Text, False, False))
                Else
                    Rs = Executar_Consulta("SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ? AND X_ATIVO = 1", CLng(txtCarteiraRenegociacao.Text))
                End If
                ' No row means the code is unknown or inactive; e.Cancel keeps focus in the box
                ' until it is corrected or cleared.
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraRenegociacao, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblCarteiraRenegociacao.Text = Rs.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraRenegociacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both outcomes, but an exception raised earlier skips
                ' this line.
                Rs.Close()
            Else
                ' A non-numeric entry puts the prompt back in the label and clears any error, so
                ' the original title's wallet stays in effect.
                lblCarteiraRenegociacao.Text = "[Informar Nova Carteira - caso queira alterar em relação ao título original]"
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraRenegociacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the wallet: ValidarFiliaisFormaPagamento is called with True as its second flag
    ''' (the wallet call passes False), and the description column is DS_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txtFormaPagamentoRenegociacao_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoRenegociacao.Validating
        Try
            If txtFormaPagamentoRenegociacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtFormaPagamentoRenegociacao.Text) Then
                Dim Rs As ADODB.Recordset
                If validarFiliaisCarteiraPagamento Then
                    Rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                    ' Abrir_RecordSet fills Rs in place, so Rs must already carry the connection
                    ' and cursor location set on the line above.
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rs, ValidarFiliaisFormaPagamento(txtFormaPagamentoRenegociacao.Text, True, False))
                Else
                    Rs = Executar_Consulta("SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND X_ATIVO = 1", CLng(txtFormaPagamentoRenegociacao.Text))
                End If
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoRenegociacao, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblFormaPagamentoRenegociacao.Text = Rs.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoRenegociacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rs.Close()
            Else
                lblFormaPagamentoRenegociacao.Text = "[Informar Nova Forma de Pagamento - caso queira alterar em relação ao título original]"
                Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoRenegociacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The account the original titles are settled in, looked up as ObterContaCorrenteFilial does.
    ''' </summary>
    Private Sub txtContaCorrenteRenegociacao_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrenteRenegociacao.Validating
        ' Only the prompt text is skipped. Any other text, blank included, goes to
        ' BuscaNomePesquisaSecundaria with the account table and its description and key columns.
        ' This handler never sets e.Cancel.
        If txtContaCorrenteRenegociacao.Text = txt_DescCampo Then Exit Sub
        BuscaNomePesquisaSecundaria(txtContaCorrenteRenegociacao.Text, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteRenegociacao, txtContaCorrenteRenegociacao, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", False, False)
    End Sub

    Private Sub btnCarteiraRenegociacao_Click(sender As Object, e As EventArgs) Handles btnCarteiraRenegociacao.Click
        Try
            ' Ds_Campo_Origem and frm_nome are set before Centra_Pesquisa. The search opens
            ' frm_PesqPadrao with "frm_Carteira", and frm_nome gets the "_Carteira" suffix.
            Ds_Campo_Origem = "Carteira_Renegociacao"
            frm_nome = Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
            ' Only a confirmed pick is resolved: Codigo_Pesquisado is written to the box and its
            ' description to the label.
            If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lblCarteiraRenegociacao, txtCarteiraRenegociacao, "DS_CARTEIRA", "CD_CARTEIRA", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFormaPagamentoRenegociacao_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoRenegociacao.Click
        Try
            ' Same sequence as the wallet, with its own Ds_Campo_Origem value and the "_FrPagto"
            ' suffix on frm_nome.
            Ds_Campo_Origem = "FrPgto_Renegociacao"
            frm_nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoRenegociacao, txtFormaPagamentoRenegociacao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The account search fills this field when Ds_Campo_Origem says so (frm_PesqFinanceiro_Conta_Corrente).
    ''' </summary>
    Private Sub btnContaCorrenteRenegociacao_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteRenegociacao.Click
        Try
            ' Unlike the other two buttons, frm_nome is the bare form name and nothing is read
            ' back after Centra_Pesquisa returns.
            Ds_Campo_Origem = "Conta_Corrente_Renegociacao"
            frm_nome = Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
