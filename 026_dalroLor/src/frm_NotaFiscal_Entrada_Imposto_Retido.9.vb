' Handles data entry for the retained taxes (INSS, ISSQN, IRRF, PIS, COFINS and CSLL) on an
' incoming invoice. Every field is wired to the same helpers: ComFocus when it gains focus,
' SemFocus when it loses focus, and a keystroke filter (Numeros for dates, NumerosD for amounts
' and rates). Payment dates are checked by Format_Data, and a rejected date cancels validation.
' Rate fields recalculate their tax value before calling Formata_Campos, and value fields only
' call Formata_Campos. Two buttons open the change log for the current record, and generate
' retention rows from the open incoming invoice form and then reload the grid.
Imports System.ComponentModel

Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

#Region "Validações"

#Region "DataPagamento - Issqn"

    ''' <summary>
    ''' A blank ISSQN payment date is accepted without any check. Any other text is handed to
    ''' Format_Data together with the control, and a False result cancels validation.
    ''' </summary>
    Private Sub txt_DtPagamento_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_ISSQN.Validating

        ' Anything thrown by the checks below goes to the Catch, so an exception never escapes the
        ' Validating event.
        Try

            ' ... Se campo está na variàvel...
            If Trim(txt_DtPagamento_ISSQN.Text) <> "" Then

                ' ... Sair se a data não for válida ...
                If Not Format_Data(txt_DtPagamento_ISSQN, txt_DtPagamento_ISSQN.Text) Then

                    ' Setting Cancel keeps focus in this box under the default WinForms
                    ' AutoValidate behaviour, and it also suppresses the Validated event. The user
                    ' must correct or clear the date before moving on.
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            ' The report joins the exception message, a line break and the current method's name
            ' (obtained through reflection), and sends it with the form name to Trata_Erros.
            ' Cancel is not set on this path, so focus is allowed to leave after an error.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "DataPagamento - IRRF"

    ''' <summary>
    ''' Each field in this file calls ComFocus with the form, the control, a caption text and 0 on
    ''' entry. On exit it calls SemFocus with the form, the control and 1.
    ''' </summary>
    Private Sub txt_DtPagamento_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_IRRF.GotFocus
        ComFocus(Me, txt_DtPagamento_IRRF, "Data de Pagamento do IRRF.", 0)
    End Sub

    ''' <summary>
    ''' Counterpart of the GotFocus handler above for the IRRF payment date.
    ''' </summary>
    Private Sub txt_DtPagamento_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_IRRF.LostFocus
        SemFocus(Me, txt_DtPagamento_IRRF, 1)
    End Sub

    ''' <summary>
    ''' Date boxes filter keystrokes through Numeros, while amount and rate boxes use NumerosD.
    ''' </summary>
    Private Sub txt_DtPagamento_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_IRRF.KeyPress
        ' The typed character's code goes through Numeros, and the code it returns becomes the
        ' character the box receives. The keystroke is therefore replaced rather than simply
        ' accepted or rejected.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rule as the ISSQN date: an empty IRRF date passes, and a date that Format_Data rejects
    ''' holds focus.
    ''' </summary>
    Private Sub txt_DtPagamento_IRRF_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_IRRF.Validating

        Try

            ' ... Se campo está na variàvel...
            If Trim(txt_DtPagamento_IRRF.Text) <> "" Then

                ' ... Sair se a data não for válida ...
                If Not Format_Data(txt_DtPagamento_IRRF, txt_DtPagamento_IRRF.Text) Then

                    ' Cancelling here stops the IRRF date from being left while it is invalid.
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            ' The method name in the message is the Validating handler's own name, which tells the
            ' error report which field was being checked.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "DataPagamento - Pis"

    ''' <summary>
    ''' The caption text passed to ComFocus is the only thing that differs between the date fields'
    ''' GotFocus handlers.
    ''' </summary>
    Private Sub txt_DtPagamento_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_PIS.GotFocus
        ComFocus(Me, txt_DtPagamento_PIS, "Data de Pagamento do PIS.", 0)
    End Sub

    Private Sub txt_DtPagamento_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_PIS.LostFocus
        SemFocus(Me, txt_DtPagamento_PIS, 1)
    End Sub

    Private Sub txt_DtPagamento_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Trim only decides whether the PIS date is checked at all. Format_Data receives the untrimmed
    ''' Text.
    ''' </summary>
    Private Sub txt_DtPagamento_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_PIS.Validating

        Try

            ' ... Se campo está na variàvel...
            If Trim(txt_DtPagamento_PIS.Text) <> "" Then

                ' ... Sair se a data não for válida ...
                If Not Format_Data(txt_DtPagamento_PIS, txt_DtPagamento_PIS.Text) Then

                    ' A PIS date rejected by Format_Data keeps the user in this box.
                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "DataPagamento - Cofins"

    ''' <summary>
    ''' Entry handler for the COFINS payment date, with the same ComFocus arguments as the other
    ''' date fields.
    ''' </summary>
    Private Sub txt_DtPagamento_COFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_COFINS.GotFocus
        ComFocus(Me, txt_DtPagamento_COFINS, "Data de Pagamento do COFINS.", 0)
    End Sub

    Private Sub txt_DtPagamento_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_COFINS.LostFocus
        SemFocus(Me, txt_DtPagamento_COFINS, 1)
    End Sub

    Private Sub txt_DtPagamento_COFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_COFINS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The Try covers both the blank test and Format_Data, so a failure inside Format_Data is
    ''' reported rather than cancelling the field.
    ''' </summary>
    Private Sub txt_DtPagamento_COFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_COFINS.Validating

        Try

            ' ... Se campo está na variàvel...
            If Trim(txt_DtPagamento_COFINS.Text) <> "" Then

                ' ... Sair se a data não for válida ...
                If Not Format_Data(txt_DtPagamento_COFINS, txt_DtPagamento_COFINS.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "DataPagamento - Csll"

    ''' <summary>
    ''' Entry handler for the CSLL payment date.
    ''' </summary>
    Private Sub txt_DtPagamento_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_CSLL.GotFocus
        ComFocus(Me, txt_DtPagamento_CSLL, "Data de Pagamento da CSLL.", 0)
    End Sub

    Private Sub txt_DtPagamento_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_CSLL.LostFocus
        SemFocus(Me, txt_DtPagamento_CSLL, 1)
    End Sub

    Private Sub txt_DtPagamento_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' As with the other payment dates, the CSLL date is optional, but when it is filled in it must
    ''' satisfy Format_Data before focus can move on.
    ''' </summary>
    Private Sub txt_DtPagamento_CSLL_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_CSLL.Validating

        Try

            ' ... Se campo está na variàvel...
            If Trim(txt_DtPagamento_CSLL.Text) <> "" Then

                ' ... Sair se a data não for válida ...
                If Not Format_Data(txt_DtPagamento_CSLL, txt_DtPagamento_CSLL.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Valor INSS"

    ''' <summary>
    ''' Value fields share one pattern: ComFocus on entry, NumerosD on each keystroke, SemFocus on
    ''' exit, and Formata_Campos on validation.
    ''' </summary>
    Private Sub txt_VlINSS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlINSS.GotFocus
        ComFocus(Me, txt_VlINSS, "Valor do INSS.", 0)
    End Sub

    Private Sub txt_VlINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlINSS.KeyPress
        ' KeyPress runs before the character is inserted. Me.ActiveControl is this box at that
        ' moment, so NumerosD sees the text as it was before this keystroke and can decide based
        ' on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlINSS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlINSS.LostFocus
        SemFocus(Me, txt_VlINSS, 1)
    End Sub

    ''' <summary>
    ''' Validation of the INSS value performs no arithmetic and only reformats.
    ''' </summary>
    Private Sub txt_VlINSS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlINSS.Validating
        Try
            ' When the box text equals txt_DescCampo, the handler returns at once and
            ' Formata_Campos is skipped.
            If txt_VlINSS.Text = txt_DescCampo Then Exit Sub

            ' Formata_Campos takes no arguments, so it works from the form's state and not from
            ' this box alone.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor ISSQN"

    Private Sub txt_VlISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN.GotFocus
        ComFocus(Me, txt_VlISSQN, "Valor do ISSQN.", 0)
    End Sub

    Private Sub txt_VlISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlISSQN.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN.LostFocus
        SemFocus(Me, txt_VlISSQN, 1)
    End Sub

    ''' <summary>
    ''' The ISSQN value typed here is kept as entered and is only reformatted. CalcularValorISSQN
    ''' overwrites it only when the ISSQN rate is validated.
    ''' </summary>
    Private Sub txt_VlISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlISSQN.Validating
        Try
            If txt_VlISSQN.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor IRRF"

    Private Sub txt_VlIRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlIRRF.GotFocus
        ComFocus(Me, txt_VlIRRF, "Valor do IRRF.", 0)
    End Sub

    Private Sub txt_VlIRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlIRRF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlIRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlIRRF.LostFocus
        SemFocus(Me, txt_VlIRRF, 1)
    End Sub

    ''' <summary>
    ''' Validation of the IRRF value uses the same txt_DescCampo shortcut and then calls
    ''' Formata_Campos.
    ''' </summary>
    Private Sub txt_VlIRRF_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlIRRF.Validating
        Try
            If txt_VlIRRF.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ValorPis"

    Private Sub txt_VlPIS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPIS.GotFocus
        ComFocus(Me, txt_VlPIS, "valor do PIS.", 0)
    End Sub

    Private Sub txt_VlPIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPIS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPIS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPIS.LostFocus
        SemFocus(Me, txt_VlPIS, 1)
    End Sub

    ''' <summary>
    ''' Validation of the PIS value, handled like the other value fields.
    ''' </summary>
    Private Sub txt_VlPIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPIS.Validating
        Try
            If txt_VlPIS.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ValoCofins"

    Private Sub txt_VlCOFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCofins.GotFocus
        ComFocus(Me, txt_VlCofins, "Valor do Cofins.", 0)
    End Sub

    Private Sub txt_VlCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCOFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCofins.LostFocus
        SemFocus(Me, txt_VlCofins, 1)
    End Sub

    ''' <summary>
    ''' Validation of the COFINS value, handled like the other value fields.
    ''' </summary>
    Private Sub txt_VlCOFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCofins.Validating
        Try
            If txt_VlCofins.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ValoCSLL"

    Private Sub txt_VlCSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCSLL.GotFocus
        ComFocus(Me, txt_VlCSLL, "Valor da CSLL.", 0)
    End Sub

    Private Sub txt_VlCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCSLL.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCSLL.LostFocus
        SemFocus(Me, txt_VlCSLL, 1)
    End Sub

    ''' <summary>
    ''' Validation of the CSLL value, handled like the other value fields.
    ''' </summary>
    Private Sub txt_VlCSLL_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCSLL.Validating
        Try
            If txt_VlCSLL.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaINSS"

    ''' <summary>
    ''' Rate fields share the entry, exit and NumerosD filtering of the value fields. The difference
    ''' is in their Validating handlers.
    ''' </summary>
    Private Sub txt_Aliquota_INSS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_INSS.GotFocus
        ComFocus(Me, txt_Aliquota_INSS, "Aliquota de INSS.", 0)
    End Sub

    Private Sub txt_Aliquota_INSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_INSS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_INSS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_INSS.LostFocus
        SemFocus(Me, txt_Aliquota_INSS, 1)
    End Sub

    ''' <summary>
    ''' Validating a rate recalculates the matching tax value and then formats it.
    ''' </summary>
    Private Sub txt_Aliquota_INSS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_INSS.Validating

        Try
            If txt_Aliquota_INSS.Text = txt_DescCampo Then Exit Sub

            ' The value is computed first so that Formata_Campos, which runs next, formats the new
            ' figure. Calling them in the reverse order would leave the computed value
            ' unformatted. If the base or rate is not numeric, txt_VlINSS keeps its previous
            ' contents.
            CalcularValorINSS()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaISSQN"

    Private Sub txt_Aliquota_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ISSQN.GotFocus
        ComFocus(Me, txt_Aliquota_ISSQN, "Aliquota de ISSQN.", 0)
    End Sub

    Private Sub txt_Aliquota_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_ISSQN.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ISSQN.LostFocus
        SemFocus(Me, txt_Aliquota_ISSQN, 1)
    End Sub

    Private Sub txt_Aliquota_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_ISSQN.Validating

        Try
            If txt_Aliquota_ISSQN.Text = txt_DescCampo Then Exit Sub

            ' Recalculates txt_VlISSQN from the ISSQN base and rate, then formats it, in the same
            ' order as INSS.
            CalcularValorISSQN()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaIRRF"

    Private Sub txt_Aliquota_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_IRRF.GotFocus
        ComFocus(Me, txt_Aliquota_IRRF, "PercentualAliquota do IRRF.", 0)
    End Sub

    Private Sub txt_Aliquota_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_IRRF.LostFocus
        SemFocus(Me, txt_Aliquota_IRRF, 1)
    End Sub

    Private Sub txt_Aliquota_IRRF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_IRRF.Validating

        Try
            If txt_Aliquota_IRRF.Text = txt_DescCampo Then Exit Sub

            ' CalcularValorIRRF runs before Formata_Campos, following the same order as INSS.
            CalcularValorIRRF()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaPis"

    Private Sub txt_Aliquota_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_PIS.GotFocus
        ComFocus(Me, txt_Aliquota_PIS, "Aliquota do PIS.", 0)
    End Sub

    Private Sub txt_Aliquota_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_PIS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_PIS.LostFocus
        SemFocus(Me, txt_Aliquota_PIS, 1)
    End Sub

    Private Sub txt_Aliquota_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_PIS.Validating

        Try
            If txt_Aliquota_PIS.Text = txt_DescCampo Then Exit Sub

            ' CalcularValorPis runs before Formata_Campos.
            CalcularValorPis()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaCofins"

    Private Sub txt_Aliquota_COFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_Cofins.GotFocus
        ComFocus(Me, txt_Aliquota_Cofins, "Aliquota do Cofins.", 0)
    End Sub

    Private Sub txt_Aliquota_COFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_Cofins.LostFocus
        SemFocus(Me, txt_Aliquota_Cofins, 1)
    End Sub

    Private Sub txt_Aliquota_COFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_Cofins.Validating

        Try
            If txt_Aliquota_Cofins.Text = txt_DescCampo Then Exit Sub

            ' CalcularValorCofins runs before Formata_Campos.
            CalcularValorCofins()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "AliquotaCSLL"

    Private Sub txt_Aliquota_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_CSLL.GotFocus
        ComFocus(Me, txt_Aliquota_CSLL, "Aliquota da CSLL.", 0)
    End Sub

    Private Sub txt_Aliquota_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_CSLL.LostFocus
        SemFocus(Me, txt_Aliquota_CSLL, 1)
    End Sub

    Private Sub txt_Aliquota_CSLL_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_CSLL.Validating

        Try
            If txt_Aliquota_CSLL.Text = txt_DescCampo Then Exit Sub

            ' CalcularValorCSLL runs before Formata_Campos.
            CalcularValorCSLL()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "VlTotal PISCOFINS"

    ''' <summary>
    ''' The PIS/COFINS total is typed directly. Nothing in this file derives it from the PIS and
    ''' COFINS values.
    ''' </summary>
    Private Sub txt_VlTotal_PISCOFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_PISCOFINS.GotFocus
        ComFocus(Me, txt_VlTotal_PISCOFINS, "Valor Total Pis/Cofins.", 0)
    End Sub

    Private Sub txt_VlTotal_PISCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTotal_PISCOFINS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_PISCOFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_PISCOFINS.LostFocus
        SemFocus(Me, txt_VlTotal_PISCOFINS, 1)
    End Sub

    ''' <summary>
    ''' Validating the total only reformats it, after the same txt_DescCampo check as the other
    ''' amounts.
    ''' </summary>
    Private Sub txt_VlTotal_PISCOFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTotal_PISCOFINS.Validating
        Try
            If txt_VlTotal_PISCOFINS.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "VlTotal Contábil"

    ''' <summary>
    ''' The accounting total is entered by hand and uses the same NumerosD filtering as the other
    ''' amounts.
    ''' </summary>
    Private Sub txt_VlContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_VlContabil.GotFocus
        ComFocus(Me, txt_VlContabil, "Valor Total Contábil.", 0)
    End Sub

    Private Sub txt_VlContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlContabil.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_VlContabil.LostFocus
        SemFocus(Me, txt_VlContabil, 1)
    End Sub

    ''' <summary>
    ''' Validating the accounting total skips on txt_DescCampo and otherwise calls Formata_Campos.
    ''' </summary>
    Private Sub txt_VlContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlContabil.Validating
        Try
            If txt_VlContabil.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Imposto_Cofins"

    ''' <summary>
    ''' The Imposto_* fields get entry, exit and NumerosD keystroke handling like the amounts.
    ''' </summary>
    Private Sub txt_Imposto_Cofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Imposto_Cofins.GotFocus
        ComFocus(Me, txt_Imposto_Cofins, "Variação Cofins.", 0)
    End Sub

    ''' <summary>
    ''' NumerosD receives the current text of the COFINS variation box, as it does for the other
    ''' amounts.
    ''' </summary>
    Private Sub txt_Imposto_Cofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Imposto_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Imposto_Cofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Imposto_Cofins.LostFocus
        SemFocus(Me, txt_Imposto_Cofins, 1)
    End Sub

#End Region

#Region "Imposto_Pis"

    ''' <summary>
    ''' Entry handler for the PIS variation field. Note that the control is spelled txt_Imposto_PIS
    ''' while the handler uses Pis.
    ''' </summary>
    Private Sub txt_Imposto_Pis_GotFocus(sender As Object, e As EventArgs) Handles txt_Imposto_PIS.GotFocus
        ComFocus(Me, txt_Imposto_PIS, "Variação Pis.", 0)
    End Sub

    Private Sub txt_Imposto_Pis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Imposto_PIS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Imposto_Pis_LostFocus(sender As Object, e As EventArgs) Handles txt_Imposto_PIS.LostFocus
        SemFocus(Me, txt_Imposto_PIS, 1)
    End Sub

#End Region

#Region "Imposto_IRRF"

    ''' <summary>
    ''' Entry handler for the IRRF variation field.
    ''' </summary>
    Private Sub txt_Imposto_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_Imposto_IRRF.GotFocus
        ComFocus(Me, txt_Imposto_IRRF, "Variação IRRF.", 0)
    End Sub

    Private Sub txt_Imposto_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Imposto_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Imposto_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_Imposto_IRRF.LostFocus
        SemFocus(Me, txt_Imposto_IRRF, 1)
    End Sub

#End Region

#Region "Imposto_CSLL"

    ''' <summary>
    ''' Entry handler for the CSLL variation field.
    ''' </summary>
    Private Sub txt_Imposto_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Imposto_CSLL.GotFocus
        ComFocus(Me, txt_Imposto_CSLL, "Variação CSLL.", 0)
    End Sub

    Private Sub txt_Imposto_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Imposto_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Imposto_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Imposto_CSLL.LostFocus
        SemFocus(Me, txt_Imposto_CSLL, 1)
    End Sub

#End Region

#End Region

#Region "Botões"

#Region "Botões BarraTerceira"

    ''' <summary>
    ''' Opens the change-log search for this form, but only when lbl_ID holds a numeric value. With
    ''' a blank or non-numeric ID the click does nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' frm_Nome is assigned before Centra_Pesquisa opens frm_PesqLog_Alteracoes, so it already
        ' names this form when the search window is shown.
        If IsNumeric(lbl_ID.Text) Then

            ' ... Nome do Formulário ...
            frm_Nome = Me.Name

            ' ... Abre o Pesquisa Lig Alterações ...
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    ''' <summary>
    ''' Generates retention rows only while the detail grid is empty. Once rows exist, further
    ''' clicks do nothing and show no message.
    ''' </summary>
    Private Sub btn_Gerar_Retencao_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Retencao.Click

        ' Gerar_Impostos_Retidos receives this form plus the code, entry date and total from
        ' frm_NotaFiscal_Entrada's default instance. That form must therefore already hold the
        ' invoice being worked on.
        If dgv_Detalhamento.RowCount <= 0 Then

            ' ... Vai gerar as informações de im.posto retido para Nota de Entrada ...
            Gerar_Impostos_Retidos(Me, frm_NotaFiscal_Entrada.lbl_Cod.Text, frm_NotaFiscal_Entrada.txt_DtEntrada.Text, frm_NotaFiscal_Entrada.ed_VlTotalNF.Text)

            ' Reloading the grid shows the new rows, and it also makes RowCount positive, which
            ' blocks a second generation on the next click.
            Carrega_Grid_Itens()

        End If

    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' ... Aqui é Onde cálculo o Valor do INSS ....
    ''' </summary>
    Private Sub CalcularValorINSS()

        ' Both IsNumeric tests are evaluated because And does not short-circuit. If either fails,
        ' txt_VlINSS is left unchanged. IsNumeric and CDbl both follow the current culture, so a
        ' comma decimal separator is accepted where that culture uses one.
        If IsNumeric(txt_VlBase_INSS.Text) And IsNumeric(txt_Aliquota_INSS.Text) Then

            ' The value is base × (rate / 100). For example, a base of 2000 with a rate of 5 gives
            ' 2000 × 0.05 = 100. CStr writes the raw Double with no rounding, so a base of 1234.56
            ' with a rate of 3 writes about 37.0368. Rounding and display are left to the
            ' Formata_Campos call that the rate handler makes next.
            txt_VlINSS.Text = CStr(CDbl(txt_VlBase_INSS.Text) * (CDbl(txt_Aliquota_INSS.Text) / 100))

        End If

    End Sub

    ''' <summary>
    ''' ... Aqui é Onde cálculo o Valor do ISSQN ....
    ''' </summary>
    Private Sub CalcularValorISSQN()

        ' Same guard as INSS. A non-numeric ISSQN base or rate leaves txt_VlISSQN unchanged.
        If IsNumeric(txt_VlBase_ISSQN.Text) And IsNumeric(txt_Aliquota_ISSQN.Text) Then

            ' For example, a base of 10000 with a rate of 2.5 gives 10000 × 0.025 = 250, written
            ' unrounded.
            txt_VlISSQN.Text = CStr(CDbl(txt_VlBase_ISSQN.Text) * (CDbl(txt_Aliquota_ISSQN.Text) / 100))

        End If

    End Sub

#End Region

#End Region

End Class
