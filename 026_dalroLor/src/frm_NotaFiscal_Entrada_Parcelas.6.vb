' Handles user input on the installment screen of an incoming invoice: opening a row from the
' installment grid, looking up a wallet code in the database, converting a foreign-currency amount
' with the invoice's exchange rate, deleting all installments, and checking the boleto payment
' data. The barcode and digitable-line boxes are kept mutually exclusive by their focus and key
' handlers, and leaving either box can lead to a save prompt that calls Gravar(0). The digitable
' line is tried first as a 47-digit bank-slip line and, failing that, as a 48-digit
' utility-payment line whose check digits are recomputed here. Most handlers send exceptions to
' Trata_Erros with the handler's name appended.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports nMivorio.Tools

Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The clicked installment number (NR_PARCELA) is handed to Localizar through
    ''' Codigo_Pesquisado. The row index and scroll position are captured before Localizar runs and
    ''' reapplied after it, so the grid returns to where the user was.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("NR_PARCELA").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Localizar()
                ' If the grid holds fewer rows after Localizar than Linha_Atual, the Rows lookup
                ' throws and the handler ends in the catch block.
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history window opens only when lbl_ID holds a number; otherwise the click does
        ' nothing. frm_Nome is assigned this form's name just before the window opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txtCarteira_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtCarteira.GotFocus
        ComFocus(Me, txtCarteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txtCarteira_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtCarteira.LostFocus
        SemFocus(Me, txtCarteira, 1)
    End Sub

    Private Sub txtCarteira_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCarteira.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its code, so the
        ' filtering of keys is decided there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteira_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCarteira.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq starts the same wallet lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btnCarteira_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCarteira.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped, and the label and error
            ' icon are left as they were.
            If txtCarteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtCarteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                ' A client-side cursor is used so that RecordCount holds the real row count. With
                ' a server-side forward-only cursor, ADO reports -1 and the zero-row test below
                ' would not work.
                Dim r_RESULTADO As New Recordset With {
                    .ActiveConnection = CnBanco,
                    .CursorLocation = CursorLocationEnum.adUseClient
                }
                ' CInt throws for codes outside the Integer range, which sends the handler to the
                ' catch block instead of the not-found path.
                Dim sSql As String = ValidarFiliaisCarteira(CInt(txtCarteira.Text), True, False)
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, r_RESULTADO, sSql)
                sSql = String.Empty

                ' A code with no match sets e.Cancel, so focus stays in the box until a known code
                ' or a non-numeric text is entered.
                If r_RESULTADO.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblCarteira.Text = r_RESULTADO.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", ErrorIconAlignment.MiddleLeft)

                    ' Only this successful path copies the description and code into
                    ' descricaoCarteira and codigoCarteira.
                    descricaoCarteira = lblCarteira.Text
                    codigoCarteira = CLng(txtCarteira.Text)
                End If

                r_RESULTADO.Close()
                r_RESULTADO = Nothing
            Else
                ' Any non-numeric text, including an empty box, clears the label and the error
                ' icon without querying the database.
                lblCarteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a financial repository over the instance returned by
    ''' RepositorioBaseEmpresarial.ObterInstancia and returns the Descricao of the wallet found for
    ''' the given code. Because no return type is declared, the result is typed as Object.
    ''' </summary>
    Private Function ObterDescricaoCarteira(ByVal codigoCarteira As String)
        Dim repositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim carteira = repositorio.ObterCarteira(codigoCarteira)

        Return carteira.Descricao
    End Function

    Private Sub btnCarteira_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCarteira.Click
        Try
            ' frm_Nome receives this form's name plus "_Carteira" before frm_PesqPadrao opens with
            ' "frm_Carteira" as its argument. For example, a form named
            ' frm_NotaFiscal_Entrada_Parcelas yields frm_NotaFiscal_Entrada_Parcelas_Carteira.
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlParcela_Moeda_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlParcela_Moeda.GotFocus
        ComFocus(Me, txt_VlParcela_Moeda, "Valor do Parcela em Moeda.", 0)
    End Sub

    Private Sub txt_VlParcela_Moeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_VlParcela_Moeda.KeyPress
        ' NumerosD receives the current text of the active control as well as the key, so its
        ' result can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlParcela_Moeda_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlParcela_Moeda.LostFocus
        SemFocus(Me, txt_VlParcela_Moeda, 1)
    End Sub

    Private Sub txt_VlParcela_Moeda_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_VlParcela_Moeda.Validating
        Try
            If txt_VlParcela_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_VlParcela_Moeda.Text) Then
                ' The local amount is the currency amount multiplied by the rate in txt_VlCotacao
                ' on frm_NotaFiscal_Entrada's default instance. For example, 100 at a rate of 5.25
                ' gives 525. A non-numeric rate makes CDbl throw, and the handler ends in the
                ' catch block.
                txt_VlParcela.Text = CDbl(txt_VlParcela_Moeda.Text) * CDbl(frm_NotaFiscal_Entrada.txt_VlCotacao.Text)
            End If

            ' Formata_Campos runs whether or not the typed amount was numeric.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAceite_Boleto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtAceite_Boleto.GotFocus
        ComFocus(Me, txt_DtAceite_Boleto, "Data de Aceite do Boleto.", 0)
    End Sub

    Private Sub txt_DtAceite_Boleto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtAceite_Boleto.LostFocus
        SemFocus(Me, txt_DtAceite_Boleto, 1)
    End Sub

    Private Sub txt_DtAceite_Boleto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtAceite_Boleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtAceite_Boleto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_DtAceite_Boleto.KeyDown
        ' Only Enter triggers date formatting. A blank box clears any error icon left on it
        ' instead.
        If e.KeyCode = Keys.Enter Then
            If Trim(txt_DtAceite_Boleto.Text) <> "" Then
                Format_Data(txt_DtAceite_Boleto, txt_DtAceite_Boleto.Text)

            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAceite_Boleto, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            ' Alterar is called first, and the deletion goes on only if btn_Editar is disabled
            ' afterwards. If the button is still enabled, the click does nothing.
            Call Alterar()

            If btn_Editar.Enabled Then
                Exit Sub
            End If

            If dgv_Detalhamento.RowCount > 0 Then
                ' No is the default button, so pressing Enter at the prompt cancels the deletion.
                If MsgBox("Confirma Exclusão de Todas as Parcelas?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                    st_Status.Text = "Aguarde... Excluíndo Dados."
                    Application.DoEvents()

                    ' Each grid row's NR_PARCELA is combined with the entry code from ed_Entrada
                    ' to build the filter. For entry 15 and installment 2, the filter reads
                    ' "(CD_ENTRADA = 15) AND (NR_PARCELA = 2)".
                    Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "(CD_ENTRADA = " & ed_Entrada.Text & ") AND (NR_PARCELA = " & dgv_Detalhamento.Rows(i).Cells("NR_PARCELA").Value & ")")
                Next

                MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

                ' After the deletions, the totals are reloaded and Novo(2) is called before focus
                ' is placed.
                Call Carrega_Totais_Parcelas()
                Call Novo(2)

                ' Focus goes to the local amount box and then, if it is enabled, to the currency
                ' amount box, so the currency box ends up focused when both are enabled.
                If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
                If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CodBarrasBoleto_GotFocus(sender As Object, e As EventArgs) Handles txt_CodBarrasBoleto.GotFocus
        ComFocus(Me, txt_CodBarrasBoleto, "Código de Barras do Boleto.", 0)

        ' The digitable-line box is disabled and greyed whenever the barcode box holds text, and
        ' re-enabled otherwise, so only one of the two boleto fields can be filled. The same rule
        ' is repeated in the LostFocus and KeyPress handlers of both boxes.
        If Not String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = False
            txt_LinhaDigitavel.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = True
            txt_LinhaDigitavel.BackColor = Color.White
        End If
    End Sub

    Private Sub txt_CodBarrasBoleto_LostFocus(sender As Object, e As EventArgs) Handles txt_CodBarrasBoleto.LostFocus
        SemFocus(Me, txt_CodBarrasBoleto, 1)

        If Not String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = False
            txt_LinhaDigitavel.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = True
            txt_LinhaDigitavel.BackColor = Color.White
            ' When the barcode box is left empty, focus moves on to the digitable-line box.
            txt_LinhaDigitavel.Focus()
        End If
    End Sub

    Private Sub txt_CodBarrasBoleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodBarrasBoleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

        ' KeyPress fires before the typed character reaches Text, so this test sees the text as it
        ' was before the key. The first digit typed into an empty box therefore leaves the
        ' digitable line enabled until the next key or focus change.
        If Not String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = False
            txt_LinhaDigitavel.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
            txt_LinhaDigitavel.Enabled = True
            txt_LinhaDigitavel.BackColor = Color.White
        End If
    End Sub

    Private Sub txt_CodBarrasBoleto_Validating(sender As Object, e As CancelEventArgs) Handles txt_CodBarrasBoleto.Validating
        ' The pattern accepts only ASCII digits and also matches an empty string. The empty case
        ' is handled separately below.
        Dim CodBarras As New Regex("(^[0-9]*$)")

        Try
            Dim IsValido As Boolean = CodBarras.IsMatch(txt_CodBarrasBoleto.Text)

            If Not String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
                If Not IsValido Then
                    MsgBox("Código de Barras inválido.", vbInformation, My.Application.Info.Title)
                    txt_CodBarrasBoleto.Focus()

                ElseIf txt_CodBarrasBoleto.Text.Length < 44 Then
                    MsgBox("Código de Barras inválido.", vbInformation, My.Application.Info.Title)
                    txt_CodBarrasBoleto.Focus()

                ElseIf Not util.validaCodigoBarras(txt_CodBarrasBoleto.Text) Then
                    ' Shows the result of verificarDigito alongside the rejection message.
                    MsgBox("Código de Barras inválido." & vbNewLine & util.verificarDigito(txt_CodBarrasBoleto.Text), vbInformation, My.Application.Info.Title)
                    txt_CodBarrasBoleto.Focus()
                End If

            Else
                ' With an empty barcode, the save prompt appears only while the digitable-line box
                ' is disabled. That state comes from the last focus or key event handled above,
                ' not from the current text.
                If Not txt_LinhaDigitavel.Enabled Then
                    If MsgBox("Confirma Gravar Parcela?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)
                    End If
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_LinhaDigitavel_GotFocus(sender As Object, e As EventArgs) Handles txt_LinhaDigitavel.GotFocus
        ComFocus(Me, txt_LinhaDigitavel, "Linha Digitável do Boleto", 0)

        If Not String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = False
            txt_CodBarrasBoleto.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = True
            txt_CodBarrasBoleto.BackColor = Color.White
        End If
    End Sub

    Private Sub txt_LinhaDigitavel_LostFocus(sender As Object, e As EventArgs) Handles txt_LinhaDigitavel.LostFocus
        SemFocus(Me, txt_LinhaDigitavel, 1)

        If Not String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = False
            txt_CodBarrasBoleto.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = True
            txt_CodBarrasBoleto.BackColor = Color.White
        End If
    End Sub

    Private Sub txt_LinhaDigitavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LinhaDigitavel.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

        If Not String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = False
            txt_CodBarrasBoleto.BackColor = SystemColors.Control

        ElseIf String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
            txt_CodBarrasBoleto.Enabled = True
            txt_CodBarrasBoleto.BackColor = Color.White
        End If
    End Sub

    Private Sub txt_LinhaDigitavel_Validating(sender As Object, e As CancelEventArgs) Handles txt_LinhaDigitavel.Validating
        Try
            If Not String.IsNullOrEmpty(txt_LinhaDigitavel.Text) Then
                ' A line that fails validation shows a message and returns focus without saving. A
                ' valid line and an empty box both lead to the save prompt, and Gravar(0) runs
                ' only on Yes.
                If Not ValidarLinhaDigitavel() Then
                    MsgBox("Linha Digitável inválida.", vbInformation, My.Application.Info.Title)
                    txt_LinhaDigitavel.Focus()

                Else
                    If MsgBox("Confirma Gravar Parcela?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If

            Else
                If MsgBox("Confirma Gravar Parcela?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Tries the bank-slip layout first, and Utilidades.ValidarLinhaDigitavel must also accept the
    ''' line. Only then is the text reformatted and True returned. Any other outcome falls through
    ''' to the utility-payment check, whose result is returned.
    ''' </summary>
    Private Function ValidarLinhaDigitavel() As Boolean
        ' The groups hold 5+5+5+6+5+6+1+14 = 47 digits. Some groups may be followed by a
        ' whitespace character, a dot or a pipe, all of which are literal members of the bracket
        ' class.
        Dim Padrao = New Regex("^(\d{5}[\s|\.]?)(\d{5}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d\s?)(\d{14})$")

        Try
            Dim IsValido As Boolean = Padrao.IsMatch(txt_LinhaDigitavel.Text)

            If IsValido Then
                IsValido = Utilidades.ValidarLinhaDigitavel(txt_LinhaDigitavel.Text)

                If IsValido Then
                    txt_LinhaDigitavel.Text = FormatarLinhaDigitavel(txt_LinhaDigitavel.Text)

                    Return True
                End If
            End If

            Return ValidarLinhaDigitavelConcessionaria()

        Catch Ex As Exception
            ' After the error is reported, the function reaches its end without a Return, so it
            ' yields the Boolean default of False.
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The pattern matches only 47 unbroken digits, so text typed with separators is returned
    ''' unchanged. For the digits 1234567890 repeated to 47 characters, the output is "12345.67890
    ''' 12345.678901 23456.789012 3 45678901234567".
    ''' </summary>
    Private Function FormatarLinhaDigitavel(LinhaDigitavel As String) As String
        Dim Padrao = New Regex("^(\d{5})(\d{5})(\d{5})(\d{6})(\d{5})(\d{6})(\d)(\d{14})$")

        Return Padrao.Replace(LinhaDigitavel, "$1.$2 $3.$4 $5.$6 $7 $8")
    End Function

    Private Function ValidarLinhaDigitavelConcessionaria() As Boolean
        ' Accepts 48 digits as four blocks, each of 11 digits plus one check digit, with an
        ' optional whitespace character after each part.
        Dim Padrao = New Regex("^(\d{11}\s?\d\s?){3}\d{11}\s?\d$")

        Try
            Dim IsValido As Boolean = Padrao.IsMatch(txt_LinhaDigitavel.Text)

            If IsValido Then
                ' Only space characters are removed. The fixed offsets in the check-digit method
                ' assume exactly 48 digits remain.
                Dim LinhaDigitavel As String = txt_LinhaDigitavel.Text.Replace(" ", "")

                IsValido = ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(LinhaDigitavel)

                If IsValido Then
                    Return True
                End If
            End If

            Return False

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Without spaces, each block spans 12 positions: 11 data digits starting at 0, 12, 24 and 36,
    ''' followed by its check digit at 11, 23, 35 and 47. Joining the four data parts rebuilds the
    ''' 44-digit barcode.
    ''' </summary>
    Private Function ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(LinhaDigitavel As String) As Boolean
        Dim blocos As New List(Of String)
        blocos.Add(LinhaDigitavel.Substring(0, 11))
        blocos.Add(LinhaDigitavel.Substring(12, 11))
        blocos.Add(LinhaDigitavel.Substring(24, 11))
        blocos.Add(LinhaDigitavel.Substring(36, 11))

        Dim codigoBarras As String = $"{blocos(0)}{blocos(1)}{blocos(2)}{blocos(3)}"
        ' The barcode's general check digit sits at index 3 and is cut out, leaving 43 digits for
        ' recomputation. The digit at index 2 selects the modulus.
        Dim codigoBarrasSemDac As String = $"{codigoBarras.Substring(0, 3)}{codigoBarras.Substring(4)}"
        Dim dacCodigoBarras As String = codigoBarras.Substring(3, 1)
        Dim identificadorValorModulo As String = codigoBarras.Substring(2, 1)
        Dim dacCalculado As String

        ' A third digit of 6 or 7 selects Mod10, and 8 or 9 selects Mod11 with 9 as its second
        ' argument. Any other digit leaves dacCalculado as Nothing, and because
        ' String.Equals(Nothing) returns False, the line is rejected.
        If Funcoes.Contains(identificadorValorModulo, {6L, 7L}) Then
            dacCalculado = Utilidades.Mod10(codigoBarrasSemDac).ToString
        ElseIf Funcoes.Contains(identificadorValorModulo, {8L, 9L}) Then
            dacCalculado = Utilidades.Mod11(codigoBarrasSemDac, 9).ToString
        End If

        If Not dacCodigoBarras.Equals(dacCalculado) Then
            Return False
        End If

        Dim dacsLinhaDigitavel As New List(Of String)
        ' These four digits line up with the blocks by index. For example, block 2 covers
        ' positions 24 to 34 and is checked against position 35.
        dacsLinhaDigitavel.Add(LinhaDigitavel.Substring(11, 1))
        dacsLinhaDigitavel.Add(LinhaDigitavel.Substring(23, 1))
        dacsLinhaDigitavel.Add(LinhaDigitavel.Substring(35, 1))
        dacsLinhaDigitavel.Add(LinhaDigitavel.Substring(47, 1))

        ' Each block is checked on its own with the same modulus as the general digit.
        For i = 0 To 3
            Dim dacBloco As String = If(Funcoes.Contains(identificadorValorModulo, {8L, 9L}), Utilidades.Mod11(blocos(i), 9).ToString, Utilidades.Mod10(blocos(i)).ToString)
            If Not dacsLinhaDigitavel(i).Equals(dacBloco) Then
                Return False
            End If
        Next

        ' True is reached only when the general check digit and all four block check digits match.
        Return True
    End Function
End Class
