' Checks the codes typed into four lookup boxes: accounting account, managerial account, cost
' center and payment method. Each box's Validating handler runs an ADODB query on the numeric
' code, shows the matching description in its label, and uses the shared ErrorProvider to set or
' clear an error icon. On a miss it sets e.Cancel so focus stays in the box. The search key
' Cd_Campo_Pesq and the lookup buttons open search forms through Centra_Pesquisa, after the caller
' is recorded in the shared frm_Nome. Any exception goes to Trata_Erros with the handler's name.
Imports ADODB

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text takes one of three branches. Numeric text is looked up. Non-empty, non-numeric text
    ''' opens the search form. Empty text clears the label and the error and is accepted.
    ''' </summary>
    Private Sub txt_Conta_CTB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try

            ' When the text equals txt_DescCampo, no lookup runs, and the label and error icon
            ' keep their previous state.
            If txt_Conta_CTB.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB.Text) = True Then

                ' The status text is set first, then DoEvents lets it repaint before the
                ' synchronous query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Campos As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, so the
                    ' zero test below works. A server-side forward-only cursor can report -1
                    ' instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The numeric text is concatenated into the WHERE clause, so text "1050"
                    ' yields CD_CONTA = 1050. Only rows with X_TIPO = 0 and X_ATIVO = 1 match.
                    Campos = "SELECT DS_CONTA " & _
                             "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                             "WHERE (CD_CONTA = " & txt_Conta_CTB.Text & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Campos)
                    Campos = String.Empty

                    ' No matching row shows the error icon, and e.Cancel keeps focus in the box
                    ' until a valid code is entered or the box is cleared.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value
                        ' An empty message removes any error icon left by an earlier failed
                        ' validation.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed and released after each lookup, so every validation
                    ' opens a fresh query.
                    .Close()
                    Rst = Nothing
                End With

            ElseIf Not txt_Conta_CTB.Text = "" Then

                ' frm_Nome is set to this form's name before the search form opens.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                ' If the box still holds non-numeric text after Centra_Pesquisa returns, the text
                ' and label are cleared. Typed letters are therefore never left in a code box.
                If IsNumeric(txt_Conta_CTB.Text) = False Then
                    txt_Conta_CTB.Text = ""
                    lbl_Conta_CTB.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else

                ' Empty input is accepted without cancelling; only the description and error icon
                ' are reset.
                lbl_Conta_CTB.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The exception message is combined with the handler's name before being passed to
            ' Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same account search that non-numeric input in txt_Conta_CTB triggers during
    ''' validation.
    ''' </summary>
    Private Sub btn_Conta_CTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key acts like clicking the lookup button. The
            ' KeyEventArgs is passed through as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to txt_Conta_Gerencial.KeyPress. Each typed
    ''' character's code goes through Numeros, and the returned code replaces the character.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the accounting account, there is no txt_DescCampo check and no branch for non-numeric
    ''' text. Non-numeric or empty text leaves the label and error icon unchanged.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If IsNumeric(txt_Conta_Gerencial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Campos As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The view is filtered by the current Codigo_Empresa, so a code that exists
                    ' only for another company is reported as not found.
                    Campos = "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO" & _
                            " FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL" & _
                            " WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Campos)
                    Campos = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value

                        ' A found managerial account also fills the cost center box, overwriting
                        ' whatever was typed there. Setting Text does not raise
                        ' txt_Centro_Custo.Validating, so the cost center label is filled from
                        ' this same row below.
                        If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                            txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                        End If

                        ' The DBNull check keeps the previous cost center label when the view has
                        ' no description, instead of assigning a null value to Text.
                        If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then
                            lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        End If

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same search-key shortcut as the other boxes, here opening the cost center search.
    ''' </summary>
    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric or empty text clears the label and shows a required-field error. e.Cancel is not
    ''' set there, so focus may still leave the box.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If IsNumeric(txt_Centro_Custo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Campos As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is scoped to the current company and active rows, just like the
                    ' managerial account query.
                    Campos = "SELECT " & _
                                "DS_CENTRO_CUSTO " & _
                             "FROM " & _
                                "DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                             "WHERE " & _
                                "CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & _
                                " AND CD_EMPRESA = " & Codigo_Empresa & _
                                " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Campos)

                    Campos = String.Empty

                    ' An unknown cost center shows the error and cancels validation, keeping focus
                    ' in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst = Nothing
                End With

            Else
                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            ' Unlike the account searches, which pass an empty string, this call passes
            ' "frm_Centro_Custos" as the second argument.
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    ''' <summary>
    ''' The search key here routes to the payment method lookup button.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the accounting account, including the txt_DescCampo early exit.
    ''' The query source depends on validarFiliaisCarteiraPagamento.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Campos As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    If validarFiliaisCarteiraPagamento Then
                        ' When this flag is set, ValidarFiliaisFormaPagamento supplies the SQL.
                        ' Numeric text outside the Integer range, such as "99999999999", cannot
                        ' be a known code, so it is reported and validation is cancelled.
                        Try
                            Campos = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                        Catch exFaixa As OverflowException
                            ' The label is cleared so a description from an earlier valid code
                            ' does not stay beside an out-of-range entry.
                            lbl_FrPagto.Text = ""
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                            Exit Sub
                        End Try
                    Else
                        ' Without the flag, only active payment methods marked X_SOMENTE_VENDA = 1
                        ' are accepted.
                        Campos = "SELECT DS_FORMA_PAGAMENTO " & _
                                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                    "WHERE " & _
                                    "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & _
                                    " AND (X_SOMENTE_VENDA = 1)" & _
                                    " AND (X_ATIVO = 1)"
                    End If

                    ' Both branches feed Campos into the same Abrir_RecordSet call and the same
                    ' found or not-found handling.
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Campos)

                    Campos = String.Empty

                    ' When no row is found, the error icon is shown and validation is cancelled,
                    ' whichever query produced the result.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst = Nothing
                End With

            Else
                ' Non-numeric or empty text clears the description and error without cancelling,
                ' so leaving the box empty is allowed.
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix makes frm_Nome differ from the plain form name that this
            ' form's other lookups record. The generic frm_PesqPadrao is opened with
            ' "frm_Forma_Pagamento".
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
