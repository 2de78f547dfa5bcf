' Sets up the header alignment of the receivable and payable grids, and runs the focus, keystroke
' and validation events for four pairs of date-range text boxes: the general period, the emission
' period, and the due-date and emission periods of the receivable filter. Each box sends GotFocus
' and LostFocus to the shared ComFocus and SemFocus helpers, and passes every typed character
' through Numeros. On Validating, each box formats its text with Format_Data and keeps the pair
' consistent. An initial box fills a blank final box with its own date, or hands off to the final
' box's Validating handler. A final box copies itself into a blank initial box and flags a final
' date earlier than the initial one on the ErrorProvider owned by frm_Principal. Every handler
' routes exceptions to Trata_Erros with the current method's name.
Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up each column by its designer name and sets its header alignment. Checkbox, document
    ''' number and date headers are centred, and money headers are right-aligned to match their
    ''' numeric cells. The payable grid's columns carry a _CP suffix, so its names differ from the
    ''' receivable grid's. If any name is not found, the exception jumps straight to the Catch, and
    ''' every assignment after it is skipped, including the AutoGenerateColumns lines.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Contas_AReceber.Columns("X_BAIXAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_RECEBIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Contas_APagar.Columns("X_BAIXAR_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("NR_DOCUMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DT_EMISSAO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DT_VENCIMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("VL_PARCELA_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_PAGAMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_SALDO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, a later DataSource binding only fills the columns
            ' defined in the designer, whose names the lines above depend on. It adds no extra
            ' columns for the other fields of the source.
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Contas_APagar.AutoGenerateColumns = False
        Catch ex As Exception
            ' The message sent to Trata_Erros is the exception text, a line break, and the label
            ' plus this method's name from reflection, so the log shows which handler failed; the
            ' form name goes as the second argument.
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " EVENTOS DE CONTROLE DO FOCO "

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ' ComFocus receives the form, the box, a caption text and the number 0, while the
        ' LostFocus handler below calls SemFocus with 1; every date box in this region uses the
        ' same pair of calls.
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The typed character is swapped for the one whose code Numeros returns for it, so all key
        ' filtering for this box happens inside that helper; every date box in this region uses
        ' the same line.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the start of the general period, keeping the pair either both filled or both
    ''' blank, and leaves the order check to the final box's handler.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                ' Format_Data is given both the box and its text; a False result cancels the
                ' event, which keeps focus in this box until the date is corrected or erased.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A blank final date is filled with the initial one, giving a single-day
                    ' range, so a search never runs with only one end of the period.
                    If Trim(txt_DtFinal.Text) = "" Then
                        txt_DtFinal.Text = txt_DtInicial.Text
                    Else
                        ' The same CancelEventArgs is passed on, so if the final box's text fails
                        ' Format_Data, this box's validation is cancelled too. Exit Sub skips the
                        ' clearing below, so an order error the final handler just set stays
                        ' visible.
                        txt_DtFinal_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                ' Erasing the initial date also erases the final date, so the period is dropped as
                ' a whole rather than left half-open.
                txt_DtFinal.Text = ""
            End If
            ' Error icons on both boxes are cleared only on the paths that reach here: the initial
            ' box was emptied, or the final box was just filled with a copy of it.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the end of the general period; it is also called directly from the initial box's
    ''' handler with that handler's event arguments.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A blank initial date takes the final one before the comparison, so CDate
                    ' below always has two values to compare.
                    If Trim(txt_DtInicial.Text) = "" Then
                        txt_DtInicial.Text = txt_DtFinal.Text
                    End If
                    ' CDate compares real dates, not text, so day and month order in the string
                    ' does not affect the result. If the initial text cannot be converted, the
                    ' exception goes to the Catch and no icon changes.
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        ' A reversed range is shown as an icon on the final box only; e.Cancel is
                        ' left alone, so focus may still move on while the message stays visible.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Both icons are cleared together because an order error may have been set
                        ' on either call path into this handler.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' This branch is reached only when the text is blank, and IsDate is False for
                ' blank text, so the final box is always refilled from the initial one. If both
                ' are blank, they stay blank. Error icons are not touched here.
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ' Same focus, keystroke and validation pattern as the general period, applied to the
        ' emission-date pair, with its own caption.
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Start of the emission period: formats the date, fills a blank final date, or hands off to
    ''' the final handler, exactly as in the general-period pair.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                If Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_DtEmissao_Final.Text) = "" Then
                        txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                    Else
                        ' Passing e on means a bad final emission date also cancels this box's
                        ' validation; Exit Sub keeps any order error the final handler set.
                        txt_DtEmissao_Final_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                ' Clearing the initial emission date clears the final one so the filter is dropped
                ' as a whole.
                txt_DtEmissao_Final.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' End of the emission period: copies into a blank initial date, then checks order and sets or
    ''' clears the emission-specific message.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_DtEmissao_Inicial.Text) = "" Then
                        txt_DtEmissao_Inicial.Text = txt_DtEmissao_Final.Text
                    End If
                    ' Dates are compared after conversion, so equal dates pass and clear both
                    ' icons; only a strictly earlier final date is flagged.
                    If CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' Blank final text always fails IsDate, so the box takes the initial emission
                ' date, or stays blank if that is blank too.
                If IsDate(txt_DtEmissao_Final.Text) = False Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Due-date pair of the receivable filter, with the same behaviour as the general period and
    ''' its own controls.
    ''' </summary>
    Private Sub txt_Ven_DataInicial_Receber_GotFocus(sender As Object, e As EventArgs) Handles txt_Ven_DataInicial_Receber.GotFocus
        ComFocus(Me, txt_Ven_DataInicial_Receber, "Data Inicial.", 0)
    End Sub

    Private Sub txt_Ven_DataInicial_Receber_LostFocus(sender As Object, e As EventArgs) Handles txt_Ven_DataInicial_Receber.LostFocus
        SemFocus(Me, txt_Ven_DataInicial_Receber, 1)
    End Sub

    Private Sub txt_Ven_DataInicial_Receber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ven_DataInicial_Receber.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Start of the receivable due-date range; a failed format cancels the event, and a filled
    ''' final box is rechecked through its own handler.
    ''' </summary>
    Private Sub txt_Ven_DataInicial_Receber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Ven_DataInicial_Receber.Validating
        Try
            If Trim(txt_Ven_DataInicial_Receber.Text) <> "" Then
                If Format_Data(txt_Ven_DataInicial_Receber, txt_Ven_DataInicial_Receber.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_Ven_DataFinal_Receber.Text) = "" Then
                        txt_Ven_DataFinal_Receber.Text = txt_Ven_DataInicial_Receber.Text
                    Else
                        ' The call shares the event arguments, so a cancel or order error raised
                        ' by the final handler is what decides this box's outcome.
                        txt_Ven_DataFinal_Receber_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                ' An empty start date clears the end date, keeping the receivable due-date filter
                ' both-or-neither.
                txt_Ven_DataFinal_Receber.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Ven_DataInicial_Receber, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Ven_DataFinal_Receber, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ven_DataFinal_Receber_GotFocus(sender As Object, e As EventArgs) Handles txt_Ven_DataFinal_Receber.GotFocus
        ComFocus(Me, txt_Ven_DataFinal_Receber, "Data Final.", 0)
    End Sub

    Private Sub txt_Ven_DataFinal_Receber_LostFocus(sender As Object, e As EventArgs) Handles txt_Ven_DataFinal_Receber.LostFocus
        SemFocus(Me, txt_Ven_DataFinal_Receber, 1)
    End Sub

    Private Sub txt_Ven_DataFinal_Receber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ven_DataFinal_Receber.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' End of the receivable due-date range: fills a blank start date, then compares the two
    ''' converted dates.
    ''' </summary>
    Private Sub txt_Ven_DataFinal_Receber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Ven_DataFinal_Receber.Validating
        Try
            If Trim(txt_Ven_DataFinal_Receber.Text) <> "" Then
                If Format_Data(txt_Ven_DataFinal_Receber, txt_Ven_DataFinal_Receber.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_Ven_DataInicial_Receber.Text) = "" Then
                        txt_Ven_DataInicial_Receber.Text = txt_Ven_DataFinal_Receber.Text
                    End If
                    ' The comparison uses the start date only after it may have been filled from
                    ' this box, so a lone end date becomes a single-day range with no error.
                    If CDate(txt_Ven_DataFinal_Receber.Text) < CDate(txt_Ven_DataInicial_Receber.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ven_DataFinal_Receber, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ven_DataInicial_Receber, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ven_DataFinal_Receber, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' Whitespace-only text fails IsDate, so the end date is always replaced by the
                ' start date in this branch.
                If IsDate(txt_Ven_DataFinal_Receber.Text) = False Then
                    txt_Ven_DataFinal_Receber.Text = txt_Ven_DataInicial_Receber.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Emission-date pair of the receivable filter, following the same pattern with emission
    ''' captions and messages.
    ''' </summary>
    Private Sub txt_Emi_DataInicial_Receber_GotFocus(sender As Object, e As EventArgs) Handles txt_Emi_DataInicial_Receber.GotFocus
        ComFocus(Me, txt_Emi_DataInicial_Receber, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_Emi_DataInicial_Receber_LostFocus(sender As Object, e As EventArgs) Handles txt_Emi_DataInicial_Receber.LostFocus
        SemFocus(Me, txt_Emi_DataInicial_Receber, 1)
    End Sub

    Private Sub txt_Emi_DataInicial_Receber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Emi_DataInicial_Receber.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Start of the receivable emission range, validated the same way as the other initial boxes.
    ''' </summary>
    Private Sub txt_Emi_DataInicial_Receber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Emi_DataInicial_Receber.Validating
        Try
            If Trim(txt_Emi_DataInicial_Receber.Text) <> "" Then
                If Format_Data(txt_Emi_DataInicial_Receber, txt_Emi_DataInicial_Receber.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_Emi_DataFinal_Receber.Text) = "" Then
                        txt_Emi_DataFinal_Receber.Text = txt_Emi_DataInicial_Receber.Text
                    Else
                        ' Delegating with the same e lets a bad end date block leaving this box as
                        ' well; Exit Sub preserves the result the end handler set.
                        txt_Emi_DataFinal_Receber_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                ' Emptying the start date empties the end date so no half-open emission range
                ' remains.
                txt_Emi_DataFinal_Receber.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Emi_DataInicial_Receber, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Emi_DataFinal_Receber, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Emi_DataFinal_Receber_GotFocus(sender As Object, e As EventArgs) Handles txt_Emi_DataFinal_Receber.GotFocus
        ComFocus(Me, txt_Emi_DataFinal_Receber, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_Emi_DataFinal_Receber_LostFocus(sender As Object, e As EventArgs) Handles txt_Emi_DataFinal_Receber.LostFocus
        SemFocus(Me, txt_Emi_DataFinal_Receber, 1)
    End Sub

    Private Sub txt_Emi_DataFinal_Receber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Emi_DataFinal_Receber.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' End of the receivable emission range: formats, fills a blank start date, then checks that
    ''' the end is not earlier than the start.
    ''' </summary>
    Private Sub txt_Emi_DataFinal_Receber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Emi_DataFinal_Receber.Validating
        Try
            If Trim(txt_Emi_DataFinal_Receber.Text) <> "" Then
                If Format_Data(txt_Emi_DataFinal_Receber, txt_Emi_DataFinal_Receber.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_Emi_DataInicial_Receber.Text) = "" Then
                        txt_Emi_DataInicial_Receber.Text = txt_Emi_DataFinal_Receber.Text
                    End If
                    If CDate(txt_Emi_DataFinal_Receber.Text) < CDate(txt_Emi_DataInicial_Receber.Text) Then
                        ' Only the end box gets the message, and the event is not cancelled, so
                        ' the range can stay reversed with the icon showing.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Emi_DataFinal_Receber, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Emi_DataInicial_Receber, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Emi_DataFinal_Receber, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' Blank end text never passes IsDate, so the end box is refilled from the start
                ' box here, and any existing icons are left unchanged.
                If IsDate(txt_Emi_DataFinal_Receber.Text) = False Then
                    txt_Emi_DataFinal_Receber.Text = txt_Emi_DataInicial_Receber.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
