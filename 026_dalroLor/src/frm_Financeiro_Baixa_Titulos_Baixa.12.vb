' Field-level event handlers for a form that records an amount received or paid against a
' financial title: received value, variation, discount, receipt date and currency code. Each box
' pairs ComFocus on entry with SemFocus on exit, filters typed keys through Numeros or NumerosD,
' and, where its Validating handler runs, ends by calling Formata_Campos. The received-value check
' reads interest and fine from the current row of
' frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber, scales the interest by the share of the
' balance being received, and shows the amount in foreign currency when a rate is present. The
' currency check and its lookup button branch on the first two characters of lab_Origem ("CR" or
' "CP") and may require a cheque through a separate form, clearing the currency if none is
' entered. Messages go to frm_Principal.ErrorProvider through Provider_Erro, and exceptions are
' passed to Trata_Erros.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds txt_VlJuros and txt_VlMulta from the selected grid row each time the received value
    ''' is validated, so a manually changed amount never keeps interest from an earlier pass.
    ''' </summary>
    Private Sub txt_VlRecebido_Validating(sender As Object, e As CancelEventArgs)
        Try
            ' When the box still holds the value kept in Variaveis.txt_DescCampo, nothing is
            ' recalculated or formatted.
            If txt_VlRecebido.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The text is converted to a number for this comparison; non-numeric text raises an
            ' exception, which the Catch block hands to Trata_Erros.
            If txt_VlRecebido.Text > 0 Then
                Dim Percentual As String = ""
                ' Only receivables ("CR") take interest and fine from the grid; "CP" leaves
                ' txt_VlJuros and txt_VlMulta as they are.
                Select Case Mid(lab_Origem.Text, 1, 2)
                    Case "CR" ' CONTAS A RECEBER
                        '--------------------------------------------------------------------------------
                        '   ROTINA PARA ZERAR OS VALORES DE JUROS E MULTA CASO O VALOR RECEBIDO SEJA
                        '   MANUALMENTE ALTERADO
                        '   POIS O CALCULO ESTARA INCORRETO NA EVENTUAL HIPOTESE DA DIFERENCA ENTRE 
                        '   O VALOR TOTAL DE JUROS ACUMULADOS E O PERCENTUAL DA BAIXA, SEJA SUPERIOR 
                        '   AO VALOR DE UMA PARCELA.
                        '--------------------------------------------------------------------------------
                        If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = True Or
                           frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = True Then

                            ' Both are zeroed when either monthly column is visible; otherwise
                            ' txt_VlMulta keeps its current value unless a later branch sets it.
                            txt_VlJuros.Text = 0
                            txt_VlMulta.Text = 0
                        End If
                        '--------------------------------------------------------------------------------

                        txt_VlJuros.Text = 0

                        ' The visible monthly interest column takes priority; otherwise the
                        ' calculated settlement interest is added only when it is positive.
                        If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = True Then
                            ' += on the text box adds numerically because one operand is a Double,
                            ' and the sum is written back as text.
                            txt_VlJuros.Text += CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value)
                        Else
                            If CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                txt_VlJuros.Text += CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value)
                            End If
                        End If

                        ' With X_Gerar_Multa_Separado the fine goes into its own box; otherwise it
                        ' is added into interest, so one total is later scaled by the received
                        ' share.
                        If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = True Then
                            If X_Gerar_Multa_Separado = True Then
                                txt_VlMulta.Text = CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                            Else
                                txt_VlJuros.Text += CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                            End If

                        Else
                            ' The calculated fine is used only when it is positive, so a zero or
                            ' negative value leaves the fine box untouched.
                            If CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                If X_Gerar_Multa_Separado = True Then
                                    txt_VlMulta.Text = CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value)
                                Else
                                    txt_VlJuros.Text += CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value)
                                End If

                            End If
                        End If

                    ' Payables make no grid-based adjustment here.
                    Case "CP"

                End Select
                ' Interest is charged in proportion to the part of the balance being received;
                ' e.g. balance 1000, received 250 gives 25, so interest 40 becomes 40 * 0.25 = 10.
                If txt_VlJuros.Text > 0 Then
                    ' A zero balance makes the division infinite; the percentage then falls to 0
                    ' and the interest is left unscaled.
                    If Double.IsInfinity(txt_VlRecebido.Text / ed_VlSaldo.Text * 100) = True Then
                        Percentual = 0
                    Else
                        Percentual = txt_VlRecebido.Text / ed_VlSaldo.Text * 100
                    End If

                    If IsNumeric(Percentual) = False Then Percentual = 0

                    ' A percentage of 0 skips the multiplication, so interest stays at its full
                    ' value rather than being wiped out.
                    If Percentual > 0 Then txt_VlJuros.Text *= (Percentual / 100)
                End If

                ' An empty or zero rate hides the foreign-currency label; the comparison with 0
                ' comes after OrElse, so empty text is never converted.
                If txt_VlCotacao.Text = "" OrElse txt_VlCotacao.Text = 0 Then
                    lbl_Info_Cotacao.Text = ""
                    lbl_Info_Cotacao.Visible = False
                Else
                    ' Foreign amount is received divided by the rate, rounded to two places away
                    ' from zero; e.g. 525 at 5.25 shows 100.00.
                    Dim _total As Decimal = (txt_VlRecebido.Text / txt_VlCotacao.Text)
                    lbl_Info_Cotacao.Text = "Valor em moeda estrangeira: " & CStr(Decimal.Round(_total, 2, MidpointRounding.AwayFromZero)) & " "
                    lbl_Info_Cotacao.Visible = True
                    Call BuscarVariacaoMoeda()

                End If
                ' A positive amount clears the error icon; a zero or negative one sets a message,
                ' but e.Cancel is not set, so focus can still leave the box.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "Valor Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs in both branches, after every recalculation above.
            Call Formata_Campos()

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlVariacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlVariacao.GotFocus
        Call ComFocus(Me, txt_VlVariacao, "Valor da Variação.", 0)
    End Sub

    Private Sub txt_VlVariacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlVariacao.KeyPress
        ' The typed key is replaced by the character code NumerosD returns, given the current text
        ' of the focused control.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlVariacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlVariacao.LostFocus
        Call SemFocus(Me, txt_VlVariacao, 1)

    End Sub

    Private Sub txt_VlVariacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlVariacao.Validating
        Try
            ' Skipped when the box holds the Variaveis.txt_DescCampo value; otherwise only the
            ' shared formatting runs.
            If txt_VlVariacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Same key filtering through NumerosD as the variation box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)

    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Discount percentage is derived from the received value; e.g. discount 50 on 1000
            ' received gives 5. It is updated only when both boxes hold numbers.
            If IsNumeric(txt_VlDesconto.Text) = True AndAlso IsNumeric(txt_VlRecebido.Text) = True Then
                txt_PrDesconto.Text = txt_VlDesconto.Text / txt_VlRecebido.Text * 100
            End If

            Call Formata_Campos()

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.GotFocus
        Call ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.LostFocus
        Call SemFocus(Me, txt_DtRecebimento, 1)

    End Sub

    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        ' Dates use the Numeros filter, which receives only the key code, not the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtRecebimento_Validating(sender As Object, e As CancelEventArgs)
        Try
            ' Both branches pass the text to Format_Data; a False result cancels validation so
            ' focus stays on the date box.
            If Trim(txt_DtRecebimento.Text) <> "" Then
                If Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) = False Then e.Cancel = True : Exit Sub
            Else
                If Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) = False Then e.Cancel = True : Exit Sub
            End If


        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)

    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The key code held in Variaveis.Cd_Campo_Pesq opens the same currency search as the
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Currency codes use the same Numeros key filter as the date box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Looks up the typed currency, shows its description and, depending on origin, may require a
    ''' cheque before the currency is kept.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Dim Ado As Recordset = Nothing
        Try

            Dim sSql As String

            ' An empty code shows the error and clears the description, but validation is not
            ' cancelled.
            If txt_Moeda.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código do Moeda é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Moeda.Text = ""
                Exit Sub
            End If

            ' DoEvents lets the status bar repaint before the lookups run.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotação."
            Application.DoEvents()

            sSql = ""
            ' This exit comes after the status text has been set, so that text stays as it is.
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The rate lookup runs before the numeric check, so it also receives non-numeric
            ' codes.
            Call BuscarCotacaoMoeda(txt_Moeda.Text)

            ' The code is concatenated into the SQL text, so only text that IsNumeric accepts
            ' reaches the query.
            If IsNumeric(txt_Moeda.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Ado = New ADODB.Recordset
                With Ado
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows read.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT DS_MOEDA, X_CHEQUE, X_ABRIR_CHEQUE_CONTAS_APAGAR FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ado, sSql)
                    sSql = String.Empty

                    ' An unknown code cancels validation, keeping focus on the box until a valid
                    ' code is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Receivables decide from the X_CHEQUE column already read into this
                        ' recordset; payables ask Busca_Campo_Tabela for
                        ' X_ABRIR_CHEQUE_CONTAS_APAGAR.
                        Select Case Mid(lab_Origem.Text, 1, 2)
                            Case "CR" ' CONTAS A RECEBER
                                ' A cheque is requested only when no cheque number is filled in
                                ' yet.
                                If Trim(txt_NrCheque.Text) = "" Then
                                    If .Fields("X_CHEQUE").Value = True Then
                                        MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        ' frm_Nome is set to this form's name before the modal
                                        ' cheque form opens.
                                        frm_Nome = Name
                                        Call CentraMDIFilho_Modal(frm_Financeiro_Cheques_Recebidos)

                                        ' Still no cheque number after the modal form closes: the
                                        ' currency and its description are cleared and the error
                                        ' set, without cancelling validation.
                                        If Trim(txt_NrCheque.Text) = "" Then
                                            txt_Moeda.Text = ""
                                            lbl_Moeda.Text = ""
                                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        End If
                                    End If
                                End If
                            Case "CP"
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Moeda."
                                ' VERIFICACAO DO CHEQUE PARA SABER SE O SISTEMA DEVERA PEDIR O CADASTRO DO CHEQUE 
                                Application.DoEvents()

                                ' The returned field value is used directly as the condition for
                                ' requiring an issued cheque.
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ABRIR_CHEQUE_CONTAS_APAGAR", "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "") Then
                                    If Trim(txt_NrCheque.Text) = "" Then
                                        MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        frm_Nome = Name
                                        Call CentraMDIFilho_Modal(frm_Financeiro_Cheques_Emitidos)

                                        If Trim(txt_NrCheque.Text) = "" Then
                                            txt_Moeda.Text = ""
                                            lbl_Moeda.Text = ""
                                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        End If
                                    End If
                                End If
                        End Select
                    End If

                    ' The recordset is closed on every path through the numeric branch; the Catch
                    ' block closes it through Fechar_Recordset when an exception occurs.
                    .Close()
                    Ado = Nothing
                End With
            Else
                ' A non-numeric code clears the description and shows the error without
                ' cancelling.
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As System.Exception
            Fechar_Recordset(Ado)
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared search form for currencies, then applies the same cheque rule as
    ''' validation, using Busca_Campo_Tabela for both origins and Centra_Detalhamento for the cheque
    ''' forms.
    ''' </summary>
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' While the search form is open, frm_Nome holds this form's name plus "_Moeda"; it is
            ' set back to the bare name before any cheque form opens.
            frm_Nome = Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

            ' Only a numeric code after the search leads to the cheque check; the description
            ' label is not touched here.
            If IsNumeric(txt_Moeda.Text) = True Then

                Select Case Mid(lab_Origem.Text, 1, 2)
                    Case "CR" ' CONTAS A RECEBER
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Moeda."
                        ' VERIFICACAO DO CHEQUE PARA SABER SE O SISTEMA DEVERA PEDIR O CADASTRO DO CHEQUE 
                        Application.DoEvents()

                        ' Receivables check X_CHEQUE; payables below check
                        ' X_ABRIR_CHEQUE_CONTAS_APAGAR, each against TBL_FINANCEIRO_MOEDAS.
                        If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CHEQUE", "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "") Then
                            If Trim(txt_NrCheque.Text) = "" Then
                                MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                frm_Nome = Name
                                Call Centra_Detalhamento(frm_Financeiro_Cheques_Recebidos, 0)

                                ' If the cheque form closes with no cheque number, the currency is
                                ' cleared so the user must pick again.
                                If Trim(txt_NrCheque.Text) = "" Then
                                    txt_Moeda.Text = ""
                                    lbl_Moeda.Text = ""
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                End If
                            End If
                        End If

                    Case "CP"
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Moeda."
                        ' VERIFICACAO DO CHEQUE PARA SABER SE O SISTEMA DEVERA PEDIR O CADASTRO DO CHEQUE 
                        Application.DoEvents()

                        If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ABRIR_CHEQUE_CONTAS_APAGAR", "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "") Then
                            If Trim(txt_NrCheque.Text) = "" Then
                                MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                frm_Nome = Name
                                Call Centra_Detalhamento(frm_Financeiro_Cheques_Emitidos, 0)

                                ' Same clearing rule for payables after the issued-cheque form
                                ' closes.
                                If Trim(txt_NrCheque.Text) = "" Then
                                    txt_Moeda.Text = ""
                                    lbl_Moeda.Text = ""
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                End If
                            End If
                        End If
                End Select
            End If


        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
