' Wires the tax settings form's input boxes to shared helpers. Each box gets a focus-enter hook
' (ComFocus with a caption), a focus-leave hook (SemFocus), a key filter whose returned code
' replaces the typed character, and a Validating handler. Percentage and minimum-value boxes call
' Formata_Campos unless the box holds txt_DescCampo. Date boxes go through Format_Data and can
' cancel the focus change, and the code box looks up TBL_IMPOSTOS and either loads the record
' through Localizar or resets the form with Novo(0). The tributação combo enables the three
' Simples Nacional credit boxes only at list position 2, and the history button records this
' form's name in frm_Nome before opening the change-log search.
Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

    Private Sub txt_PrCredito_Simples_Nacional_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_PrCredito_Simples_Nacional.KeyPress
        ' The active control's text is passed instead of sender's, because while a key is pressed
        ' in this box it is the active control. NumerosD therefore gets the current content along
        ' with the key code, and the character for the code it returns replaces the key the user
        ' typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' This handler has no Try block, so an exception from the validation helper or from
    ''' Formata_Campos is not routed to Trata_Erros the way it is in the minimum-value handlers.
    ''' </summary>
    Private Sub txt_PrCredito_Simples_Nacional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_PrCredito_Simples_Nacional.Validating
        Dim _CampoTexto As TextBox = CType(sender, TextBox)

        ' The helper is called in the Dim, before the If, so it runs for every value, including
        ' txt_DescCampo. Reformatting happens only when it returns True and the text differs from
        ' txt_DescCampo.
        Dim ValidarCampoNumericoFlutuante As Boolean = FuncoesPraticagem.ValidarCampoNumericoFlutuante(_CampoTexto)
        If ValidarCampoNumericoFlutuante = True AndAlso
           Me.txt_PrCredito_Simples_Nacional.Text <> txt_DescCampo Then
            Formata_Campos()
        End If
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Industria_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Industria.GotFocus
        ' Every GotFocus handler in this file passes a fixed caption and 0 to ComFocus, and every
        ' LostFocus handler passes 1 to SemFocus.
        ComFocus(Me, txt_PrCredito_Simples_Nacional_Industria, "Percentual de Crédito Simples Nacional Indústria.", 0)
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Industria_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Industria.LostFocus
        SemFocus(Me, txt_PrCredito_Simples_Nacional_Industria, 1)
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Industria_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Industria.KeyPress
        ' The same decimal key filter as the general credit box, fed with this box's current text.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Industria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Industria.Validating
        Dim _CampoTexto As TextBox = CType(sender, TextBox)

        ' The same rule as the general credit box: the helper's verdict must be True and the text
        ' must not be txt_DescCampo before Formata_Campos runs.
        Dim ValidarCampoNumericoFlutuante As Boolean = FuncoesPraticagem.ValidarCampoNumericoFlutuante(_CampoTexto)
        If ValidarCampoNumericoFlutuante = True AndAlso
           Me.txt_PrCredito_Simples_Nacional_Industria.Text <> txt_DescCampo Then
            Formata_Campos()
        End If
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Transporte_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Transporte.GotFocus
        ComFocus(Me, txt_PrCredito_Simples_Nacional_Transporte, "Percentual de Crédito Simples Nacional Transporte.", 0)
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Transporte_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Transporte.LostFocus
        SemFocus(Me, txt_PrCredito_Simples_Nacional_Transporte, 1)
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Transporte_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Transporte.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCredito_Simples_Nacional_Transporte_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_PrCredito_Simples_Nacional_Transporte.Validating
        Dim _CampoTexto As TextBox = CType(sender, TextBox)

        ' The transport credit box repeats the industry box's check, so changing the rule means
        ' editing all three credit handlers.
        Dim ValidarCampoNumericoFlutuante As Boolean = FuncoesPraticagem.ValidarCampoNumericoFlutuante(_CampoTexto)
        If ValidarCampoNumericoFlutuante = True AndAlso
           Me.txt_PrCredito_Simples_Nacional_Transporte.Text <> txt_DescCampo Then
            Formata_Campos()
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
    Handles btn_Historico_Alteracoes.Click
        ' The log search opens only when lbl_Cod holds a number. With an empty or non-numeric
        ' label the click does nothing.
        If IsNumeric(lbl_Cod.Text) = True Then
            ' frm_Nome is assigned before Centra_Pesquisa, so it already names this form when the
            ' change-log search form is opened.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub cmb_Tributacao_SelectedValueChanged(sender As Object, e As System.EventArgs) _
    Handles cmb_Tributacao.SelectedValueChanged
        ' The comparison below is against the combo's list position, not its value. Reordering the
        ' combo's items therefore changes which entry enables the credit fields.
        Const _Tributacao_Simples_Nacional As Byte = 2

        ' Example: SelectedIndex 2 enables the three credit boxes and their labels. Any other
        ' index, including -1 when nothing is selected, disables all six controls.
        If Me.cmb_Tributacao.SelectedIndex = _Tributacao_Simples_Nacional Then
            Me.txt_PrCredito_Simples_Nacional.Enabled = True
            Me.lab_PrCredito_Simples_Nacional.Enabled = True
            Me.txt_PrCredito_Simples_Nacional_Industria.Enabled = True
            Me.lab_PrCredito_Simples_Nacional_Industria.Enabled = True
            Me.txt_PrCredito_Simples_Nacional_Transporte.Enabled = True
            Me.lab_PrCredito_Simples_Nacional_Transporte.Enabled = True
        Else
            Me.txt_PrCredito_Simples_Nacional.Enabled = False
            Me.lab_PrCredito_Simples_Nacional.Enabled = False
            Me.txt_PrCredito_Simples_Nacional_Industria.Enabled = False
            Me.lab_PrCredito_Simples_Nacional_Industria.Enabled = False
            Me.txt_PrCredito_Simples_Nacional_Transporte.Enabled = False
            Me.lab_PrCredito_Simples_Nacional_Transporte.Enabled = False
        End If
    End Sub

    Private Sub txt_VlMinimo_Retencao_INSS_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_VlMinimo_Retencao_INSS.GotFocus
        ComFocus(Me, txt_VlMinimo_Retencao_INSS, "Valor Minimo de Retenção INSS.", 0)
    End Sub

    Private Sub txt_VlMinimo_Retencao_INSS_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_VlMinimo_Retencao_INSS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMinimo_Retencao_INSS_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_VlMinimo_Retencao_INSS.LostFocus
        SemFocus(Me, txt_VlMinimo_Retencao_INSS, 1)
    End Sub

    Private Sub txt_VlMinimo_Retencao_INSS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_VlMinimo_Retencao_INSS.Validating
        Try
            ' With txt_DescCampo in the box, formatting is skipped. Because e.Cancel is never set,
            ' focus moves on in every case, even when Formata_Campos throws and Trata_Erros
            ' receives the message with this handler's name.
            If Me.txt_VlMinimo_Retencao_INSS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMinimo_Retencao_ISS_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_VlMinimo_Retencao_ISS.GotFocus
        ComFocus(Me, txt_VlMinimo_Retencao_ISS, "Valor Minimo de Retenção ISS.", 0)
    End Sub

    Private Sub txt_VlMinimo_Retencao_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_VlMinimo_Retencao_ISS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMinimo_Retencao_ISS_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_VlMinimo_Retencao_ISS.LostFocus
        SemFocus(Me, txt_VlMinimo_Retencao_ISS, 1)
    End Sub

    Private Sub txt_VlMinimo_Retencao_ISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_VlMinimo_Retencao_ISS.Validating
        Try
            ' The same skip-then-format rule as the INSS box, with errors reported instead of
            ' propagating.
            If Me.txt_VlMinimo_Retencao_ISS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMinimo_Retencao_IRRF_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_VlMinimo_Retencao_IRRF.GotFocus
        ComFocus(Me, txt_VlMinimo_Retencao_IRRF, "Valor Minimo de Retenção IRRF.", 0)
    End Sub

    Private Sub txt_VlMinimo_Retencao_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_VlMinimo_Retencao_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMinimo_Retencao_IRRF_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_VlMinimo_Retencao_IRRF.LostFocus
        SemFocus(Me, txt_VlMinimo_Retencao_IRRF, 1)
    End Sub

    Private Sub txt_VlMinimo_Retencao_IRRF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_VlMinimo_Retencao_IRRF.Validating
        Try
            ' The same skip-then-format rule for the IRRF minimum.
            If Me.txt_VlMinimo_Retencao_IRRF.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_DtInicio.GotFocus
        ComFocus(Me, txt_DtInicio, "Data de Início.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_DtInicio.LostFocus
        SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_DtInicio.KeyPress
        ' Date boxes filter keys with Numeros, which receives only the key code, unlike the
        ' decimal boxes that also pass the current text to NumerosD.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_DtInicio.Validating
        Try
            ' An empty date only sets a message on the main form's ErrorProvider. e.Cancel stays
            ' False, so focus can still leave the box.
            If Me.txt_DtInicio.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio,
                              "A Data de Início é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Text made only of spaces passes the first test but fails this one, so it is
                ' neither flagged nor formatted. Otherwise Format_Data receives the box and its
                ' text, and a False result cancels validation so that focus stays here.
                If Trim(Me.txt_DtInicio.Text) <> "" Then
                    Dim va As Boolean = Format_Data(txt_DtInicio, Me.txt_DtInicio.Text)
                    If va = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEncerramento_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_DtEncerramento.GotFocus
        ComFocus(Me, txt_DtEncerramento, "Data de Encerramento.", 0)
    End Sub

    Private Sub txt_DtEncerramento_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_DtEncerramento.LostFocus
        SemFocus(Me, txt_DtEncerramento, 1)
    End Sub

    Private Sub txt_DtEncerramento_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_DtEncerramento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEncerramento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
Handles txt_DtEncerramento.Validating
        Try
            ' The same rules as the start date: empty text sets a message without cancelling, and
            ' a False from Format_Data keeps focus in the box.
            If Me.txt_DtEncerramento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEncerramento,
                              "A Data de Encerramento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(Me.txt_DtEncerramento.Text) <> "" Then
                    Dim va As Boolean = Format_Data(txt_DtEncerramento, Me.txt_DtEncerramento.Text)
                    If va = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pis_Rentecoes_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_Pis_Retencoes.GotFocus
        ComFocus(Me, txt_Pis_Retencoes, "Percentual Pis Retenção.", 0)
    End Sub

    Private Sub txt_Pis_Rentecoes_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_Pis_Retencoes.KeyPress
        ' The PIS retention percentage uses the same decimal key filter as the credit and
        ' minimum-value boxes.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Pis_Rentecoes_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_Pis_Retencoes.LostFocus
        SemFocus(Me, txt_Pis_Retencoes, 1)
    End Sub

    Private Sub txt_Pis_Rentecoes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Pis_Retencoes.Validating
        Try
            ' With txt_DescCampo in the box, formatting is skipped; any other text goes through
            ' Formata_Campos, and errors go to Trata_Erros.
            If Me.txt_Pis_Retencoes.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cofins_Rentecoes_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_Cofins_Retencoes.GotFocus
        ComFocus(Me, txt_Cofins_Retencoes, "Percentual Cofins Retenção.", 0)
    End Sub

    Private Sub txt_Cofins_Rentecoes_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_Cofins_Retencoes.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Cofins_Rentecoes_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_Cofins_Retencoes.LostFocus
        SemFocus(Me, txt_Cofins_Retencoes, 1)
    End Sub

    Private Sub txt_Cofins_Rentecoes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Cofins_Retencoes.Validating
        Try
            ' The COFINS retention box follows the same skip-then-format rule as the PIS box.
            If Me.txt_Cofins_Retencoes.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_Codigo.KeyPress
        ' The search code is filtered through Numeros, like the date boxes, so the current text is
        ' not consulted.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Codigo.Validating
        Try
            ' Leaving the box with txt_DescCampo returns before the status bar is touched, so the
            ' "Pronto." reset below is not reached.
            If Me.txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text skips the lookup entirely but still reaches the status reset at the
            ' end.
            If IsNumeric(Me.txt_Codigo.Text) = True Then
                Dim _Rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents pumps pending messages so the status label repaints with the waiting
                ' text before the query blocks the UI thread.
                Application.DoEvents()

                Dim _Sql As String

                With _Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is needed because RecordCount is tested below. With a
                    ' server-side forward-only cursor ADO reports -1, and the not-found branch
                    ' would run even for an existing code.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' CLng normalises the text before it is placed in the SQL. For example, "0042"
                    ' becomes "42", giving WHERE (CD_ID = 42).
                    _Sql = "SELECT CD_ID FROM DBO.TBL_IMPOSTOS WHERE (CD_ID = " & CLng(Me.txt_Codigo.Text).ToString() & ")"
                End With

                ' Abrir_RecordSet receives this handler's name and the form name along with the
                ' recordset and query. _Sql is emptied afterwards because it is not used again.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                _Sql = String.Empty

                With _Rst
                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado is set before Localizar is called, so it already holds
                        ' the found CD_ID when Localizar runs.
                        Codigo_Pesquisado = .Fields("CD_ID").Value
                        Localizar()
                    Else
                        ' No match: the user is told the code serves only for searching. Focus
                        ' moves to txt_Empresa if it is enabled, the code box is cleared, and
                        ' Novo(0) is called.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)
                        If Me.txt_Empresa.Enabled = True Then Me.txt_Empresa.Focus()
                        Me.txt_Codigo.Text = ""
                        Novo(0)
                    End If

                    ' The recordset is closed on both branches before its reference is dropped.
                    .Close()
                End With

                _Rst = Nothing
            End If

            ' The status returns to "Pronto." for both numeric and non-numeric input. If an
            ' exception is thrown above, this line is skipped and the waiting message stays until
            ' something else sets the status.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlrMinimoRetencoesPISCOFINSCSLL_GotFocus(sender As Object, e As EventArgs) _
    Handles txt_VlrMinimoRetencoesPISCOFINSCSLL.GotFocus
        ComFocus(Me, txt_VlrMinimoRetencoesPISCOFINSCSLL, "Valor Minimo de Retenção PIS/COFINS/CSLL.", 0)
    End Sub

    Private Sub txt_VlrMinimoRetencoesPISCOFINSCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txt_VlrMinimoRetencoesPISCOFINSCSLL.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlrMinimoRetencoesPISCOFINSCSLL_LostFocus(sender As Object, e As System.EventArgs) _
    Handles txt_VlrMinimoRetencoesPISCOFINSCSLL.LostFocus
        SemFocus(Me, txt_VlrMinimoRetencoesPISCOFINSCSLL, 1)
    End Sub

    Private Sub txt_VlrMinimoRetencoesPISCOFINSCSLL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txt_VlrMinimoRetencoesPISCOFINSCSLL.Validating
        Try
            ' The minimum PIS/COFINS/CSLL retention box follows the same skip-then-format rule as
            ' the other minimum-value boxes, with errors passed to Trata_Erros.
            If Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
