' Validates the filter fields of a bulk boleto printing form and, from the row selected in the
' titles grid, opens customer-related screens or starts the email send. Each text box follows the
' same pattern: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes every keystroke
' through a character filter, and Validating sets or clears an error icon on
' frm_Principal.ErrorProvider. Some handlers cascade: accepting a start date or start document
' number overwrites the matching end box, and validating the convênio code looks up its
' description and starting nosso número with an ADODB query, then re-runs the nosso número
' validation. The Convenio, NrNosso_Numero and Nr_Copias values are kept in step with their boxes
' by these handlers.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' Trim makes a box holding only spaces count as empty, which clears the end date.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    ' Leaving early keeps focus in the box and skips the icon resets below, so any
                    ' earlier date error stays visible.
                    Exit Sub
                Else
                    ' Each accepted start date replaces whatever end date was typed before, so the
                    ' range defaults to a single day until the end date is edited again.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' The keystroke is replaced by the character code that Numeros returns for it; the same
        ' filter guards the convênio, copies and nosso número boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                Else
                    ' IsDate guards the start date because it may be blank. An end date earlier
                    ' than the start, such as 09/05 against 10/05, gets an error icon but does not
                    ' set e.Cancel, so focus can still leave.
                    If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' Only a blank end box reaches here, and blank text is never a date, so the start
                ' date (possibly also blank) is copied in.
                If IsDate(txt_DtFinal.Text) = False Then txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus
        ComFocus(Me, txt_Convenio, "Código da Convênio.", 0)
    End Sub
    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus
        SemFocus(Me, txt_Convenio, 1)
    End Sub
    Private Sub txt_Convenio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the convênio search exactly as a click on the search
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Convenio_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Convenio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Convenio.Validating
        Try
            ' An empty code clears the description, the nosso número box and Convenio, and shows
            ' the required-field icon without cancelling, so focus may move on.
            If txt_Convenio.Text = "" Then
                lbl_Convenio.Text = ""
                txt_NrNosso_Numero.Text = ""
                Convenio = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' The database lookup runs only when the text differs from txt_DescCampo.
                If txt_Convenio.Text <> txt_DescCampo Then
                    Dim Nr_Convenio As Long
                    ' IsNumeric alone would accept text like "1.5" or "1e3"; Long.TryParse rejects
                    ' those and anything beyond the Long range, so only whole numbers are put into
                    ' the query. Invariant formatting turns "00042" into 42, giving "CD_CONVENIO =
                    ' 42".
                    If IsNumeric(txt_Convenio.Text) = True AndAlso Long.TryParse(Trim(txt_Convenio.Text), Nr_Convenio) Then
                        Dim Rst As New ADODB.Recordset
                        Dim Rst_Msg As String
                        With Rst
                            .ActiveConnection = CnBanco
                            ' A client-side cursor makes ADO fill RecordCount with the real row
                            ' count, which the not-found test below depends on.
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        ' The query is limited to the current company's account, and ISNULL turns
                        ' a missing starting nosso número into 0, so the text box receives "0"
                        ' rather than a database null.
                        Rst_Msg = "SELECT DS_CONVENIO, ISNULL(NR_NOSSO_NUMERO_INI, 0) AS NR_NOSSO_NUMERO_INI FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & Nr_Convenio.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND (CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, Rst_Msg)
                        Rst_Msg = String.Empty
                        If Rst.RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' An unknown code cancels validation, keeping focus in the box until
                            ' it is corrected or emptied.
                            e.Cancel = True
                        Else
                            lbl_Convenio.Text = Rst.Fields("DS_CONVENIO").Value
                            txt_NrNosso_Numero.Text = Rst.Fields("NR_NOSSO_NUMERO_INI").Value
                            ' NrNosso_Numero is copied from the box, so it holds the value as the
                            ' text box formatted it.
                            NrNosso_Numero = txt_NrNosso_Numero.Text
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The recordset is closed on both the found and not-found paths before the
                        ' reference is dropped.
                        Rst.Close()
                        Rst = Nothing
                        Convenio = txt_Convenio.Text
                    Else
                        ' Text that cannot be parsed as a Long, such as pasted non-digits or an
                        ' overlong number, clears the description and nosso número and shows the
                        ' required-field icon.
                        lbl_Convenio.Text = ""
                        txt_NrNosso_Numero.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Re-running the nosso número validation refreshes its icon and NrNosso_Numero
                    ' after the box was filled or cleared above; the fresh CancelEventArgs means
                    ' any cancel it would request is ignored.
                    txt_NrNosso_Numero_Validating(sender, New CancelEventArgs)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Convenio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Convenio.Click
        Try
            ' This form's Name is stored in frm_Nome before the convênio search form is opened.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCopias_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCopias.GotFocus
        ComFocus(Me, txt_NrCopias, "Número de Cópias a Imprimir.", 0)
    End Sub
    Private Sub txt_NrCopias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCopias.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrCopias_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCopias.LostFocus
        SemFocus(Me, txt_NrCopias, 1)
    End Sub
    Private Sub txt_NrCopias_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCopias.Validating
        Try
            ' An empty box clears Nr_Copias, but a filled box does not set it here.
            If txt_NrCopias.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "Número de Cópias é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Nr_Copias = ""
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrNosso_Numero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNosso_Numero.GotFocus
        ComFocus(Me, txt_NrNosso_Numero, "Nosso Número.", 0)
    End Sub
    Private Sub txt_NrNosso_Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrNosso_Numero.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrNosso_Numero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNosso_Numero.LostFocus
        SemFocus(Me, txt_NrNosso_Numero, 1)
    End Sub
    Private Sub txt_NrNosso_Numero_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrNosso_Numero.Validating
        Try
            ' NrNosso_Numero is kept equal to the box text, or emptied when the box is blank.
            If txt_NrNosso_Numero.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "Nosso Número é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                NrNosso_Numero = ""
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "", ErrorIconAlignment.MiddleLeft)
                NrNosso_Numero = txt_NrNosso_Numero.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' The document number boxes use the NumerosP filter rather than Numeros, so the characters
        ' they allow may differ.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Every validation copies the start number into the end box, even when it is empty,
            ' and no start-to-end order check is made for document numbers.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        ' The row count guard ensures CurrentRow exists, and the CD_SACADO check skips rows
        ' without a numeric payer code.
        If dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value) Then
                ' Codigo_Pesquisado and the "CHAMOU_CADASTRO" marker in frm_Nome are set before
                ' frm_Clientes is opened.
                Codigo_Pesquisado = dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Clientes, 0)
            End If
        End If
    End Sub

    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value) Then
                ' The payer code is checked but not passed here; only this form's Name is stored
                ' in frm_Chamou before the credit analysis form opens.
                frm_Chamou = Name
                Centra_Detalhamento(frm_Analise_Credito, 0)
            End If
        End If
    End Sub

    Private Sub btn_HistoricoResumido_Cliente_Click(sender As Object, e As EventArgs) Handles btn_HistoricoResumido_Cliente.Click
        If dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value) Then
                ' Same guards as the other grid buttons; frm_Chamou records this form before the
                ' summary history opens.
                frm_Chamou = Name
                CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
            End If
        End If
    End Sub

    Private Sub btn_Historico_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Historico_Cliente.Click
        If dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value) Then
                ' Same pattern, opening the full history as a child of frm_Principal.
                frm_Chamou = Name
                CentraMDIFilho(frm_Principal, frm_Historico_Clientes, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a warning box titled with the application title; a null or empty msg falls back to the
    ''' default text about unselected boletos or missing addresses.
    ''' </summary>
    Private Sub NaoTemTitulos(Optional msg As String = "")
        Try
            If String.IsNullOrEmpty(msg) Then
                MsgBox("NENHUM BOLETO FOI SELECIONADO!" & vbNewLine & "O ENVIO DE EMAIL É PERMITIDO APENAS PARA BOLETOS COM ENDEREÇO CADASTRADO E SELECIONADOS.", vbExclamation, My.Application.Info.Title)
            Else
                MsgBox(msg, vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            ' Errors here are routed to Trata_Erros with the method name, as in the other
            ' handlers.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Email_Click(sender As Object, e As EventArgs) Handles btn_Email.Click
        Try
            ' The send starts only when Tem_Itens_Selecionados reports marked rows in the X_GERAR
            ' column of the grid and Ds_Boletos; otherwise the default warning is shown.
            If Tem_Itens_Selecionados(dgv_Titulos, Ds_Boletos, "X_GERAR") = True Then
                Enviar_Remessa_Boletos_Email()
            Else
                NaoTemTitulos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
