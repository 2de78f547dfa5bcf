' Runs the per-field behaviour of a form for recording received cheques. GotFocus and LostFocus
' pass each box to ComFocus and SemFocus, and KeyPress routes typed characters through Numeros,
' NumerosD or Letras. The Validating handlers look up typed codes with ADODB recordsets over
' ConexaoBd.CnBanco, fill the matching description labels, and set or clear icons on
' frm_Principal.ErrorProvider; a lookup that finds nothing sets e.Cancel so focus stays in the
' box. Each handler skips its checks when the text equals txt_DescCampo. Record loading always
' sets Codigo_Pesquisado before calling Localizar, and Alterar and Cancelar switch the form's mode
' through ControlarBotoes.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Five branches, in order: an empty box only shows an error and does not cancel; txt_DescCampo
    ''' skips everything; an unmodified box with a filled label counts as already resolved; a
    ''' numeric box triggers a lookup; any other text clears the label and shows the error.
    ''' </summary>
    Private Sub txt_Bacen_Validating(sender As Object, e As CancelEventArgs) Handles txt_Bacen.Validating
        Try
            If txt_Bacen.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Bacen.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Not txt_Bacen.Modified AndAlso lbl_Bacen.Text <> "" Then
                Exit Sub
            ElseIf IsNumeric(txt_Bacen.Text) Then
                ' The status text and DoEvents let the status bar repaint before the blocking
                ' query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bacen."
                Application.DoEvents()
                Dim RS As New Recordset
                Dim SQL As String
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, and the zero
                    ' test below depends on that.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The lookup searches by NR_BANCO, the bank number the user typed, not by the
                    ' CD_BACEN key that ends up stored in the box.
                    SQL = "SELECT " &
                          "CD_BACEN, " &
                          "DS_BANCO, " &
                          "NR_BANCO " &
                          "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN " &
                          "WHERE NR_BANCO = '" & txt_Bacen.Text & "'"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    ' No matching bank: the text is selected and e.Cancel is set, so the user must
                    ' correct it before focus can leave.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        txt_Bacen.SelectAll()
                        e.Cancel = True
                    Else
                        ' The box now holds the CD_BACEN key while the label shows "NR_BANCO -
                        ' DS_BANCO". Typing a bank number therefore leaves the key in the field
                        ' and the readable number in the label.
                        txt_Bacen.Text = .Fields("CD_BACEN").Value
                        txt_Bacen.Modified = False
                        lbl_Bacen.Text = $"{ .Fields("NR_BANCO").Value} - {.Fields("DS_BANCO").Value}"
                        ' Every success path in this file calls Provider_Erro with an empty
                        ' message after a valid entry.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS = Nothing
            Else
                lbl_Bacen.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Failures are sent to Trata_Erros with the handler name. e.Cancel is left unchanged,
            ' so a database error does not trap focus.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character is converted to its code, passed through Numeros, and converted back.
        ' Whatever Numeros returns replaces the typed key, which is how non-digits are filtered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' A numeric code that exists loads that record. A missing code warns the user and starts a new
    ''' entry. Non-numeric text, including empty, only resets the status bar.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Codigo.Text) Then
                Dim RS As New Recordset
                Dim SQL As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is placed in the SQL without quotes, so it is compared as a number.
                    ' The IsNumeric test above is what keeps other text out of this query.
                    SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' Localizar works from Codigo_Pesquisado, so this assignment must come
                        ' first. Cancelar follows the same order.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.",
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus is only requested when the box is enabled. e.Cancel is not set, so
                        ' this is not a validation failure.
                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        ' The search code is cleared before Novo(True) runs, so a failed search
                        ' leaves no stale code in the box.
                        Novo(True)
                    End If
                    .Close()
                End With
                RS = Nothing
            End If
            ' Reached after a lookup or on non-numeric text. The txt_DescCampo exit above returns
            ' before this line, so the status is not reset in that case.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtBomPara_GotFocus(sender As Object, e As EventArgs) Handles txt_DtBomPara.GotFocus
        ComFocus(Me, txt_DtBomPara, "Data de Lançamento Contábil.", 0)
    End Sub
    Private Sub txt_DtBomPara_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtBomPara.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtBomPara_LostFocus(sender As Object, e As EventArgs) Handles txt_DtBomPara.LostFocus
        SemFocus(Me, txt_DtBomPara, 1)
    End Sub
    ''' <summary>
    ''' An empty date shows an error but still lets focus leave. Whitespace-only text such as "  "
    ''' is not "" and trims to "", so it passes both tests and gets no error at all.
    ''' </summary>
    Private Sub txt_DtBomPara_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtBomPara.Validating
        Try
            If txt_DtBomPara.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtBomPara, "A Data de Bom Para é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtBomPara.Text) <> "" Then
                ' Format_Data receives both the box and its text. When it returns False, the text
                ' is selected and validation is cancelled, keeping the user on the date.
                If Not Format_Data(txt_DtBomPara, txt_DtBomPara.Text) Then
                    txt_DtBomPara.SelectAll()
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ComFocus(Me, txt_Documento, "Número do Documento.", 0)
    End Sub
    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        SemFocus(Me, txt_Documento, 1)
    End Sub
    ''' <summary>
    ''' The document number is required but never blocks leaving the box. A blank value only shows
    ''' the icon, and any other text clears it.
    ''' </summary>
    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Documento.Validating
        Try
            If txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_Emissor_GotFocus(sender As Object, e As EventArgs) Handles txt_Emissor.GotFocus
        ComFocus(Me, txt_Emissor, "Cheque Nominal.", 0)
    End Sub
    ''' <summary>
    ''' The payee, agency, account and check-digit boxes filter through Letras with False, while the
    ''' code, date and document boxes use Numeros.
    ''' </summary>
    Private Sub txt_Emissor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Emissor.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Emissor_LostFocus(sender As Object, e As EventArgs) Handles txt_Emissor.LostFocus
        SemFocus(Me, txt_Emissor, 1)
    End Sub
    Private Sub txt_NrAgencia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia.GotFocus
        ComFocus(Me, txt_NrAgencia, "Número/Código Agência Bancária.", 0)
    End Sub
    Private Sub txt_NrAgencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAgencia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrAgencia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia.LostFocus
        SemFocus(Me, txt_NrAgencia, 1)
    End Sub
    Private Sub txt_NrAgencia_DV_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia_DV.GotFocus
        ComFocus(Me, txt_NrAgencia_DV, "Digito Verificador da Agência Bancária.", 0)
    End Sub
    Private Sub txt_NrAgencia_DV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAgencia_DV.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrAgencia_DV_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia_DV.LostFocus
        SemFocus(Me, txt_NrAgencia_DV, 1)
    End Sub
    Private Sub txt_NrCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.GotFocus
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub
    Private Sub txt_NrCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ, 1)
    End Sub
    ''' <summary>
    ''' The CNPJ/CPF field is optional, so a blank value clears the error. The blank test runs
    ''' before the txt_DescCampo test. Invalid numbers only show the icon and never set e.Cancel.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_NrCNPJ.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' Only '.', '/' and '-' are stripped, and the stripped digits are written back
                ' into the box. Spaces are kept, so "123 456 789 09" has length 14 and is checked
                ' as a CNPJ.
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")
                ' After stripping, 11 characters are treated as a CPF and 14 as a CNPJ. Any other
                ' length shows an error and is not reformatted.
                If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                ElseIf Len(txt_NrCNPJ.Text) = 11 Then
                    If CPF_Valido(txt_NrCNPJ.Text) Then
                        ' Mid is 1-based, taking characters 1-3, 4-6, 7-9 and 10-11. For example,
                        ' "12345678909" becomes "123.456.789-09". Validating again strips the
                        ' punctuation and reaches the same result.
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & Mid(txt_NrCNPJ.Text, 4, 3) & "." & Mid(txt_NrCNPJ.Text, 7, 3) & "-" & Mid(txt_NrCNPJ.Text, 10, 2)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' The message shows the stripped digits, because the box text was already
                        ' replaced above.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                        ' The pieces are characters 1-2, 3-5, 6-8, 9-12 and 13-14, giving an
                        ' 18-character "NN.NNN.NNN/NNNN-NN".
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & Mid(txt_NrCNPJ.Text, 3, 3) & "." & Mid(txt_NrCNPJ.Text, 6, 3) & "/" & Mid(txt_NrCNPJ.Text, 9, 4) & "-" & Mid(txt_NrCNPJ.Text, 13, 2)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrConta_GotFocus(sender As Object, e As EventArgs) Handles txt_NrConta.GotFocus
        ComFocus(Me, txt_NrConta, "Número da Conta Corrente.", 0)
    End Sub
    Private Sub txt_NrConta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrConta.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrConta_LostFocus(sender As Object, e As EventArgs) Handles txt_NrConta.LostFocus
        SemFocus(Me, txt_NrConta, 1)
    End Sub
    Private Sub txt_NrConta_DV_GotFocus(sender As Object, e As EventArgs) Handles txt_NrConta_DV.GotFocus
        ComFocus(Me, txt_NrConta_DV, "Digito Verificador da Conta Corrente.", 0)
    End Sub
    Private Sub txt_NrConta_DV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrConta_DV.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrConta_DV_LostFocus(sender As Object, e As EventArgs) Handles txt_NrConta_DV.LostFocus
        SemFocus(Me, txt_NrConta_DV, 1)
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Key code 13 is Enter. The confirmation defaults to No (DefaultButton2), so pressing
        ' Enter twice does not save by accident.
        If e.KeyCode = 13 Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar()
            End If
        End If
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_Praca_GotFocus(sender As Object, e As EventArgs) Handles txt_Praca.GotFocus
        ComFocus(Me, txt_Praca, "Código da Praça.", 1)
    End Sub
    Private Sub txt_Praca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Praca.KeyDown
        ' Pressing the key held in Cd_Campo_Pesq opens the city search instead of typing into the
        ' box.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarPraca()
        End If
    End Sub
    Private Sub txt_Praca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Praca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Praca_LostFocus(sender As Object, e As EventArgs) Handles txt_Praca.LostFocus
        SemFocus(Me, txt_Praca, 1)
    End Sub
    ''' <summary>
    ''' A numeric code must match a city, or focus is held. Non-numeric text, including empty,
    ''' clears the label and the icon, so the field is optional.
    ''' </summary>
    Private Sub txt_Praca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Praca.Validating
        Try
            If txt_Praca.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Praca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Praça."
                Application.DoEvents()
                Dim RS As New Recordset
                Dim SQL As String
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Praca.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        txt_Praca.SelectAll()
                        e.Cancel = True
                    Else
                        ' On a match, the label reads "DS_CIDADE/DS_UF", while the box keeps the
                        ' typed CD_CIDADE.
                        lbl_Praca.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS = Nothing
            Else
                lbl_Praca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        ' Cd_Campo_Pesq triggers the vendor search, the same shortcut used by the city field.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarVendedor()
        End If
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub
    ''' <summary>
    ''' This follows the city handler's pattern: a numeric code must match a seller or focus is
    ''' held, and any other text clears the label and the icon.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Vendedor.Text) Then
                Dim RS As New Recordset
                Dim SQL As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                With RS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only entities flagged X_VENDEDOR = 1 match. The result of
                    ' Get_Filtro_Entidade_Filial is appended straight after "= 1", so it must be
                    ' empty or begin with a space and a boolean connector for the SQL to stay
                    ' valid.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        txt_Vendedor.SelectAll()
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS = Nothing
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlCheque_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCheque.GotFocus
        ComFocus(Me, txt_VlCheque, "Valor do Cheque.", 0)
    End Sub
    Private Sub txt_VlCheque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCheque.KeyPress
        ' NumerosD receives Me.ActiveControl.Text, not txt_VlCheque.Text. This depends on the
        ' value box being the form's active control while the user types.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCheque_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCheque.LostFocus
        SemFocus(Me, txt_VlCheque, 1)
    End Sub
    Private Sub txt_VlCheque_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCheque.Validating
        ' FormatarCampos runs first, and the amount-in-words label is then built from the box text
        ' as it stands after formatting. This handler never sets e.Cancel.
        If txt_VlCheque.Text <> txt_DescCampo Then
            FormatarCampos()
            lbl_ValorExtenso.Text = NumeroToExtenso(CDec(txt_VlCheque.Text))
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlCheque, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    Private Sub Alterar()
        ' The body only runs while btn_Editar is enabled, so calls made when editing is not
        ' allowed do nothing.
        If btn_Editar.Enabled Then
            Try
                ' ControlarBotoes(3) sets the form's edit state before focus moves to
                ' txt_Entidade. Focus is only requested when that box is enabled.
                ControlarBotoes(3)
                If txt_Entidade.Enabled Then
                    txt_Entidade.Focus()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            Catch ex As Exception
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
            End Try
        End If
    End Sub
    Private Sub Cancelar()
        ' When lbl_Cod holds a numeric code, the saved record is reloaded through
        ' Codigo_Pesquisado and Localizar, discarding unsaved edits; for example, "42" reloads
        ' record 42. Otherwise Type_Cast(Me) runs and ControlarBotoes(1) sets the form's buttons.
        If IsNumeric(lbl_Cod.Text) Then
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Else
            Type_Cast(Me)
            ControlarBotoes(1)
        End If
    End Sub
End Class
