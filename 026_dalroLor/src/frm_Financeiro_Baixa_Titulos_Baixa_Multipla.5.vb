' Validates the history, receipt date, currency and cheque-number fields of the
' multiple-settlement form, reads code descriptions through ADODB recordsets on the shared CnBanco
' connection, and shows problems through the main form's ErrorProvider. Currency validation
' branches on the selected tab's caption, and for some currencies it opens a cheque detail form
' and then checks txt_NrCheque again. Valor_Adto_Inferior walks the titles grid and compares each
' client's net advance balance against the selected total. The file also builds the cash-opening
' prompt text and records a new cash history entry through _financeiroRepositorio, and btn_Baixar
' only hands off to Baixar_Titulos.
Imports System.Data.SqlClient
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same history search as the button, and the
    ''' KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            ' Every handler here reports errors the same way: the exception message, a line naming
            ' the current method, and the form name go to Trata_Erros instead of being rethrown.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Letras decides which character actually reaches the box, and its result replaces the
        ' typed key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' The steps run in order: an empty field gets the required-field icon without cancelling, so
    ''' focus can still leave. Text equal to txt_DescCampo is skipped. A numeric code is looked up
    ''' in the database. Any other text opens the history search form.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
            Else
                ' When the text still equals txt_DescCampo, validation stops at once, and the
                ' label and error icon keep their previous state.
                If txt_Historico.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Historico.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                    ' DoEvents lets the status bar repaint before the blocking database query
                    ' runs.
                    Application.DoEvents()

                    Dim oRs As New Recordset
                    Dim vSql As String

                    With oRs
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO report a real RecordCount, which the
                        ' zero-row test below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        'Busca a Descrição do Histórico no Banco de Dados.
                        vSql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " + txt_Historico.Text + " AND X_ATIVO = 1"
                        ' The code is concatenated into the SQL only after IsNumeric has passed,
                        ' and only rows with X_ATIVO = 1 can match, so an inactive history counts
                        ' as not found.
                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, oRs, vSql)

                        vSql = String.Empty

                        ' Unlike the empty case, an unknown code cancels validation, so focus
                        ' stays in the field until a valid code is typed.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The label takes the description from the first returned row.
                            lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        ' The recordset is closed and released on both the found and the not-found
                        ' paths.
                        .Close()
                        oRs = Nothing
                    End With
                Else
                    If txt_Historico.Text = "" Then
                        lbl_Historico.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' frm_Nome gets this form's name plus a suffix just before the search
                        ' opens, in the same order that btn_Historico_Click uses.
                        frm_Nome = Me.Name + "_Historicos"
                        Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                        ' After the search returns, text that is still not numeric is cleared
                        ' along with the label and the error icon, so no invalid code stays
                        ' behind.
                        If Not IsNumeric(txt_Historico.Text) Then
                            txt_Historico.Text = ""
                            lbl_Historico.Text = ""
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            ' The name suffix set here is the same one the validating path sets before calling
            ' Centra_Pesquisa.
            frm_Nome = Me.Name + "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRecebimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.GotFocus
        ' ComFocus and SemFocus are paired on the focus events of each field, with 0 on entry and
        ' 1 on exit.
        ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.LostFocus
        SemFocus(Me, txt_DtRecebimento, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        ' Numeros takes the typed character's code and returns a code, which is turned back into
        ' the character that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtRecebimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            ' A blank date is accepted. Any other text must pass Format_Data, and a False result
            ' cancels validation and keeps focus.
            If Trim(txt_DtRecebimento.Text) <> "" Then
                If Not Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            ' An empty currency only shows the icon and clears the label. Exit Sub leaves without
            ' setting e.Cancel.
            If txt_Moeda.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código do Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Moeda.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim oRs As New Recordset
                Dim vSql As String

                With oRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'Busca a Descrição da Moeda no Banco de Dados.
                    vSql = "SELECT DS_MOEDA, X_CHEQUE FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " + txt_Moeda.Text
                    ' The view also returns X_CHEQUE, which the receivables branch uses below.
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, oRs, vSql)

                    vSql = String.Empty

                    ' An unknown currency code cancels validation, the same as in the history
                    ' lookup.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                        ' The cheque rule depends on the exact caption of the selected tab. Any
                        ' other tab accepts the currency with no cheque check.
                        Select Case tab_Principal.SelectedTab.Text
                            Case "Contas a Receber"
                                ' When a cheque number is already filled in, the receivables
                                ' branch skips the whole cheque flow.
                                If Trim(txt_NrCheque.Text) = "" Then
                                    If .Fields("X_CHEQUE").Value = True Then
                                        MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        frm_Nome = Me.Name
                                        ' The received-cheques detail form opens with frm_Nome set
                                        ' to this form's name. When it returns, txt_NrCheque is
                                        ' checked again to see whether a cheque was recorded.
                                        Centra_Detalhamento(frm_Financeiro_Cheques_Recebidos, 0)

                                        ' When no cheque was recorded, the currency and label are
                                        ' cleared and the icon is shown. e.Cancel is not set, so
                                        ' focus can leave with the field empty.
                                        If Trim(txt_NrCheque.Text) = "" Then
                                            txt_Moeda.Text = ""
                                            lbl_Moeda.Text = ""
                                            Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", ErrorIconAlignment.MiddleLeft)
                                        Else
                                            ' When a cheque was recorded, txt_OBS is replaced, not
                                            ' appended to, with the cheque number text.
                                            txt_OBS.Text = "Cheque Nro: " + txt_NrCheque.Text
                                        End If
                                    End If
                                End If

                            Case "Contas a Pagar"
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Moeda."
                                Application.DoEvents()

                                ' For payables, the flag is read from TBL_FINANCEIRO_MOEDAS with
                                ' Busca_Campo_Tabela, and the flag is checked before the cheque
                                ' number. The receivables branch checks in the opposite order.
                                If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ABRIR_CHEQUE_CONTAS_APAGAR", "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA = " + txt_Moeda.Text, "", "") Then
                                    If Trim(txt_NrCheque.Text) = "" Then
                                        MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        frm_Nome = Me.Name
                                        ' This branch opens the issued-cheques detail form, and
                                        ' the recheck after it mirrors the receivables branch.
                                        Centra_Detalhamento(frm_Financeiro_Cheques_Emitidos, 0)

                                        If Trim(txt_NrCheque.Text) = "" Then
                                            txt_Moeda.Text = ""
                                            lbl_Moeda.Text = ""
                                            Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", ErrorIconAlignment.MiddleLeft)
                                        Else
                                            txt_OBS.Text = "Cheque Nro: " + txt_NrCheque.Text
                                        End If
                                    End If
                                End If

                            Case Else
                        End Select
                    End If

                    ' The recordset is closed whether or not the currency was found.
                    .Close()
                    oRs = Nothing
                End With
            Else
                ' Non-numeric text gets the required-field message and is not cancelled.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name + "_Moeda"
            ' After the search form closes, validation runs by hand with a new CancelEventArgs, so
            ' the label and cheque rules apply to the chosen code. The Cancel result is ignored.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

            Dim oEventArgs As New System.ComponentModel.CancelEventArgs
            Call txt_Moeda_Validating(Me, oEventArgs)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCheque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.GotFocus
        ComFocus(Me, txt_NrCheque, "Informa o Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        ' NumerosD gets the typed character's code and the current text of the active control,
        ' which is this box while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.LostFocus
        SemFocus(Me, txt_NrCheque, 1)
    End Sub

    Private Sub txt_NrCheque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCheque.Validating
        Try
            ' Formata_Campos runs only when the text differs from txt_DescCampo.
            If txt_NrCheque.Text = txt_DescCampo Then
                Exit Sub
            Else
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Baixar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Baixar.Click
        ' The whole settlement is done in Baixar_Titulos, and the button adds no checks of its
        ' own.
        Baixar_Titulos()
    End Sub

    ''' <summary>
    ''' Returns True only on the receivables tab, and only when some client's net advance balance is
    ''' below the selected total. Vl_Ref then receives that balance as formatted text. On any other
    ''' tab, when no client qualifies, or after an error, it returns False and leaves Vl_Ref
    ''' unchanged.
    ''' </summary>
    Private Function Valor_Adto_Inferior(ByRef Vl_Ref As String) As Boolean
        Dim bRetorno As Boolean = False

        ' These strings start as "0" through implicit conversion, and the subtraction below
        ' converts them back to numbers.
        Dim vVl_Saida As String = 0
        Dim vVl_Entrada As String = 0
        Dim Valor_Adto As String = 0

        Dim vCliente As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Saldo Adiantamentos."
            Application.DoEvents()

            Dim oRs As New Recordset

            oRs.ActiveConnection = CnBanco
            oRs.CursorLocation = CursorLocationEnum.adUseClient

            Dim vSql As String = ""

            Select Case tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    For i = 0 To dgv_Titulos.RowCount - 1
                        With oRs
                            ' Queries run only when a row's CD_ENTIDADE differs from the previous
                            ' row's, so only consecutive repeats are skipped. For clients A, A, B,
                            ' A, rows 0, 2 and 3 each query again.
                            If vCliente <> Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value) Then
                                Valor_Adto = 0

                                vVl_Saida = 0
                                vVl_Entrada = 0

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Saída."
                                Application.DoEvents()

                                ' The same Recordset is reused for every query, so it must be
                                ' closed before Abrir_RecordSet opens it again.
                                If .State = 1 Then .Close()

                                'Soma os valores de Saída pela entidade
                                If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                                    ' X_Exibir_Adiantamentos_Todas_Filiais decides whether exits
                                    ' are summed for the current branch only or for all branches
                                    ' of the company. HAVING keeps only this client's
                                    ' client-advance group (X_ADTO_CLIENTE = 1).
                                    vSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                           "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") " &
                                           "GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE " &
                                           "HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1 "
                                Else
                                    vSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                           "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                           "GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE " &
                                           "HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1 "
                                End If

                                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, oRs, vSql)

                                vSql = String.Empty

                                ' A client with no advances produces no group and therefore no
                                ' row, so the exit total stays 0.
                                If .RecordCount > 0 Then
                                    vVl_Saida = .Fields("VL_SAIDA").Value
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Entrada."
                                Application.DoEvents()

                                If .State = 1 Then .Close()

                                'Soma os valores de Entrada pela entidade
                                If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                                    ' The entry sum uses the same branch scope and group filter as
                                    ' the exit sum, so the two totals can be subtracted.
                                    vSql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                           "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") " &
                                           "GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE " &
                                           "HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1"
                                Else
                                    vSql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                    "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                    "GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE " &
                                    "HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1"
                                End If

                                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, oRs, vSql)

                                vSql = String.Empty

                                If .RecordCount > 0 Then
                                    vVl_Entrada = .Fields("VL_ENTRADA").Value
                                End If

                                ' Net balance is entries minus exits, so entries of 500 and exits
                                ' of 200 give 300.
                                Valor_Adto = (vVl_Entrada - vVl_Saida)

                                ' Standard format adds thousands separators and two decimals, for
                                ' example "1,234.50" depending on culture. The IsNumeric guard
                                ' falls back to "0" if the formatted text does not parse.
                                Valor_Adto = Format(Valor_Adto, "Standard")

                                If Not IsNumeric(Valor_Adto) Then
                                    Valor_Adto = "0"
                                End If

                                ' Each client's balance is compared against the whole selected
                                ' total, not against that client's own titles. A balance of 300
                                ' against a total of 450 sets Vl_Ref to "300.00" and returns True
                                ' at the first such client.
                                If CDbl(Valor_Adto) < CDbl(lbl_VlSaldo_Total_Selecionado.Text) Then
                                    Vl_Ref = Valor_Adto
                                    ' The early return closes the recordset here because the
                                    ' cleanup after the loop is skipped.
                                    If .State = 1 Then .Close()
                                    Return True
                                End If
                            End If
                        End With

                        ' vCliente is updated on every row, so the change test always compares
                        ' against the row just before.
                        vCliente = Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                    Next

                ' The payables tab does no check and falls through to return False.
                Case "Contas a Pagar"

                Case Else
            End Select

            If oRs.State = 1 Then oRs.Close()
            oRs = Nothing

            Return bRetorno

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            Return bRetorno
        End Try
    End Function
	''' <summary>
	''' Each AppendLine ends its sentence with a newline, so the message text has two lines.
	''' </summary>
	private function RetornarTextoAberturaCaixa() as String
		Dim txtSB as System.Text.StringBuilder
		txtSB = New System.Text.StringBuilder

		txtSB.AppendLine("Não foi encontrado um Caixa em Aberto")
		txtSB.AppendLine("Deseja realizar a Abertura do Caixa?")

		return txtSB.ToString
	End Function

	''' <summary>
	''' Creates an open cash record for the current user: opened now, no closing date, closing value
	''' 0, and the opening value read from the repository, then saves it. There is no Try here, so a
	''' failed CInt or repository call passes its exception to the caller.
	''' </summary>
	Private Sub CadastrarHistoricoCaixa()
		Dim HistoricoCaixa As Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa
		HistoricoCaixa = New Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa

		HistoricoCaixa.CodigoUsuario = CInt(Codigo_Usuario)
		HistoricoCaixa.DataAbertura = Date.Now
		HistoricoCaixa.DataFechamento = Nothing
		HistoricoCaixa.ValorAbertura = _financeiroRepositorio.ObterValorAberturaCaixa(CInt(Codigo_Usuario))
		HistoricoCaixa.ValorFechamento = 0

		_financeiroRepositorio.CadastrarEntidade(HistoricoCaixa)
	End Sub

End Class
