' Event handlers for the integration configuration form, covering the general integration fields,
' the Federais, Estaduais, Municipais, Sindicais, GPS and FGTS groups, the payment-method fields
' and payroll. Each search button hands one text box and its matching label to
' PesquisarFormaPagamento or PesquisarCarteira. Each code field's handler passes its text, a table
' name, the label, the text box, a description column, a code column, a filter and two flags to
' BuscaNomePesquisaSecundaria. In the tax and payroll groups, the handler then calls ValidarCampos
' on the whole group box. The general fields report errors through the main form's shared
' ErrorProvider, using Provider_Erro.
Imports System.ComponentModel
Imports dalroLor.FuncoesPraticagem

Partial Public Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

#Region "Eventos"

#Region "Parametrizacao de Integração"

    ''' <summary>
    ''' Each lookup button passes its own text box and label pair to the search routine, so the
    ''' chosen code and its description end up side by side on the same field.
    ''' </summary>
    Private Sub btnContaReceberFormaPagamentoPadrao_Click(sender As Object, e As EventArgs) Handles btnContaReceberFormaPagamentoPadrao.Click
        PesquisarFormaPagamento(txtContaReceberFormaPagamentoPadrao, lblContaReceberFormaPagamentoPadrao)
    End Sub

    ''' <summary>
    ''' This follows the same pattern as the payment-method buttons but uses the carteira search.
    ''' When adding a button, keep the text box and label of one field together, or the result
    ''' appears next to the wrong field.
    ''' </summary>
    Private Sub btnContaReceberCarteiraPadrao_Click(sender As Object, e As EventArgs) Handles btnContaReceberCarteiraPadrao.Click
        PesquisarCarteira(txtContaReceberCarteiraPadrao, lblContaReceberCarteiraPadrao)
    End Sub

    Private Sub btnFormaPagamentoCartaoCredito_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoCartaoCredito.Click
        PesquisarFormaPagamento(txtFormaPagamentoCartaoCredito, lblFormaPagamentoCartaoCredito)
    End Sub

    Private Sub btnFormaPagamentoCartaoDebito_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoCartaoDebito.Click
        PesquisarFormaPagamento(txtFormaPagamentoCartaoDebito, lblFormaPagamentoCartaoDebito)
    End Sub

    Private Sub btnFormaPagamentoValeAlimentacao_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoValeAlimentacao.Click
        PesquisarFormaPagamento(txtFormaPagamentoValeAlimentacao, lblFormaPagamentoValeAlimentacao)
    End Sub

    Private Sub btnFormaPagamentoValeRefeicao_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoValeRefeicao.Click
        PesquisarFormaPagamento(txtFormaPagamentoValeRefeicao, lblFormaPagamentoValeRefeicao)
    End Sub

    ''' <summary>
    ''' The Handles clause binds this to brnFormaPagamentoValePresente, and that name must match the
    ''' control as it is declared on the form.
    ''' </summary>
    Private Sub brnFormaPagamentoValePresente_Click(sender As Object, e As EventArgs) Handles brnFormaPagamentoValePresente.Click
        PesquisarFormaPagamento(txtFormaPagamentoValePresente, lblFormaPagamentoValePresente)
    End Sub

    Private Sub btnFormaPagamentoValeCombustivel_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoValeCombustivel.Click
        PesquisarFormaPagamento(txtFormaPagamentoValeCombustivel, lblFormaPagamentoValeCombustivel)
    End Sub

    Private Sub btnFormaPagamentoLancamentos_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoLancamentos.Click
        PesquisarFormaPagamento(txtFormaPagamentoLancamentos, lblFormaPagamentoLancamentos)
    End Sub

    ''' <summary>
    ''' The connection code is checked against TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO through
    ''' DS_CONEXAO and CD_CONEXAO, with an empty filter expression.
    ''' </summary>
    Private Sub txtGeraisConexaoIntegracao_Validating(sender As Object, e As CancelEventArgs) Handles txtGeraisConexaoIntegracao.Validating
        BuscaNomePesquisaSecundaria(txtGeraisConexaoIntegracao.Text, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", lblGeraisConexaoIntegracao, txtGeraisConexaoIntegracao, "DS_CONEXAO", "CD_CONEXAO", "", True, False)

        ' This test runs after the lookup call, which received the text box itself, so it reads
        ' the box as that call left it. Empty text shows Campo obrigatório, and any other text
        ' clears the icon with an empty message. e.Cancel is never set, so focus can still leave
        ' the field.
        If txtGeraisConexaoIntegracao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtGeraisConexaoIntegracao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtGeraisConexaoIntegracao, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtGeraisPeriodoCicloIntegracao_Validating(sender As Object, e As CancelEventArgs) Handles txtGeraisPeriodoCicloIntegracao.Validating
        ' lMensagem stays empty when the text is blank or holds an accepted period. Passing an
        ' empty message to Provider_Erro clears the icon.
        Dim lMensagem As String = ""

        If txtGeraisPeriodoCicloIntegracao.Text <> "" Then
            ' The 0.5 limit pairs with the message's 30 seconds, so the period is in minutes. For
            ' example, 0.25 is rejected and 1 passes. The text is read by Decimal.TryParse with
            ' the current culture, and non-numeric text gets its own message.
            Dim lPeriodo As Decimal
            If Not Decimal.TryParse(txtGeraisPeriodoCicloIntegracao.Text, lPeriodo) Then
                lMensagem = "Valor inválido"
            ElseIf lPeriodo < 0.5 Then
                lMensagem = "O período não deve ser menor que 30 segundos"
            End If
        End If

        ' This first call already shows the parse or range message, and the block below decides
        ' which icon is finally shown.
        Provider_Erro(frm_Principal.ErrorProvider, txtGeraisPeriodoCicloIntegracao, lMensagem, ErrorIconAlignment.MiddleLeft)

        ' For blank text, lMensagem is still empty, so the call above cleared the icon and this
        ' branch replaces it with Campo obrigatório. For text such as abc, the else branch repeats
        ' Valor inválido. The event is never cancelled, so an invalid period does not keep focus.
        If txtGeraisPeriodoCicloIntegracao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtGeraisPeriodoCicloIntegracao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtGeraisPeriodoCicloIntegracao, lMensagem, ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text skips the check entirely and leaves any existing error icon
    ''' unchanged. Unlike the other general fields, a blank hour therefore gets no Campo obrigatório
    ''' message.
    ''' </summary>
    Private Sub txtGeraisHoraIntegracaoDiaria_Validating(sender As Object, e As CancelEventArgs) Handles txtGeraisHoraIntegracaoDiaria.Validating
        If Trim(txtGeraisHoraIntegracaoDiaria.Text) <> "" Then
            ' Format_Hora receives both the box and its text. When it does not return True,
            ' e.Cancel keeps focus in the box, and Exit Sub skips the clearing call. Only a
            ' successful check clears the icon.
            If Not Format_Hora(txtGeraisHoraIntegracaoDiaria, txtGeraisHoraIntegracaoDiaria.Text) = True Then
                e.Cancel = True
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtGeraisHoraIntegracaoDiaria, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

#Region "Tributos Impostos"

#Region "Federais"

    ''' <summary>
    ''' Entity lookups add the filter X_FORNECEDOR = 1 to TBL_ENTIDADES, so only rows with that flag
    ''' can resolve. The forma de pagamento and carteira lookups pass an empty filter instead.
    ''' </summary>
    Private Sub txtFederaisEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFederaisEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtFederaisEntidadePadrao.Text, "TBL_ENTIDADES", lblFederaisEntidadePadrao, txtFederaisEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ' ValidarCampos receives every control in the group box, not just this field. The group is
        ' re-evaluated whenever any one of its three fields is validated, and each call in this
        ' file passes Nothing as the second argument.
        ValidarCampos(gbxFederais.Controls, Nothing)
    End Sub

    ''' <summary>
    ''' This uses the same lookup-then-revalidate order as the entity field, against
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO by DS_FORMA_PAGAMENTO and CD_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txtFederaisFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFederaisFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFederaisFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFederaisFormaPagamentoPadrao, txtFederaisFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(gbxFederais.Controls, Nothing)
    End Sub

    ''' <summary>
    ''' The carteira lookup uses TBL_FINANCEIRO_CARTEIRA through DS_CARTEIRA and CD_CARTEIRA, then
    ''' re-evaluates gbxFederais like its two siblings.
    ''' </summary>
    Private Sub txtFederaisCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFederaisCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFederaisCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblFederaisCarteiraPadrao, txtFederaisCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(gbxFederais.Controls, Nothing)
    End Sub

#End Region

#Region "Estaduais"

    ''' <summary>
    ''' The Handles clause, not the method name, decides which control raises this event, and here
    ''' that control is txtEstaduaisEntidadePadrao.
    ''' </summary>
    Private Sub txtEstatuaisEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtEstaduaisEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtEstaduaisEntidadePadrao.Text, "TBL_ENTIDADES", lblEstaduaisEntidadePadrao, txtEstaduaisEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ' Validating any Estaduais field re-evaluates every control in gbxEstaduais.
        ValidarCampos(gbxEstaduais.Controls, Nothing)
    End Sub

    Private Sub txtEstaduaisFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtEstaduaisFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtEstaduaisFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblEstaduaisFormaPagamentoPadrao, txtEstaduaisFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(gbxEstaduais.Controls, Nothing)
    End Sub

    Private Sub txtEstaduaisCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtEstaduaisCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtEstaduaisCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblEstaduaisCarteiraPadrao, txtEstaduaisCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(gbxEstaduais.Controls, Nothing)
    End Sub

#End Region

#Region "Municipais"

    ''' <summary>
    ''' The Municipais handlers repeat the Federais trio, with their own labels and gbxMunicipais as
    ''' the group passed to ValidarCampos.
    ''' </summary>
    Private Sub txtMunicipaisEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtMunicipaisEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtMunicipaisEntidadePadrao.Text, "TBL_ENTIDADES", lblMunicipaisEntidadePadrao, txtMunicipaisEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ValidarCampos(gbxMunicipais.Controls, Nothing)
    End Sub

    Private Sub txtMunicipaisFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtMunicipaisFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtMunicipaisFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblMunicipaisFormaPagamentoPadrao, txtMunicipaisFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(gbxMunicipais.Controls, Nothing)
    End Sub

    Private Sub txtMunicipaisCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtMunicipaisCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtMunicipaisCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblMunicipaisCarteiraPadrao, txtMunicipaisCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(gbxMunicipais.Controls, Nothing)
    End Sub

#End Region

#Region "Sindicais"

    ''' <summary>
    ''' The Sindicais handlers refer to txtSinciaisEntidadePadrao, lblSinciaisEntidadePadrao and
    ''' GbxSindicais exactly as those controls are named on the form.
    ''' </summary>
    Private Sub txtSinciaisEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtSinciaisEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtSinciaisEntidadePadrao.Text, "TBL_ENTIDADES", lblSinciaisEntidadePadrao, txtSinciaisEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ValidarCampos(GbxSindicais.Controls, Nothing)
    End Sub

    Private Sub txtSindicaisFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtSindicaisFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtSindicaisFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblSindicaisFormaPagamentoPadrao, txtSindicaisFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(GbxSindicais.Controls, Nothing)
    End Sub

    Private Sub txtSindicaisCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtSindicaisCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtSindicaisCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblSindicaisCarteiraPadrao, txtSindicaisCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(GbxSindicais.Controls, Nothing)
    End Sub

#End Region

#Region "GPS"

    ''' <summary>
    ''' The GPS handlers repeat the same three lookups and re-evaluate gbxGps after each one.
    ''' </summary>
    Private Sub txtGpsEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtGpsEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtGpsEntidadePadrao.Text, "TBL_ENTIDADES", lblGpsEntidadePadrao, txtGpsEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ValidarCampos(gbxGps.Controls, Nothing)
    End Sub

    Private Sub txtGpsFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtGpsFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtGpsFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblGpsFormaPagamentoPadrao, txtGpsFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(gbxGps.Controls, Nothing)
    End Sub

    Private Sub txtGpsCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtGpsCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtGpsCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblGpsCarteiraPadrao, txtGpsCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(gbxGps.Controls, Nothing)
    End Sub

#End Region

#Region "FGTS"

    ''' <summary>
    ''' The FGTS handlers sit in two regions: this entity handler here, and the forma de pagamento
    ''' and carteira handlers further down. All three re-evaluate gbxFgts.
    ''' </summary>
    Private Sub txtFgtsEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFgtsEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtFgtsEntidadePadrao.Text, "TBL_ENTIDADES", lblFgtsEntidadePadrao, txtFgtsEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ValidarCampos(gbxFgts.Controls, Nothing)
    End Sub

#End Region

#Region "Meios de Pagamento"

    ''' <summary>
    ''' Here the eighth argument, which is True in the tax handlers, follows the card-grouping
    ''' combo. It is True only while the item at index 1 is selected, and False for index 0 or for
    ''' no selection (-1). These payment handlers never call ValidarCampos.
    ''' </summary>
    Private Sub txtFormaPagamentoCartaoCredito_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoCartaoCredito.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoCartaoCredito.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoCartaoCredito, txtFormaPagamentoCartaoCredito, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    ''' <summary>
    ''' This handler is attached to TextChanged rather than Validating, so the lookup runs on every
    ''' change to the text, including each keystroke and any text set from code.
    ''' </summary>
    Private Sub txtFormaPagamentoCartaoDebito_TextChanged(sender As Object, e As EventArgs) Handles txtFormaPagamentoCartaoDebito.TextChanged
        BuscaNomePesquisaSecundaria(txtFormaPagamentoCartaoDebito.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoCartaoDebito, txtFormaPagamentoCartaoDebito, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    ''' <summary>
    ''' This uses the same lookup as the card fields, with the flag again taken from
    ''' cmbAgruparDuplicatasCartao at index 1.
    ''' </summary>
    Private Sub txtFormaPagamentoValeAlimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoValeAlimentacao.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoValeAlimentacao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoValeAlimentacao, txtFormaPagamentoValeAlimentacao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    Private Sub txtFormaPagamentoValeRefeicao_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoValeRefeicao.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoValeRefeicao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoValeRefeicao, txtFormaPagamentoValeRefeicao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    Private Sub txtFormaPagamentoValePresente_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoValePresente.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoValePresente.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoValePresente, txtFormaPagamentoValePresente, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    Private Sub txtFormaPagamentoValeCombustivel_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoValeCombustivel.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoValeCombustivel.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoValeCombustivel, txtFormaPagamentoValeCombustivel, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbAgruparDuplicatasCartao.SelectedIndex = 1, False)
    End Sub

    ''' <summary>
    ''' The Lancamentos field takes its eighth argument from cmbImportarLancamentos at index 1
    ''' instead of the card-grouping combo.
    ''' </summary>
    Private Sub txtFormaPagamentoLancamentos_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoLancamentos.Validating
        BuscaNomePesquisaSecundaria(txtFormaPagamentoLancamentos.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoLancamentos, txtFormaPagamentoLancamentos, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", cmbImportarLancamentos.SelectedIndex = 1, False)
    End Sub

#End Region

#Region "FGTS"

    ''' <summary>
    ''' This continues the FGTS group: a lookup in TBL_FINANCEIRO_FORMAS_PAGAMENTO with no filter,
    ''' then re-evaluation of gbxFgts.
    ''' </summary>
    Private Sub txtFgtsFormaPagamentoPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFgtsFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFgtsFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFgtsFormaPagamentoPadrao, txtFgtsFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        ValidarCampos(gbxFgts.Controls, Nothing)
    End Sub

    ''' <summary>
    ''' This is the last FGTS field. After its carteira lookup, the same gbxFgts check runs again.
    ''' </summary>
    Private Sub txtFgtsCarteiraPadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFgtsCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFgtsCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblFgtsCarteiraPadrao, txtFgtsCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        ValidarCampos(gbxFgts.Controls, Nothing)
    End Sub

#End Region
#End Region


#Region "Folha de Pagamento"

    ''' <summary>
    ''' Payroll handles only an entity field here. It uses the same X_FORNECEDOR = 1 filter as the
    ''' tax groups and re-evaluates gbxFolhaPagamento.
    ''' </summary>
    Private Sub txtFolhaPagamentoEntidadePadrao_Validating(sender As Object, e As CancelEventArgs) Handles txtFolhaPagamentoEntidadePadrao.Validating
        BuscaNomePesquisaSecundaria(txtFolhaPagamentoEntidadePadrao.Text, "TBL_ENTIDADES", lblFolhaPagamentoEntidadePadrao, txtFolhaPagamentoEntidadePadrao, "DS_ENTIDADE", "CD_ENTIDADE", "X_FORNECEDOR = 1", True, False)
        ValidarCampos(gbxFolhaPagamento.Controls, Nothing)
    End Sub

#End Region

#End Region

#End Region

End Class
