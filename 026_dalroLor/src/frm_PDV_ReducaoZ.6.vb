' Handles the input events of the Z-reduction entry form: a printer-code lookup, and a set of
' number, date, hour, value and counter fields. The printer code is looked up in the
' SEL_PDV_IMPRESSORAS view, and a match fills in the printer, branch and company codes and
' descriptions. Each field filters keystrokes through Numeros or NumerosD and calls ComFocus and
' SemFocus on focus changes. Its Validating handler then reports problems through the shared
' frm_Principal.ErrorProvider via Provider_Erro. Any exception is passed to Trata_Erros with the
' handler's name and the form's name, not rethrown. Most handlers skip all checks when the text
' equals Variaveis.txt_DescCampo.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_PDV_ReducaoZ
    Inherits Form

    ''' <summary>
    ''' Validates the printer code and loads the rows tied to it. Only a code that finds no record
    ''' sets e.Cancel and keeps focus in the box. An empty or non-numeric code shows the error icon
    ''' but still lets focus move on.
    ''' </summary>
    Private Sub txt_Impressora_Validating(sender As Object, e As CancelEventArgs) Handles txt_Impressora.Validating
        Try
            ' The empty check runs before the txt_DescCampo check, so a blank box always gets the
            ' required-field message and its description label is cleared.
            If txt_Impressora.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Impressora.Text = ""
                Exit Sub
            End If
            If txt_Impressora.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' Only text that IsNumeric accepts reaches the query, where it is joined straight into
            ' the WHERE clause as a number. Any other text falls to the Else branch below.
            If IsNumeric(txt_Impressora.Text) Then
                ' The status text is set and DoEvents is called so the message repaints before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim rs As New Recordset, rsConsulta As String
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor is needed for the RecordCount test below to give a
                    ' real count. A server-side forward-only cursor reports -1, and the zero test
                    ' would never match.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    rsConsulta = "SELECT CD_IMPRESSORA, DS_IMPRESSORA, CD_FILIAL, CD_EMPRESA, DS_FILIAL, DS_EMPRESA FROM DBO.SEL_PDV_IMPRESSORAS WHERE CD_IMPRESSORA  = " & txt_Impressora.Text
                    Try
                    ' The current method name and the form name go to Abrir_RecordSet together
                    ' with the query text that opens rs.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, rsConsulta)
                    rsConsulta = String.Empty
                    ' No matching printer means the code is rejected. The error icon is shown, the
                    ' description is cleared, and e.Cancel keeps focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        lbl_Impressora.Text = ""
                        e.Cancel = True
                    Else
                        ' Fields are read from the current record, which right after opening is
                        ' the first row. If a code returned several rows, only the first would be
                        ' used.
                        lbl_Impressora.Text = .Fields("DS_IMPRESSORA").Value

                        ' The branch and company codes come from the printer row, not from user
                        ' input. Choosing a printer overwrites whatever ed_Filial and ed_Empresa
                        ' held before.
                        ed_Filial.Text = .Fields("CD_FILIAL").Value
                        ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        ' An empty message clears the icon. The icons on ed_Empresa and ed_Filial
                        ' are cleared as well, because a valid printer has just supplied both
                        ' values.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    ' The Finally closes the recordset even when reading a field throws. That
                    ' exception then reaches the outer Catch and is reported through Trata_Erros.
                    Fechar_Recordset(rs)
                    End Try
                End With
                rs = Nothing
            Else
                ' Non-numeric text reuses the required-field message and does not set e.Cancel, so
                ' the user can leave the box with the bad code in it.
                lbl_Impressora.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' When an error is reported here, e.Cancel stays as it was, so focus can still leave
            ' the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Impressora_Click(sender As Object, e As EventArgs) Handles btn_Impressora.Click
        Try
            ' frm_Nome is assigned before Centra_Pesquisa runs, so the shared variable already
            ' holds this form's name when the printer search form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCOO_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCOO.GotFocus
        ' The COO and coupon-number fields pass 1 to ComFocus. The date, hour, value and counter
        ' fields pass 0.
        ComFocus(Me, txt_NrCOO, "Número do COO da Redução Z.", 1)
    End Sub
    Private Sub txt_NrCOO_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCOO.LostFocus
        SemFocus(Me, txt_NrCOO, 1)
    End Sub

    Private Sub txt_NrCOO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCOO.KeyPress
        ' The typed character goes to Numeros as its character code. Whatever code Numeros returns
        ' becomes the key the box receives, so Numeros alone decides what is accepted.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the printer handler, this one checks txt_DescCampo before the empty test. It never
    ''' sets e.Cancel, so a missing COO only shows the icon.
    ''' </summary>
    Private Sub txt_NrCOO_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCOO.Validating
        Try
            If txt_NrCOO.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If txt_NrCOO.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCOO, "Número do COO é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any non-empty text clears the icon. No range or format check is made, because
                ' keystrokes are already filtered by Numeros.
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCOO, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCupom_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCupom_Inicial.GotFocus
        ComFocus(Me, txt_NrCupom_Inicial, "Número do Cupom Fiscal Inicial.", 1)
    End Sub
    Private Sub txt_NrCupom_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCupom_Inicial.LostFocus
        SemFocus(Me, txt_NrCupom_Inicial, 1)
    End Sub

    Private Sub txt_NrCupom_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCupom_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same rule as the COO field: an empty value flags the icon without blocking focus, and any
    ''' other text clears it.
    ''' </summary>
    Private Sub txt_NrCupom_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCupom_Inicial.Validating
        Try
            If txt_NrCupom_Inicial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If txt_NrCupom_Inicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom_Inicial, "Número do Cupom Fiscal Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom_Inicial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCupom_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCupom_Final.GotFocus
        ComFocus(Me, txt_NrCupom_Final, "Número do Cupom Fiscal Final.", 1)
    End Sub
    Private Sub txt_NrCupom_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCupom_Final.LostFocus
        SemFocus(Me, txt_NrCupom_Final, 1)
    End Sub

    Private Sub txt_NrCupom_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCupom_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The final coupon number is checked only for presence. Nothing here compares it with the
    ''' initial coupon number.
    ''' </summary>
    Private Sub txt_NrCupom_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCupom_Final.Validating
        Try
            If txt_NrCupom_Final.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If txt_NrCupom_Final.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom_Final, "Número do Cupom Fiscal Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom_Final, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Hora_Impressao_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Impressao.GotFocus
        ' The hour field keeps its own handlers and passes 0 to ComFocus, unlike the number fields
        ' above.
        ComFocus(Me, txt_Hora_Impressao, "Hora de Impressão.", 0)
    End Sub
    Private Sub txt_Hora_Impressao_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Impressao.LostFocus
        SemFocus(Me, txt_Hora_Impressao, 1)
    End Sub

    Private Sub txt_Hora_Impressao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Impressao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank or all-space hour is allowed and skips all checks. Otherwise Format_Hora gets both
    ''' the control and its text, and a False result cancels so focus stays put. This handler makes
    ''' no txt_DescCampo check and clears no error icon on success.
    ''' </summary>
    Private Sub txt_Hora_Impressao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Impressao.Validating
        Try
            If Trim(txt_Hora_Impressao.Text) <> "" Then
                If Not Format_Hora(txt_Hora_Impressao, txt_Hora_Impressao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtImpressao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtImpressao.GotFocus
        ComFocus(Me, txt_DtImpressao, "Data de Impressão da Redução Z.", 0)
    End Sub
    Private Sub txt_DtImpressao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtImpressao.LostFocus
        SemFocus(Me, txt_DtImpressao, 1)
    End Sub

    Private Sub txt_DtImpressao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtImpressao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same pattern as the hour field, but through Format_Data. A successful date also clears the
    ''' icon, so an error set earlier on this box disappears once the date is valid.
    ''' </summary>
    Private Sub txt_DtImpressao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtImpressao.Validating
        Try
            If Trim(txt_DtImpressao.Text) <> "" Then
                If Not Format_Data(txt_DtImpressao, txt_DtImpressao.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtImpressao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtMovimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtMovimento.GotFocus
        ComFocus(Me, txt_DtMovimento, "Data de Movimento.", 0)
    End Sub
    Private Sub txt_DtMovimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtMovimento.LostFocus
        SemFocus(Me, txt_DtMovimento, 1)
    End Sub

    Private Sub txt_DtMovimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtMovimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The movement date follows the exact rule of the print date. Blank is accepted, a date
    ''' rejected by Format_Data cancels, and a valid one clears the icon.
    ''' </summary>
    Private Sub txt_DtMovimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtMovimento.Validating
        Try
            If Trim(txt_DtMovimento.Text) <> "" Then
                If Not Format_Data(txt_DtMovimento, txt_DtMovimento.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtMovimento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCancelamento_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCancelamento_ICMS.GotFocus
        ComFocus(Me, txt_VlCancelamento_ICMS, "Valor do Cancelamento de ICMS.", 0)
    End Sub
    ''' <summary>
    ''' NumerosD gets the key code and the current text of Me.ActiveControl, not of sender. The
    ''' result depends on this box being the focused control when the key is pressed.
    ''' </summary>
    Private Sub txt_VlCancelamento_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCancelamento_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCancelamento_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCancelamento_ICMS.LostFocus
        SemFocus(Me, txt_VlCancelamento_ICMS, 1)
    End Sub
    ''' <summary>
    ''' After the txt_DescCampo skip, every value and counter field calls the same parameterless
    ''' Formata_Campos. It never sets e.Cancel, so these fields never hold focus.
    ''' </summary>
    Private Sub txt_VlCancelamento_ICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCancelamento_ICMS.Validating
        Try
            If txt_VlCancelamento_ICMS.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The gross daily sales field repeats the handler set of the ICMS cancellation field: NumerosD
    ''' filtering, then Formata_Campos on validation.
    ''' </summary>
    Private Sub txt_VlVenda_Bruta_Diaria_GotFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Bruta_Diaria.GotFocus
        ComFocus(Me, txt_VlVenda_Bruta_Diaria, "Valor da Venda Bruta Diária.", 0)
    End Sub
    Private Sub txt_VlVenda_Bruta_Diaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda_Bruta_Diaria.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlVenda_Bruta_Diaria_LostFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Bruta_Diaria.LostFocus
        SemFocus(Me, txt_VlVenda_Bruta_Diaria, 1)
    End Sub
    Private Sub txt_VlVenda_Bruta_Diaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlVenda_Bruta_Diaria.Validating
        Try
            If txt_VlVenda_Bruta_Diaria.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The grand-total field follows the same pattern. Its value reaches Formata_Campos only
    ''' through the control, not as an argument.
    ''' </summary>
    Private Sub txt_VlTotalizador_Geral_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotalizador_Geral.GotFocus
        ComFocus(Me, txt_VlTotalizador_Geral, "Valor do Totalizador Geral GT.", 0)
    End Sub
    Private Sub txt_VlTotalizador_Geral_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTotalizador_Geral.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTotalizador_Geral_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotalizador_Geral.LostFocus
        SemFocus(Me, txt_VlTotalizador_Geral, 1)
    End Sub
    Private Sub txt_VlTotalizador_Geral_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTotalizador_Geral.Validating
        Try
            If txt_VlTotalizador_Geral.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The counter fields below use NumerosD, the same filter as the monetary values, instead of
    ''' the Numeros filter used by the COO and coupon fields.
    ''' </summary>
    Private Sub txt_Contador_Operacao_Nao_Fiscal_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Operacao_Nao_Fiscal.GotFocus
        ComFocus(Me, txt_Contador_Operacao_Nao_Fiscal, "Contador de Operações Não-Fiscais.", 0)
    End Sub
    Private Sub txt_Contador_Operacao_Nao_Fiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Operacao_Nao_Fiscal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Operacao_Nao_Fiscal_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Operacao_Nao_Fiscal.LostFocus
        SemFocus(Me, txt_Contador_Operacao_Nao_Fiscal, 1)
    End Sub
    Private Sub txt_Contador_Operacao_Nao_Fiscal_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Operacao_Nao_Fiscal.Validating
        Try
            If txt_Contador_Operacao_Nao_Fiscal.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same handler set: focus hint with 0, NumerosD key filter, and Formata_Campos on validation
    ''' unless the text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_Contador_Reinicio_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Reinicio_Operacao.GotFocus
        ComFocus(Me, txt_Contador_Reinicio_Operacao, "Contador de Reinício de Operações.", 0)
    End Sub
    Private Sub txt_Contador_Reinicio_Operacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Reinicio_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Reinicio_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Reinicio_Operacao.LostFocus
        SemFocus(Me, txt_Contador_Reinicio_Operacao, 1)
    End Sub
    Private Sub txt_Contador_Reinicio_Operacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Reinicio_Operacao.Validating
        Try
            If txt_Contador_Reinicio_Operacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Z-reduction counter follows the shared counter pattern, with no check of its own on
    ''' emptiness or range.
    ''' </summary>
    Private Sub txt_Contador_ReducaoZ_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_ReducaoZ.GotFocus
        ComFocus(Me, txt_Contador_ReducaoZ, "Contador de Reduções Z.", 0)
    End Sub
    Private Sub txt_Contador_ReducaoZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_ReducaoZ.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_ReducaoZ_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_ReducaoZ.LostFocus
        SemFocus(Me, txt_Contador_ReducaoZ, 1)
    End Sub
    Private Sub txt_Contador_ReducaoZ_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_ReducaoZ.Validating
        Try
            If txt_Contador_ReducaoZ.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The fiscal-coupon counter is validated only through Formata_Campos, like the other counters.
    ''' </summary>
    Private Sub txt_Contador_Cupom_Fiscal_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Cupom_Fiscal.GotFocus
        ComFocus(Me, txt_Contador_Cupom_Fiscal, "Contador de Cupom Fiscal.", 0)
    End Sub
    Private Sub txt_Contador_Cupom_Fiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Cupom_Fiscal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Cupom_Fiscal_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Cupom_Fiscal.LostFocus
        SemFocus(Me, txt_Contador_Cupom_Fiscal, 1)
    End Sub
    Private Sub txt_Contador_Cupom_Fiscal_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Cupom_Fiscal.Validating
        Try
            If txt_Contador_Cupom_Fiscal.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The detail-tape counter follows the same focus, key-filter and validation sequence as the
    ''' counters above.
    ''' </summary>
    Private Sub txt_Contador_Fita_Detalhe_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Fita_Detalhe.GotFocus
        ComFocus(Me, txt_Contador_Fita_Detalhe, "Contador da Fita Detalhe.", 0)
    End Sub
    Private Sub txt_Contador_Fita_Detalhe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Fita_Detalhe.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Fita_Detalhe_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Fita_Detalhe.LostFocus
        SemFocus(Me, txt_Contador_Fita_Detalhe, 1)
    End Sub
    Private Sub txt_Contador_Fita_Detalhe_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Fita_Detalhe.Validating
        Try
            If txt_Contador_Fita_Detalhe.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The focus hint for this field is passed to ComFocus as written, and the handlers match the
    ''' other counters.
    ''' </summary>
    Private Sub txt_Contador_Credito_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Credito_Debito.GotFocus
        ComFocus(Me, txt_Contador_Credito_Debito, "Número de Comprovantes de Cartão de Crédito.", 0)
    End Sub
    Private Sub txt_Contador_Credito_Debito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Credito_Debito.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Credito_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Credito_Debito.LostFocus
        SemFocus(Me, txt_Contador_Credito_Debito, 1)
    End Sub
    Private Sub txt_Contador_Credito_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Credito_Debito.Validating
        Try
            If txt_Contador_Credito_Debito.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The managerial-report counter repeats the shared counter pattern.
    ''' </summary>
    Private Sub txt_Contador_Relatorio_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Relatorio_Gerencial.GotFocus
        ComFocus(Me, txt_Contador_Relatorio_Gerencial, "Número de Relatórios Gerenciais.", 0)
    End Sub
    Private Sub txt_Contador_Relatorio_Gerencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Relatorio_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Contador_Relatorio_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Relatorio_Gerencial.LostFocus
        SemFocus(Me, txt_Contador_Relatorio_Gerencial, 1)
    End Sub
    Private Sub txt_Contador_Relatorio_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Relatorio_Gerencial.Validating
        Try
            If txt_Contador_Relatorio_Gerencial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This field passes 0 to ComFocus like the other counters, and its keystrokes go through
    ''' NumerosD.
    ''' </summary>
    Private Sub txt_Contador_Operacao_Nao_Fiscal_Cancelamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Operacao_Nao_Fiscal_Cancelamento.GotFocus
        ComFocus(Me, txt_Contador_Operacao_Nao_Fiscal_Cancelamento, "Número de Cancelamentos Não-Fiscais.", 0)
    End Sub
    Private Sub txt_Contador_Operacao_Nao_Fiscal_Cancelamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contador_Operacao_Nao_Fiscal_Cancelamento.KeyPress
        ' As in the other NumerosD fields, the active control's current text is passed, so this
        ' box must hold focus when the key arrives.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

End Class
