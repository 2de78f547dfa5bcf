' Handles field events on a form that records additional data for a service order's products:
' band-preparation entry and exit times and notes, a ficha number, and height and width. Most text
' boxes pass GotFocus and LostFocus to ComFocus and SemFocus with a caption and a flag. KeyPress
' passes each typed character through Numeros or NumerosD. Validating either reformats the value
' or rejects it by setting e.Cancel, which keeps focus on the box. The ficha check queries
' TBL_ORDEM_SERVICO_ITENS through the shared connection CnBanco, excluding the order shown on
' frm_Ordem_Servico_Produtos.
Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Private Sub txt_HrEntrada_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Preparacao_Banda.Validating
        Try
            ' A blank time is accepted as is, with no formatting or rejection.
            If Trim(txt_HrEntrada_Preparacao_Banda.Text) = "" Then
                Exit Sub
            End If

            ' Format_Hora gets the box and its text. When it returns False, cancelling validation
            ' keeps the user in the field.
            If Not Format_Hora(txt_HrEntrada_Preparacao_Banda, txt_HrEntrada_Preparacao_Banda.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors are only reported, with the handler's name added. Because e.Cancel stays
            ' unset, validation passes after an exception.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrSaida_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Preparacao_Banda.GotFocus
        Call ComFocus(Me, txt_HrSaida_Preparacao_Banda, "Hora de Saida Preparação Banda.", 0)
    End Sub

    Private Sub txt_HrSaida_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Preparacao_Banda.LostFocus
        Call SemFocus(Me, txt_HrSaida_Preparacao_Banda, 1)
    End Sub

    Private Sub txt_HrSaida_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Preparacao_Banda.KeyPress
        ' The typed character is replaced by the character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_HrSaida_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Preparacao_Banda.Validating
        Try
            If Trim(txt_HrSaida_Preparacao_Banda.Text) = "" Then
                Exit Sub
            End If

            If Not Format_Hora(txt_HrSaida_Preparacao_Banda, txt_HrSaida_Preparacao_Banda.Text) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS_Preparacao_Banda.GotFocus
        Call ComFocus(Me, txt_OBS_Preparacao_Banda, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS_Preparacao_Banda.LostFocus
        Call SemFocus(Me, txt_OBS_Preparacao_Banda, 1)
    End Sub

    Private Sub txt_OrdemServico_Ficha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OrdemServico_Ficha.Validating
        Try
            ' When the text equals txt_DescCampo, no lookup runs and the error icon is left as it
            ' was.
            If txt_OrdemServico_Ficha.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' AndAlso lets the string-to-number comparison run only on numeric text. For example,
            ' "0012" compares as 12 and is looked up, while "0" falls through to clear the error.
            If IsNumeric(txt_OrdemServico_Ficha.Text) AndAlso txt_OrdemServico_Ficha.Text > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço/Ficha."
                ' Lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim rs_PesquisaOs As New ADODB.Recordset
                With rs_PesquisaOs
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim NrFicha As String = Trim(txt_OrdemServico_Ficha.Text)
                    Dim CdOrdem As String = Trim(frm_Ordem_Servico_Produtos.ed_Ordem.Text)

                    Dim cmd_PesquisaOs As New ADODB.Command
                    cmd_PesquisaOs.ActiveConnection = CnBanco
                    cmd_PesquisaOs.CommandType = ADODB.CommandTypeEnum.adCmdText
                    ' Rows belonging to the current order are excluded, so keeping the order's own
                    ' ficha number is not reported as a duplicate.
                    cmd_PesquisaOs.CommandText = "SELECT NR_FICHA_OS, CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE NR_FICHA_OS = ? AND CD_ORDEM <> ?"
                    ' The declared size is kept at 1 or more, so an empty value still gets a
                    ' positive variable-length parameter size.
                    cmd_PesquisaOs.Parameters.Append(cmd_PesquisaOs.CreateParameter("NR_FICHA_OS", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(NrFicha.Length, 1), NrFicha))
                    cmd_PesquisaOs.Parameters.Append(cmd_PesquisaOs.CreateParameter("CD_ORDEM", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(CdOrdem.Length, 1), CdOrdem))

                    ' A client-side static cursor makes RecordCount return the real row count, not
                    ' -1.
                    .Open(cmd_PesquisaOs, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                    ' No other order uses this number, so any earlier error icon is cleared.
                    If .RecordCount = 0 Then ' Mensagens para tratamento de erros.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OrdemServico_Ficha, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Any other order with this number rejects the value and keeps focus in
                        ' the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OrdemServico_Ficha, "Existe outra Ordem de Serviço com este Número de Ordem/Ficha!", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If

                    .Close()
                End With
                rs_PesquisaOs = Nothing

                ' Leaving here stops the duplicate message from being wiped by the clearing call
                ' below.
                Exit Sub
            End If

            ' Reached for non-numeric or non-positive text. It clears the icon without rejecting
            ' the value.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_OrdemServico_Ficha, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrAltura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAltura.GotFocus
        Call ComFocus(Me, txt_NrAltura, "Altura.", 1)
    End Sub

    Private Sub txt_NrAltura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAltura.LostFocus
        Call SemFocus(Me, txt_NrAltura, 1)
    End Sub

    Private Sub txt_NrAltura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAltura.KeyPress
        ' NumerosD also gets the text of the focused control, which during this key press is the
        ' height box itself.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAltura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura.Validating
        ' Reformats the fields on every validation and never cancels, so any value typed here is
        ' accepted.
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrLargura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura.GotFocus
        Call ComFocus(Me, txt_NrLargura, "Largura.", 1)
    End Sub

    Private Sub txt_NrLargura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura.LostFocus
        Call SemFocus(Me, txt_NrLargura, 1)
    End Sub

    Private Sub txt_NrLargura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrLargura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura.Validating
        Call Formata_Campos()
    End Sub

End Class
