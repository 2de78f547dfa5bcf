' Renegotiates the grid's titles. When first shown, the form sets up its fields and seeds the
' interest base date with the login date from the server. Each input box follows the same cycle:
' GotFocus calls ComFocus with a hint and LostFocus calls SemFocus. KeyPress passes each key
' through Numeros or NumerosD, and Validating checks the value and then re-runs Formata_Campos.
' Before another MDI child is opened, shared state is set in a fixed order: Codigo_Pesquisado and
' frm_Nome first, then CentraMDIFilho or Centra_Pesquisa, so the opened form can read them. The
' grid's editor gets discount validation handlers only while the column at index 10 is being
' edited.
Imports System.ComponentModel
Imports ADODB
Imports AutoMapper
Imports nMivorio.ServicosBancarios.ServicoEmissaoArquivoRemessa.API
Imports Mivorio.Empresaria.DBO.cls_DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Finan
Imports Mivorio.Empresarial.TalsaRo


Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form is first displayed. Formata_Campos runs before Habilita_Campo(1, Me), so
    ''' fields are formatted before their enabled state is set. The hint labels are then made
    ''' visible and filled with instructions for the optional new payment method, portfolio and bank
    ''' account.
    ''' </summary>
    Private Sub frm_Financeiro_Renegociacao_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Formata_Campos()
            Call Habilita_Campo(1, Me)
            Me.lblFormaPagamentoRenegociacao.Visible = True
            Me.lblFormaPagamentoRenegociacao.Text = "[Informar Nova Forma de Pagamento - caso queira alterar em relação ao título original]"
            Me.lblCarteiraRenegociacao.Visible = True
            Me.lblCarteiraRenegociacao.Text = "[Informar Nova Carteira - caso queira alterar em relação ao título original]"
            Me.lblContaCorrenteRenegociacao.Visible = True
            Me.lblContaCorrenteRenegociacao.Text = "[Informar conta corrente para baixa do título original - caso opte por alterar Forma de pagamento e Carteira]"
            ' Nosso número and the boleto group start locked and hidden. The number of copies
            ' defaults to 1.
            Me.txtNossoNumero.Enabled = False
            Me.txtNrCopias.Text = "1"
            Me.grbBoletos.Visible = False

            ' Without X_Autoriza_Desconto_Titulo_Vencido, a discount can be entered neither as a
            ' percentage in txt_PrDesconto nor per row in the grid's VL_DESCONTO column.
            If Not X_Autoriza_Desconto_Titulo_Vencido Then
                txt_PrDesconto.Enabled = False
                dgv_Pesquisa.Columns("VL_DESCONTO").ReadOnly = True
            End If


            ' Dt_Servidor_Login is only the starting value. If the user later blanks the box,
            ' txt_DtBase_Juros_Validating refills it from Busca_DataHora_Servidor.
            txt_DtBase_Juros.Text = Dt_Servidor_Login

        Catch Ex As Exception
            ' Every handler here reports errors the same way: the message plus the current
            ' method's name, found by reflection, passed to Trata_Erros with the form name.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Botões"
    ''' <summary>
    ''' Opens the receivable title of the current row. Codigo_Pesquisado and frm_Nome =
    ''' "CHAMOU_CADASTRO" must be set before CentraMDIFilho so the opened form can see which record
    ''' was requested.
    ''' </summary>
    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As Object, e As System.EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        If Me.dgv_Pesquisa.RowCount > 0 Then
            ' The IsNumeric guard keeps CLng from failing on an empty or non-numeric cell. The
            ' repeated RowCount test adds nothing beyond the outer If.
            If IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) AndAlso dgv_Pesquisa.RowCount > 0 Then
                Codigo_Pesquisado = CLng(Me.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value)
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the title button, but opens frm_Clientes with the row's entity code.
    ''' </summary>
    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As Object, e As System.EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        If Me.dgv_Pesquisa.RowCount > 0 Then
            ' A row is accepted when its CD_LANCAMENTO is numeric, but the code handed on is read
            ' from CD_ENTIDADE, so CLng relies on that cell also holding a number.
            If IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) AndAlso dgv_Pesquisa.RowCount > 0 Then
                Codigo_Pesquisado = CLng(Me.dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value)
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Clientes, 0)
            End If
        End If
    End Sub
#End Region


#Region "txt_Moeda : TextBox"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the currency lookup as if btn_Moeda had
            ' been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' The character typed is replaced by whatever code Numeros returns for it, so which keys
        ' get through depends entirely on Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely. The same early exit appears
            ' in the other Validating handlers.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            ' Empty or non-numeric text clears the description and shows a "required" error, but
            ' e.Cancel stays False, so focus may still leave the box.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim myRs As New ADODB.Recordset
                Dim ws_Sql As String
                With myRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO's RecordCount hold the real row count, which
                    ' the test below depends on.
                    .CursorLocation = adUseClient
                    ' The code is concatenated into the SQL as typed; for example, "5" gives WHERE
                    ' CD_MOEDA = 5. This only runs after the IsNumeric check.
                    ws_Sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " + txt_Moeda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, myRs, ws_Sql)
                    ws_Sql = String.Empty
                    ' An unknown code shows an error and sets e.Cancel, keeping focus in the box.
                    ' A match copies DS_MOEDA to lbl_Moeda and clears the error with an empty
                    ' message.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    myRs = Nothing
                End With
            Else
                Me.lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The suffix "_Moeda" tells the shared search form frm_PesqPadrao which form and field
            ' opened it, so a chosen code can be routed back to this box.
            frm_Nome = Me.Name + "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txt_PrJuros_Mensal : TextBox"

    Private Sub txt_PrJuros_Mensal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrJuros_Mensal.GotFocus
        Call ComFocus(Me, txt_PrJuros_Mensal, "Percentual de Juros Mensal.", 0)
    End Sub

    Private Sub txt_PrJuros_Mensal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrJuros_Mensal.LostFocus
        Call SemFocus(Me, txt_PrJuros_Mensal, 1)
    End Sub

    Private Sub txt_PrJuros_Mensal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrJuros_Mensal.KeyPress
        ' NumerosD also receives the active control's current text, so the result for a key can
        ' depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrJuros_Mensal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrJuros_Mensal.Validating
        Try
            ' Any accepted change to the monthly interest re-runs Formata_Campos, which reformats
            ' the whole form rather than only this field.
            If txt_PrJuros_Mensal.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txt_PrMulta_Mensal : TextBox"

    Private Sub txt_PrMulta_Mensal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrMulta_Mensal.GotFocus
        Call ComFocus(Me, txt_PrMulta_Mensal, "Percentual de Multa Mensal.", 0)
    End Sub

    Private Sub txt_PrMulta_Mensal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrMulta_Mensal.LostFocus
        Call SemFocus(Me, txt_PrMulta_Mensal, 1)
    End Sub

    Private Sub txt_PrMulta_Mensal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMulta_Mensal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Same pattern as interest: skip on txt_DescCampo, otherwise re-run Formata_Campos.
    ''' </summary>
    Private Sub txt_PrMulta_Mensal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMulta_Mensal.Validating
        Try
            If txt_PrMulta_Mensal.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txtAcrescimoParcela : TextBox"

    Private Sub txtAcrescimoParcela_GotFocus(sender As Object, e As System.EventArgs) Handles txtAcrescimoParcela.GotFocus
        Call ComFocus(Me, txtAcrescimoParcela, "Acréscimo Parcela.", 0)
    End Sub

    Private Sub txtAcrescimoParcela_LostFocus(sender As Object, e As System.EventArgs) Handles txtAcrescimoParcela.LostFocus
        Call SemFocus(Me, txtAcrescimoParcela, 1)
    End Sub

    Private Sub txtAcrescimoParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAcrescimoParcela.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Per-instalment surcharge follows the same validate-then-Formata_Campos cycle.
    ''' </summary>
    Private Sub txtAcrescimoParcela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAcrescimoParcela.Validating
        Try
            If txtAcrescimoParcela.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txtAcrescimoTotal : TextBox"

    Private Sub txtAcrescimoTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txtAcrescimoTotal.GotFocus
        Call ComFocus(Me, txtAcrescimoTotal, "Acréscimo Parcela Total.", 0)
    End Sub

    Private Sub txtAcrescimoTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtAcrescimoTotal.LostFocus
        Call SemFocus(Me, txtAcrescimoTotal, 1)
    End Sub

    Private Sub txtAcrescimoTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAcrescimoTotal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Total surcharge follows the same validate-then-Formata_Campos cycle.
    ''' </summary>
    Private Sub txtAcrescimoTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAcrescimoTotal.Validating
        Try
            If txtAcrescimoTotal.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txt_DtBase_Juros : TextBox"

    Private Sub txt_DtBase_Juros_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBase_Juros.GotFocus
        Call ComFocus(Me, txt_DtBase_Juros, "Data Base Juros.", 0)
    End Sub

    Private Sub txt_DtBase_Juros_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBase_Juros.LostFocus
        Call SemFocus(Me, txt_DtBase_Juros, 1)
    End Sub

    Private Sub txt_DtBase_Juros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBase_Juros.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtBase_Juros_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtBase_Juros.Validating
        Try
            ' A non-blank date must pass Format_Data or the event is cancelled and focus stays. A
            ' blank box is refilled with the server date, so this field is never left empty after
            ' validation.
            If Not Trim(txt_DtBase_Juros.Text) = "" Then
                If Not Format_Data(txt_DtBase_Juros, txt_DtBase_Juros.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                txt_DtBase_Juros.Text = CStr(Busca_DataHora_Servidor(1))
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "txt_NrDias_Tolerancia : TextBox"

    Private Sub txt_NrDias_Tolerancia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Tolerancia.GotFocus
        Call ComFocus(Me, txt_NrDias_Tolerancia, "Dias de Tolerância após o Vencimento.", 0)
    End Sub

    Private Sub txt_NrDias_Tolerancia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Tolerancia.LostFocus
        Call SemFocus(Me, txt_NrDias_Tolerancia, 1)
    End Sub

    ''' <summary>
    ''' Tolerance days has only a digit filter and no Validating handler, so its value is not
    ''' checked here.
    ''' </summary>
    Private Sub txt_NrDias_Tolerancia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Tolerancia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region


#Region "txt_Nova_Data_Vencimento : TextBox"

    Private Sub txt_Nova_Data_Vencimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nova_Data_Vencimento.GotFocus
        Call ComFocus(Me, txt_Nova_Data_Vencimento, "Nova Data de Vencimento do Título.", 0)
    End Sub

    Private Sub txt_Nova_Data_Vencimento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nova_Data_Vencimento.LostFocus
        Call SemFocus(Me, txt_Nova_Data_Vencimento, 1)
    End Sub

    Private Sub txt_Nova_Data_Vencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nova_Data_Vencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nova_Data_Vencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nova_Data_Vencimento.Validating
        Try
            ' Unlike the interest base date, a blank new due date is accepted: it only clears any
            ' error and stays empty.
            If Not Trim(txt_Nova_Data_Vencimento.Text) = "" Then
                If Not Format_Data(txt_Nova_Data_Vencimento, txt_Nova_Data_Vencimento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nova_Data_Vencimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_PrDesconto : TextBox"

    ''' <summary>
    ''' Despite the VlDesconto names, these handlers are wired to txt_PrDesconto, the discount
    ''' percentage box.
    ''' </summary>
    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text leaves before the limit checks and before Formata_Campos.
            If Not IsNumeric(txt_PrDesconto.Text) Then Exit Sub

            ' The limit depends on Cd_Grupo_Usuario. A numeric value uses the group's
            ' Pr_Desconto_Maximo_Grupo; otherwise the user's Pr_Desconto_Maximo applies. A blank
            ' or zero limit means no check. Example: a limit of 10 with 12 entered shows the
            ' message and resets the box to 0, while 10 passes because the test is strictly
            ' greater.
            If IsNumeric(Cd_Grupo_Usuario) Then
                If Trim(Pr_Desconto_Maximo_Grupo) <> "" Then
                    If Pr_Desconto_Maximo_Grupo > 0 Then
                        If CDbl(txt_PrDesconto.Text) > Pr_Desconto_Maximo_Grupo Then
                            MsgBox("O Percentual de Desconto Informado não está Autorizado para o Usuário." + vbNewLine +
                                       "Percentual Máximo de Desconto Configurado: " & Pr_Desconto_Maximo_Grupo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_PrDesconto.Text = 0
                        End If
                    End If
                End If
            Else
                If Trim(Pr_Desconto_Maximo) <> "" Then
                    If Pr_Desconto_Maximo > 0 Then
                        If CDbl(txt_PrDesconto.Text) > Pr_Desconto_Maximo Then
                            MsgBox("O Percentual de Desconto Informado não está Autorizado para o Usuário." + vbNewLine +
                                       "Percentual Máximo de Desconto Configurado: " & Pr_Desconto_Maximo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_PrDesconto.Text = 0
                        End If
                    End If
                End If
            End If

            ' The text is compared to 100 by implicit conversion. Any percentage of 100 or more,
            ' for example 100, is reset to 0, while 99.5 is kept, so the discount always stays
            ' below the balance.
            If txt_PrDesconto.Text >= 100 Then
                MsgBox("O Valor de Desconto deve ser menor que o Valor do Saldo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
            End If

            ' Formata_Campos runs even after a reset to 0, so dependent figures reflect the value
            ' actually kept.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Acts only if the current grid row is marked X_ATUALIZAR. It then checks the marked rows in
    ''' order until one has a portfolio with X_IMPRIME_BOLETO = 1, and only then opens the batch
    ''' boleto printing form. Example: rows A (marked, no boleto), B (unmarked), C (marked, boleto)
    ''' query A, skip B, stop at C and open the form.
    ''' </summary>
    Private Sub Carrega_Impressao_Coletiva_Boleto()
        Dim myCons As Integer

        Try
            If dgv_Pesquisa.RowCount > 0 Then
                If dgv_Pesquisa.CurrentRow.Cells("X_ATUALIZAR").Value = True Then
                    Dim myRs As New ADODB.Recordset
                    Dim ws_Sql As String = ""
                    Dim ws_Existe_Titulo_Com_Boleto As Boolean = False
                    myRs.ActiveConnection = ConexaoBd.CnBanco
                    myRs.CursorLocation = adUseClient
                    With myRs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = adUseClient
                        For myCons = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(myCons).Cells("X_ATUALIZAR").Value = True Then
                                Application.DoEvents()

                                ' One recordset is reused for every row, so it must be closed
                                ' (State 1 means open) before Abrir_RecordSet reopens it.
                                If .State = 1 Then .Close()
                                ws_Sql = "SELECT X_IMPRIME_BOLETO FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = " & dgv_Pesquisa.Rows(myCons).Cells("CD_CARTEIRA").Value & ") AND (X_IMPRIME_BOLETO = 1)"

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, myRs, ws_Sql)
                                ws_Sql = String.Empty

                                ' The first portfolio that prints boletos is enough, so the loop
                                ' stops and later rows are not queried.
                                If .RecordCount > 0 Then
                                    ws_Existe_Titulo_Com_Boleto = True
                                    Exit For
                                End If
                            End If
                        Next

                        ' The current row is marked, so the loop opens the recordset at least once
                        ' and this Close has an open recordset to act on.
                        myRs.Close()
                        myRs = Nothing
                    End With

                    If ws_Existe_Titulo_Com_Boleto Then
                        ' frm_Nome is set to this form's name so the printing form can tell which
                        ' form opened it.
                        frm_Nome = Me.Name
                        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Boletos_Impressao_Coletiva, 0)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A click on the grid runs the same discount check as the cell editor's Validating event. A
    ''' fresh CancelEventArgs is passed and its Cancel result is ignored.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.Click
        Dim userCancel As New System.ComponentModel.CancelEventArgs

        Call Grid_Validar_Desconto(Me, userCancel)
    End Sub

    ''' <summary>
    ''' The grid reuses editing controls between cells, so both handlers are removed first to stop
    ''' them being attached twice. They are attached again only while the cell at column index 10 is
    ''' being edited.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.Validating, AddressOf Grid_Validar_Desconto
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Validar_Desconto_KEyPress
        Dim wS_Coluna_atual As Integer = CType(sender, DataGridView).CurrentCell.ColumnIndex

        If wS_Coluna_atual = 10 Then
            AddHandler e.Control.Validating, AddressOf Grid_Validar_Desconto
            AddHandler e.Control.KeyPress, AddressOf Grid_Validar_Desconto_KEyPress
        End If
    End Sub

End Class
