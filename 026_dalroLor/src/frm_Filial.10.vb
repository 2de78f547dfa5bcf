' Event handlers for the code fields on this form: accounting accounts for payment interest and
' discounts and for cash receipts, plus stock "natureza" codes inside and outside the state and
' for importing purchase orders. Each field passes its focus changes to ComFocus and SemFocus, and
' its keystrokes through Numeros. Pressing the configured search key runs the same handler as the
' field's button. That handler stores a field-specific tag in Variaveis.frm_Nome and then opens a
' search form through Centra_Pesquisa. On Validating, a typed code is looked up over
' ConexaoBd.CnBanco; the description goes into the field's label, or a message goes onto
' frm_Principal.ErrorProvider and focus stays in the field.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the chart-of-accounts search for the discounts-on-payments account field.
    ''' </summary>
    Private Sub btn_Conta_CTC_Descontos_Pag_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Descontos_Pag.Click
        Try

            ' The tag is set before the search form opens, so anything that reads
            ' Variaveis.frm_Nome while the search runs sees it. Each lookup button in this file
            ' uses a different suffix, so the tag tells apart the fields that share one search
            ' form.
            Variaveis.frm_Nome = Me.Name & "_DescontosPag"
            ' No filter text is passed here. The call is the same as the one used by the other
            ' accounting-account buttons.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            ' Reports the exception message together with the method name, found by reflection at
            ' run time, and this form's name. The same pattern appears in every Catch block in
            ' this file, so a report shows which handler failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the payment-interest account field takes focus. This handler and the other
    ''' accounting and cash fields pass 1 as the last argument of ComFocus, while the CME fields and
    ''' the combo pass 0.
    ''' </summary>
    Private Sub txt_Conta_CTB_Juros_Pag_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Juros_Pag.GotFocus
        Try

            ' ComFocus receives the hint text for this field; 1 adds the search-key hint.
            Call ComFocus(Me, txt_Conta_CTB_Juros_Pag, "Código da Conta Contábil Juros de Pagamentos.", 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every SemFocus call in this file passes 1 as the last argument, whatever value the matching
    ''' ComFocus call used.
    ''' </summary>
    Private Sub txt_Conta_CTB_Juros_Pag_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Juros_Pag.LostFocus
        Try

            Call SemFocus(Me, txt_Conta_CTB_Juros_Pag, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the keyboard open the account search. Only the key code held in Variaveis.Cd_Campo_Pesq
    ''' triggers it; every other key passes through unchanged.
    ''' </summary>
    Private Sub txt_Conta_CTB_Juros_Pag_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Juros_Pag.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The button's Click handler is called directly, so the keyboard and the mouse go
                ' through exactly the same search path.
                btn_Conta_CTC_Juros_Pag_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Juros_Pag_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_Juros_Pag.KeyPress
        ' The typed character's code goes to Numeros, and the integer it returns is turned back
        ' into the character the TextBox receives. What the field accepts is therefore decided
        ' entirely by Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the field. If the code is numeric and not found, setting e.Cancel
    ''' keeps focus in the field until the code is fixed. If the text is not numeric, the label and
    ''' the error icon are cleared and focus may leave.
    ''' </summary>
    Private Sub txt_Conta_CTB_Juros_Pag_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_Juros_Pag.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo, the whole check is skipped, leaving
            ' the label and the error icon as they were.
            If txt_Conta_CTB_Juros_Pag.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the SQL below. IsNumeric("") is False, so an empty field
            ' takes the Else branch and is accepted as blank.
            If IsNumeric(txt_Conta_CTB_Juros_Pag.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Pagto. Juros."
                ' DoEvents lets the status bar repaint with the message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim ln_Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, so RecordCount
                    ' reports the real number of rows. The test against zero below depends on
                    ' this.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The code is matched for the current company and X_TIPO = 0. For example, typing
                ' 1234 yields WHERE CD_CONTA = 1234 AND CD_EMPRESA = <Codigo_Empresa> AND X_TIPO =
                ' 0.
                ln_Sql = "SELECT DS_CONTA" & _
                         " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                         " WHERE CD_CONTA = " & txt_Conta_CTB_Juros_Pag.Text & _
                         " AND CD_EMPRESA = " & Codigo_Empresa & _
                         " AND X_TIPO = 0"

                ' Abrir_RecordSet receives this method's name and the form name along with the
                ' recordset and the SQL, and opens the query on the recordset prepared above.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ln_Sql)

                ln_Sql = String.Empty

                ' Zero rows means no account matches for this company: the error icon gets a
                ' message and e.Cancel blocks the focus change.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Pag, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    ' With at least one row, the first row's description fills the label, and
                    ' passing an empty message to Provider_Erro removes any earlier error icon.
                    lbl_Conta_CTB_Juros_Pag.Text = rs.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Pag, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed only when no exception occurs. Otherwise control jumps
                ' straight to the Catch block.
                rs.Close()

                rs = Nothing

            Else

                ' For non-numeric text, the old description is cleared so the label never shows
                ' the name of a code that is no longer in the field.
                lbl_Conta_CTB_Juros_Pag.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Pag, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTC_Juros_Pag_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Juros_Pag.Click
        Try

            ' This suffix is the one that tells the payment-interest field apart from the
            ' discounts field, since both open the same chart-of-accounts search.
            Variaveis.frm_Nome = Me.Name & "_JurosPag"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click
        Try

            ' Both state-nature buttons open the same CME search with the same arguments. Only the
            ' suffix stored here tells them apart.
            Variaveis.frm_Nome = Me.Name & "_CME_FUF"
            ' Unlike the accounting searches, this call passes "frm_CME" as the second argument of
            ' Centra_Pesquisa.
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_CME_DUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' There is no Try block here, so an exception from ComFocus is not sent to Trata_Erros. The
    ''' same is true of the other one-line focus handlers in this file.
    ''' </summary>
    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.GotFocus
        Call ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.LostFocus
        Try

            Call SemFocus(Me, txt_CME_FUF, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key opens the outside-state nature search exactly as clicking its button does.
    ''' </summary>
    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_FUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        ' Keystrokes are filtered through Numeros in the same way as in the account fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup flow as the account fields, but against TBL_CME. Here a missing code shows a
    ''' nature-specific message and cancels the focus change.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_FUF.Validating
        Try

            ' Matching Variaveis.txt_DescCampo skips validation, as in every Validating handler in
            ' this file.
            If txt_CME_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_FUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque Fora UF."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim ln_Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' CME codes are matched by code alone, with no company or X_TIPO filter. The same
                ' code is valid for every company. For example, 5102 yields WHERE CD_CME = 5102.
                ln_Sql = "SELECT DS_CME" & _
                         " FROM DBO.TBL_CME" & _
                         " WHERE CD_CME = " & txt_CME_FUF.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ln_Sql)

                ln_Sql = String.Empty

                ' RecordCount is reliable here because of the client-side cursor set just above.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    ' The nature description from the first returned row goes into the
                    ' outside-state label.
                    lbl_CME_FUF.Text = rs.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Closing the recordset and dropping the reference follow only the normal path
                ' through the lookup.
                rs.Close()

                rs = Nothing

            Else

                ' Non-numeric or empty text clears the description and the error icon, and does
                ' not cancel the focus change.
                lbl_CME_FUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus
        Call ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus
        ' Unlike the outside-state field, the LostFocus handler here has no Try block.
        Call SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    ''' <summary>
    ''' The search key starts the inside-state nature search through the button handler.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_CME_DUF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        ' The character returned by Numeros replaces the one typed, as in the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the inside-state nature code against TBL_CME, using the same steps and edge cases
    ''' as the outside-state field.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_DUF.Validating
        Try

            If txt_CME_DUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_DUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque Dentro UF."

                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim ln_Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The same code-only filter as the outside-state field, so both fields accept the
                ' same set of codes.
                ln_Sql = "SELECT DS_CME" & _
                         " FROM DBO.TBL_CME" & _
                         " WHERE CD_CME = " & txt_CME_DUF.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ln_Sql)

                ln_Sql = String.Empty

                ' An unknown code keeps focus in the inside-state field and shows the icon at its
                ' middle left.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_CME_DUF.Text = rs.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)

                End If

                rs.Close()

                rs = Nothing

            Else

                lbl_CME_DUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The combo box takes part in the same focus hint and restore calls as the text fields, but it
    ''' has no lookup or validation in this file.
    ''' </summary>
    Private Sub cmb_Segue_NrNF_GotFocus(sender As Object, e As EventArgs) Handles cmb_Segue_NrNF.GotFocus
        Try

            Call ComFocus(Me, cmb_Segue_NrNF, "Seguir Numeração do Formulário na Emissão de NF.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Segue_NrNF_LostFocus(sender As Object, e As EventArgs) Handles cmb_Segue_NrNF.LostFocus
        Try

            Call SemFocus(Me, cmb_Segue_NrNF, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Focus hint for the default nature used when purchase orders are imported into entries.
    ''' </summary>
    Private Sub txt_Cme_Imp_Ord_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_Cme_Imp_Ord_Compra.GotFocus
        Call ComFocus(Me, txt_Cme_Imp_Ord_Compra, "Código da Natureza Padrão para Importação das Ordens de Compras nas Entradas.", 0)
    End Sub

    ''' <summary>
    ''' The search key runs the purchase-order nature button handler, which opens the CME search.
    ''' </summary>
    Private Sub txt_Cme_Imp_Ord_Compra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cme_Imp_Ord_Compra.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Cme_Ord_Compra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cme_Imp_Ord_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_Cme_Imp_Ord_Compra.LostFocus
        Call SemFocus(Me, txt_Cme_Imp_Ord_Compra, 1)
    End Sub

    Private Sub btn_Cme_Ord_Compra_Click(sender As Object, e As EventArgs) Handles btn_Cme_Ord_Compra.Click
        Try

            ' The tag suffix here ends in _CME_Imp_Ordem_Entrada, which differs from the field's
            ' own name, so any code that matches on the tag must use this exact text.
            Variaveis.frm_Nome = Me.Name & "_CME_Imp_Ordem_Entrada"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the purchase-order import nature against TBL_CME with the same skip, numeric
    ''' check, lookup and cancel rules as the other nature fields.
    ''' </summary>
    Private Sub txt_Cme_Imp_Ord_Compra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cme_Imp_Ord_Compra.Validating
        Try

            If txt_Cme_Imp_Ord_Compra.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cme_Imp_Ord_Compra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque Importar Ordem Compras."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim ln_Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Filters by code only, like the other TBL_CME lookups in this file.
                ln_Sql = "SELECT DS_CME" & _
                         " FROM DBO.TBL_CME" & _
                         " WHERE CD_CME = " & txt_Cme_Imp_Ord_Compra.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ln_Sql)

                ln_Sql = String.Empty

                ' When no row is found, focus stays here with a message. When a row is found, the
                ' label below gets its description.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cme_Imp_Ord_Compra, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_Cme_Imp_Ord_Compra.Text = rs.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cme_Imp_Ord_Compra, "", ErrorIconAlignment.MiddleLeft)

                End If

                rs.Close()

                rs = Nothing

            Else

                lbl_Cme_Imp_Ord_Compra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cme_Imp_Ord_Compra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Focus hint for the cash-sale receipts account. This field passes 1 to ComFocus, like the
    ''' other accounting fields.
    ''' </summary>
    Private Sub txt_Conta_CTB_RecebimentoAVista_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_RecebimentoAVista.GotFocus
        Call ComFocus(Me, txt_Conta_CTB_RecebimentoAVista, "Código da Conta Contábil de Recebimentos à Vista.", 1)
    End Sub

    Private Sub txt_Conta_CTB_RecebimentoAVista_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_RecebimentoAVista.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_RecebimentoAVista, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the chart-of-accounts search for the cash-sale receipts field.
    ''' </summary>
    Private Sub txt_Conta_CTB_RecebimentoAVista_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_RecebimentoAVista.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_CTB_RecebimentoAVista_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_RecebimentoAVista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_RecebimentoAVista.KeyPress
        ' Numeros decides which keystrokes reach this field, as for the other account codes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the cash-sale receipts account with the same company and X_TIPO filter as the
    ''' payment-interest account, and uses the same cancel-on-missing rule.
    ''' </summary>
    Private Sub txt_Conta_CTB_RecebimentoAVista_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_RecebimentoAVista.Validating
        Try

            If txt_Conta_CTB_RecebimentoAVista.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_RecebimentoAVista.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Rec. a Vista."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim ln_Sql As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' For example, typing 77 yields WHERE CD_CONTA = 77 AND CD_EMPRESA =
                ' <Codigo_Empresa> AND X_TIPO = 0. Accounts of other companies are therefore
                ' rejected.
                ln_Sql = "SELECT DS_CONTA" & _
                         " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                         " WHERE CD_CONTA = " & txt_Conta_CTB_RecebimentoAVista.Text & _
                         " AND CD_EMPRESA = " & Codigo_Empresa & _
                         " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ln_Sql)

                ln_Sql = String.Empty

                ' Zero rows cancels the focus change and sets the error message on the error
                ' provider.
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_RecebimentoAVista, "Nenhuma Conta Contábil com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_Conta_CTB_RecebimentoAVista.Text = rs.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_RecebimentoAVista, "", ErrorIconAlignment.MiddleLeft)

                End If

                rs.Close()

                rs = Nothing

            Else

                lbl_Conta_CTB_RecebimentoAVista.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_RecebimentoAVista, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the _Recebimento_AVista tag so this lookup can be told apart from the other fields
    ''' that use the chart-of-accounts search.
    ''' </summary>
    Private Sub btn_Conta_CTB_RecebimentoAVista_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_RecebimentoAVista.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Recebimento_AVista"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Focus hint for the cash account used for receipts, passing 1 like the accounting fields.
    ''' </summary>
    Private Sub txt_Conta_Caixa_Recebimentos_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Caixa_Recebimentos.GotFocus
        Call ComFocus(Me, txt_Conta_Caixa_Recebimentos, "Código da Conta Caixa de Recebimentos.", 1)
    End Sub

    Private Sub txt_Conta_Caixa_Recebimentos_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Caixa_Recebimentos.LostFocus
        Call SemFocus(Me, txt_Conta_Caixa_Recebimentos, 1)
    End Sub

    ''' <summary>
    ''' The search key calls btn_Conta_Caixa_Recebimentos_Click in the same way as the other fields.
    ''' </summary>
    Private Sub txt_Conta_Caixa_Recebimentos_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Caixa_Recebimentos.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Caixa_Recebimentos_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character is replaced by the one Numeros returns, as in every other code field on
    ''' this form that has a KeyPress handler.
    ''' </summary>
    Private Sub txt_Conta_Caixa_Recebimentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Caixa_Recebimentos.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
