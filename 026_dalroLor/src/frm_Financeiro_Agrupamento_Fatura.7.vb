' Handles field entry and validation on a form that groups selected titles from the dgv_Titulos
' grid, and checks the selected rows before grouping. Each code field follows the same pattern:
' GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes each key through Numeros or
' NumerosD, and Validating shows or clears an error on frm_Principal.ErrorProvider. Setting
' e.Cancel keeps focus in a box until its value is fixed. The payment-form and wallet boxes look
' up their code through CnBanco and show the description in a label. Two functions scan the rows
' marked X_AGRUPAR, list any overdue or already-grouped titles in a message box, and return True
' if they find any.
Imports Mivorio.Empresarial.BD
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Newtonsoft.Json
Imports System.Net.Http
Imports nMivorio.Feed
Imports Mivorio.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports calviFen.IntegracaoContabil
Imports jalneMex
Imports DirectShowLib


Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

#Region "Validating"
    ''' <summary>
    ''' An empty box gets the required-field error and any other text clears it. e.Cancel is never
    ''' set here, so focus can leave an empty box with only the error icon showing.
    ''' </summary>
    Private Sub txt_NrCopias_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCopias.Validating
        Try
            If txt_NrCopias.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "Número de Cópias é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            ' Each Catch in this file passes the exception message and the current method's name
            ' to Trata_Erros, so the exception is not rethrown out of the event.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The code-lookup boxes pass a trailing 1 to ComFocus and the other boxes pass 0. SemFocus
    ''' gets 1 in every handler shown.
    ''' </summary>
    Private Sub txt_NrNosso_Numero_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrNosso_Numero.GotFocus

        Call ComFocus(Me, txt_NrNosso_Numero, "Nosso Número.", 0)

    End Sub
    Private Sub txt_NrNosso_Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrNosso_Numero.KeyPress
        ' Numeros receives the typed character's code, and Convert.ToChar turns its result back
        ' into the key the box receives. Each integer-only box in this file uses this same line.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrNosso_Numero_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrNosso_Numero.LostFocus

        Call SemFocus(Me, txt_NrNosso_Numero, 1)

    End Sub
    ''' <summary>
    ''' Works like the copies check: blank shows the required error, and anything else clears it
    ''' without cancelling.
    ''' </summary>
    Private Sub txt_NrNosso_Numero_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrNosso_Numero.Validating
        Try
            If txt_NrNosso_Numero.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "Nosso Número é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtVencimento_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus

        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento da Parcela.", 0)

    End Sub
    Private Sub txt_DtVencimento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus

        Call SemFocus(Me, txt_DtVencimento, 1)

    End Sub
    Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Non-blank text must pass Format_Data, or e.Cancel keeps focus here. Because of Trim, spaces
    ''' alone count as blank. Blank is accepted and only clears the error, so the due date may stay
    ''' empty, whereas DtEmissao and DtBase_Juros fill a blank with the server date.
    ''' </summary>
    Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            If Trim(txt_DtVencimento.Text) <> "" Then
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_FrPagto_Boleto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto_Boleto.GotFocus

        Call ComFocus(Me, txt_FrPagto_Boleto, "Código da Forma de Pagamento.", 1)

    End Sub
    Private Sub txt_FrPagto_Boleto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto_Boleto.LostFocus

        Call SemFocus(Me, txt_FrPagto_Boleto, 1)

    End Sub
    Private Sub txt_FrPagto_Boleto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto_Boleto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' When the pressed key equals Cd_Campo_Pesq, the lookup button's click handler runs with this
    ''' event's sender and args, opening the same search as a mouse click.
    ''' </summary>
    Private Sub txt_FrPagto_Boleto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto_Boleto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Boleto_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Blank and non-numeric input both clear the label and show the required error without
    ''' cancelling. Only a numeric code that matches no row sets e.Cancel, and a match fills
    ''' lbl_FrPagto_Boleto with DS_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txt_FrPagto_Boleto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto_Boleto.Validating
        Try
            If txt_FrPagto_Boleto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Boleto, "Código da Forma de Pagamento do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto_Boleto.Text = ""
            Else
                ' If the text still equals txt_DescCampo, the whole lookup is skipped, and the
                ' label and error state stay as they were.
                If txt_FrPagto_Boleto.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_FrPagto_Boleto.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    ' DoEvents lets the status-bar text repaint before the query blocks the UI
                    ' thread.
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_Resultado As New Recordset
                    Dim Montagem_Sql As String = ""

                    Rst_Resultado.ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the whole result, so RecordCount below
                    ' holds the real row count; a server-side cursor can report -1.
                    Rst_Resultado.CursorLocation = CursorLocationEnum.adUseClient

                    ' With validarFiliaisCarteiraPagamento set, ValidarFiliaisFormaPagamento
                    ' builds the query. Otherwise a fixed query matches the code only among rows
                    ' with X_ATIVO = 1.
                    If validarFiliaisCarteiraPagamento Then
                        ' IsNumeric accepts values that CInt cannot hold. For example,
                        ' "99999999999" passes the check but CInt throws OverflowException, which
                        ' goes to the Catch before any query runs.
                        Montagem_Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto_Boleto.Text), False, False)
                    Else
                        Montagem_Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CInt(txt_FrPagto_Boleto.Text) & " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Resultado, Montagem_Sql)

                    Montagem_Sql = String.Empty

                    ' No matching row sets e.Cancel, so focus stays until a valid code is entered
                    ' or the text is cleared. The label keeps its previous text in that case.
                    If Rst_Resultado.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Boleto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto_Boleto.Text = Rst_Resultado.Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Boleto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Rst_Resultado.Close()
                    Rst_Resultado = Nothing
                Else
                    lbl_FrPagto_Boleto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Boleto, "Código da Forma de Pagamento do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_FrPagto_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto_Boleto.Click
        Try
            ' frm_Nome is set to this form's name plus the field suffix before Centra_Pesquisa
            ' runs, so that call already sees which field started the search.
            frm_Nome = Me.Name + "_FrPagto_Boleto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Boleto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira_Boleto.GotFocus

        Call ComFocus(Me, txt_Carteira_Boleto, "Código da Carteira.", 1)

    End Sub
    Private Sub txt_Carteira_Boleto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira_Boleto.LostFocus

        Call SemFocus(Me, txt_Carteira_Boleto, 1)

    End Sub
    Private Sub txt_Carteira_Boleto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_Boleto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' The search key here calls btn_Carteira_Click with this key event's sender and args.
    ''' </summary>
    Private Sub txt_Carteira_Boleto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_Boleto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as the payment-form check, against TBL_FINANCEIRO_CARTEIRA, filling
    ''' lbl_Carteira_Boleto with DS_CARTEIRA. Only an unknown numeric code sets e.Cancel.
    ''' </summary>
    Private Sub txt_Carteira_Boleto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Boleto.Validating
        Try
            If txt_Carteira_Boleto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Boleto, "Código da Carteira do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira_Boleto.Text = ""
            Else
                If txt_Carteira_Boleto.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Carteira_Boleto.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_Resultado As New Recordset
                    Dim Montagem_Sql As String

                    Rst_Resultado.ActiveConnection = CnBanco
                    Rst_Resultado.CursorLocation = CursorLocationEnum.adUseClient

                    ' The same flag as the payment-form lookup decides whether
                    ' ValidarFiliaisCarteira builds the query or the fixed active-only query is
                    ' used.
                    If validarFiliaisCarteiraPagamento Then
                        Montagem_Sql = ValidarFiliaisCarteira(CInt(txt_Carteira_Boleto.Text), False, False)
                    Else
                        Montagem_Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CInt(txt_Carteira_Boleto.Text) & " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Resultado, Montagem_Sql)

                    Montagem_Sql = String.Empty

                    ' An empty result keeps focus in the wallet box, and the label is left
                    ' unchanged.
                    If Rst_Resultado.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Boleto, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira_Boleto.Text = Rst_Resultado.Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Boleto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Rst_Resultado.Close()
                    Rst_Resultado = Nothing
                Else
                    lbl_Carteira_Boleto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Boleto, "Código da Carteira do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira_Boleto.Click
        Try
            ' The "_Carteira_Boleto" suffix tells this search apart from the payment-form search,
            ' which uses the same frm_Nome variable.
            frm_Nome = Me.Name + "_Carteira_Boleto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus

        Call ComFocus(Me, txt_DtEmissao, "Data de Vencimento da Parcela.", 0)

    End Sub
    Private Sub txt_DtEmissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus

        Call SemFocus(Me, txt_DtEmissao, 1)

    End Sub
    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Unlike the due date, a blank issue date is filled in rather than left empty.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Blank input takes the value Busca_DataHora_Servidor(1) returns, and any earlier
                ' error is cleared. That value does not pass through Format_Data.
                txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtBase_Juros_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtBase_Juros.GotFocus

        Call ComFocus(Me, txt_DtBase_Juros, "Data Inicial.", 0)

    End Sub
    Private Sub txt_DtBase_Juros_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtBase_Juros.LostFocus

        Call SemFocus(Me, txt_DtBase_Juros, 1)

    End Sub
    Private Sub txt_DtBase_Juros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBase_Juros.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Non-blank text must pass Format_Data or focus is kept here. Blank text is replaced by
    ''' Busca_DataHora_Servidor(1).
    ''' </summary>
    Private Sub txt_DtBase_Juros_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtBase_Juros.Validating
        Try
            If Trim(txt_DtBase_Juros.Text) <> "" Then
                If Format_Data(txt_DtBase_Juros, txt_DtBase_Juros.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Unlike the issue date, this branch does not call Provider_Erro, so any error
                ' icon already shown on the box stays.
                txt_DtBase_Juros.Text = Busca_DataHora_Servidor(1)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrJuros_Mensal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrJuros_Mensal.GotFocus

        Call ComFocus(Me, txt_PrJuros_Mensal, "Percentual de Juros Mensal.", 0)

    End Sub
    Private Sub txt_PrJuros_Mensal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrJuros_Mensal.LostFocus

        Call SemFocus(Me, txt_PrJuros_Mensal, 1)

    End Sub
    Private Sub txt_PrJuros_Mensal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrJuros_Mensal.KeyPress

        ' NumerosD receives the key code and the active control's current text, so its result can
        ' depend on what is already typed. While this handler runs, the active control is normally
        ' this box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Formata_Campos runs unless the text still equals txt_DescCampo. It never cancels, so any
    ''' value that passes the key filter is accepted.
    ''' </summary>
    Private Sub txt_PrJuros_Mensal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrJuros_Mensal.Validating
        Try
            If txt_PrJuros_Mensal.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrMulta_Mensal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrMulta_Mensal.GotFocus

        Call ComFocus(Me, txt_PrMulta_Mensal, "Percentual de Multa Mensal.", 0)

    End Sub
    Private Sub txt_PrMulta_Mensal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrMulta_Mensal.LostFocus

        Call SemFocus(Me, txt_PrMulta_Mensal, 1)

    End Sub
    Private Sub txt_PrMulta_Mensal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMulta_Mensal.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_PrMulta_Mensal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrMulta_Mensal.KeyDown
        Try
            ' Pressing Enter in the fine box calls Carrega_Grid(True, ""), reloading the titles
            ' grid right from the keyboard.
            If e.KeyCode = Keys.Enter Then
                Call Carrega_Grid(True, "")
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the interest-rate check: it skips when the text equals txt_DescCampo and otherwise
    ''' runs Formata_Campos.
    ''' </summary>
    Private Sub txt_PrMulta_Mensal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMulta_Mensal.Validating
        Try
            If txt_PrMulta_Mensal.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDias_Tolerancia_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDias_Tolerancia.GotFocus

        Call ComFocus(Me, txt_NrDias_Tolerancia, "Dias de Tolerância após o Vencimento.", 0)

    End Sub
    Private Sub txt_NrDias_Tolerancia_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDias_Tolerancia.LostFocus

        Call SemFocus(Me, txt_NrDias_Tolerancia, 1)

    End Sub
    ''' <summary>
    ''' The tolerance-days box uses the same integer key handling as the other code boxes.
    ''' </summary>
    Private Sub txt_NrDias_Tolerancia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Tolerancia.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
#End Region

#Region "Botões"
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

    End Sub

#End Region

#Region "Funções & Sub-Rotinas"
    ''' <summary>
    ''' Returns True when at least one row marked X_AGRUPAR has a due date earlier than the server
    ''' time, after listing those rows in a message box. If anything throws, Trata_Erros reports it
    ''' and the function falls through to return False, the Boolean default.
    ''' </summary>
    Private Function Existe_Fatura_Vencida() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos Vencidos!"
        Try
            Dim Mensagem As String
            Dim Flag_Grava As Boolean = False
            Dim Dt_Hr_Servidor As DateTime

            ' The server's date and time is the point of comparison, so the result does not depend
            ' on the local machine's clock.
            Dt_Hr_Servidor = Busca_DataHora_Servidor(1)

            ' The message starts with a heading line, and each overdue row adds one line.
            Mensagem = "Existem títulos já Vencidos! Usuário sem permissão para agrupar títulos vencidos." & vbNewLine

            ' Every grid row is scanned, and only rows whose X_AGRUPAR cell is True are checked.
            For Linha As Integer = 0 To dgv_Titulos.RowCount - 1
                If dgv_Titulos.Rows(Linha).Cells("X_AGRUPAR").Value = True Then
                    ' DateTime.CompareTo returns 1 only when the server value is strictly later. A
                    ' title due yesterday gives 1 and is listed; one due tomorrow gives -1 and one
                    ' exactly equal gives 0, and neither is listed. A cell value that is not a
                    ' DateTime makes CompareTo throw, and that goes to the Catch.
                    If Dt_Hr_Servidor.CompareTo(dgv_Titulos.Rows(Linha).Cells("DT_VENCIMENTO").Value) = 1 Then
                        Mensagem += ("Lançamento: " & dgv_Titulos.Rows(Linha).Cells("CD_LANCAMENTO").Value &
                                    " Documento: " & dgv_Titulos.Rows(Linha).Cells("NR_DOCUMENTO").Value &
                                    " Cliente: " & dgv_Titulos.Rows(Linha).Cells("CD_SACADO").Value & "-" & dgv_Titulos.Rows(Linha).Cells("DS_SACADO").Value &
                                    " Valor: " & dgv_Titulos.Rows(Linha).Cells("VL_SALDO").Value &
                                    vbNewLine)
                        ' Once set, the flag stays True, so the loop keeps adding every overdue
                        ' row to the message.
                        Flag_Grava = True
                    End If
                End If
            Next Linha

            ' The box is shown only when something was found, and it lists all offending rows at
            ' once.
            If Flag_Grava = True Then
                MsgBox(Mensagem, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            Return Flag_Grava

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same scan-and-report pattern as the overdue check, but the test is CD_ORIGEM_DADOS.
    ''' An exception gives False through the Catch.
    ''' </summary>
    Private Function Existe_Fatura_Agrupada() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos Agrupados!"
        Try
            Dim Mensagem As String
            Dim Flag_Grava As Boolean = False
            Dim Dt_Hr_Servidor As DateTime

            Dt_Hr_Servidor = Busca_DataHora_Servidor(1)

            Mensagem = "Existem títulos já agrupados! Usuário sem permissão para reagrupar títulos." & vbNewLine

            For Linha As Integer = 0 To dgv_Titulos.RowCount - 1
                If dgv_Titulos.Rows(Linha).Cells("X_AGRUPAR").Value = True Then
                    ' Only rows marked X_AGRUPAR whose CD_ORIGEM_DADOS equals 42 are listed under
                    ' the "already grouped" heading.
                    If dgv_Titulos.Rows(Linha).Cells("CD_ORIGEM_DADOS").Value = 42 Then
                        ' Here the client name is cut to its first 20 characters with Mid and set
                        ' off by " - ", so each line stays shorter than in the overdue list.
                        Mensagem += ("Lançamento: " & dgv_Titulos.Rows(Linha).Cells("CD_LANCAMENTO").Value &
                                    " Documento: " & dgv_Titulos.Rows(Linha).Cells("NR_DOCUMENTO").Value &
                                    " Cliente: " & dgv_Titulos.Rows(Linha).Cells("CD_SACADO").Value & " - " & Mid(dgv_Titulos.Rows(Linha).Cells("DS_SACADO").Value, 1, 20) &
                                    " Valor: " & dgv_Titulos.Rows(Linha).Cells("VL_SALDO").Value &
                                    vbNewLine)
                        Flag_Grava = True
                    End If
                End If
            Next Linha

            If Flag_Grava = True Then
                MsgBox(Mensagem, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            ' True means at least one selected row matched and the message box has already been
            ' shown.
            Return Flag_Grava

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function


#End Region

End Class
