' Runs part of the DDA remittance screen: it builds segment records, keeps the user's selection
' table in step with the grid, and validates the date and folder fields and the typed digitable
' lines. GetSegmentoO and GetSegmentoN copy a title's fields into new segment objects that carry
' the fixed bank code value 341. The select-all, select-none and print buttons write the grid's
' checkbox state to TMP_FINANCEIRO_DDA_REMESSA, always filtered by Codigo_Usuario so each user
' only touches their own rows. The print button then reads that table back for a report. The
' digitable-line functions first try the 47-digit layout and then fall back to the 48-digit layout
' with four check-digit blocks.
Imports dalroLor_DDA
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a new SegmentoO from an existing title. Each account goes through clsConta's
    ''' constructor rather than being assigned directly, and the payee name comes from the title's
    ''' NomeCedente.
    ''' </summary>
    Private Function GetSegmentoO(
        titulo As DDA.ServicosBancarios.Segmento_O.SegmentoO,
        contaFavorecido As ContaBancaria.clsConta,
        contaDDA As ContaBancaria.clsConta,
        numeroDocumentoTitulo As String) As DDA.ServicosBancarios.Segmento_O.SegmentoO
        ' CodigoLote, NumeroRegistro, TipoMovimento and TipoRegistro are left at 0 here, and
        ' NumeroNotaFiscal is left empty. Only the payment and identification fields come from the
        ' title.
        Return New DDA.ServicosBancarios.Segmento_O.SegmentoO With {
                .CodigoBanco = 341,
                .CodigoLote = 0,
                .CodigoBarras = titulo.CodigoBarras,
                .ContaFavorecido = New ContaBancaria.clsConta(contaFavorecido),
                .ContaDDA = New ContaBancaria.clsConta(contaDDA),
                .Controle = titulo.Controle,
                .DataPagamento = titulo.DataPagamento,
                .DataVencimento = titulo.DataVencimento,
                .NomeConcessionaria = titulo.NomeCedente,
                .NossoNumero = titulo.NossoNumero,
                .NumeroNotaFiscal = "",
                .NumeroRegistro = 0,
                .Ocorrencia = titulo.Ocorrencia,
                .Servico = titulo.Servico,
                .SeuNumero = titulo.SeuNumero,
                .TipoMovimento = 0,
                .TipoRegistro = 0,
                .ValorPago = titulo.ValorPago,
                .ValorTitulo = titulo.ValorTitulo
            }
    End Function

    ''' <summary>
    ''' Same pattern as GetSegmentoO for SegmentoN: the two accounts are rebuilt through clsConta's
    ''' constructor, while the three annex objects are attached exactly as the caller passes them.
    ''' </summary>
    Private Function GetSegmentoN(
        titulo As DDA.ServicosBancarios.Segmento_N.SegmentoN,
        contaFavorecido As ContaBancaria.clsConta,
        contaDDA As ContaBancaria.clsConta,
        anexo17 As DDA.ServicosBancarios.Segmento_N.AnexoC17,
        anexo16_18 As DDA.ServicosBancarios.Segmento_N.AnexoC16_18,
        anexoC35 As DDA.ServicosBancarios.Segmento_N.AnexoC35) As DDA.ServicosBancarios.Segmento_N.SegmentoN
        Return New DDA.ServicosBancarios.Segmento_N.SegmentoN With {
                .CodigoBanco = 341,
                .CodigoLote = 0,
                .ContaFavorecido = New ContaBancaria.clsConta(contaFavorecido),
                .ContaDDA = New ContaBancaria.clsConta(contaDDA),
                .Controle = titulo.Controle,
                .NossoNumero = titulo.NossoNumero,
                .NumeroRegistro = 0,
                .Ocorrencia = titulo.Ocorrencia,
                .Servico = titulo.Servico,
                .SeuNumero = titulo.SeuNumero,
                .TipoMovimento = 0,
                .TipoRegistro = 0,
                .Anexo17 = anexo17,
                .Anexo16_18 = anexo16_18,
                .AnexoC35 = anexoC35
            }
    End Function


    ''' <summary>
    ''' Marks every row of the current user in the selection table as chosen (X_GEROU_DDA = 1), then
    ''' reloads the grid so its checkboxes show the new state.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            ' Lets the status bar repaint before the synchronous database call blocks the UI
            ' thread.
            Application.DoEvents()

            ' The CD_USUARIO filter scopes the change to this user's rows, so other users' pending
            ' selections are not touched.
            cnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of btn_Todos_Click: it clears X_GEROU_DDA to 0 for all of the user's rows and
    ''' reloads the grid.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            cnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub


    ''' <summary>
    ''' Hands ComFocus the hint text that describes the field while it has focus; SemFocus undoes it
    ''' on LostFocus.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        Call ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.")
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call SemFocus(Me, txt_DtInicial_Emissao)
    End Sub

    ''' <summary>
    ''' The typed character is replaced by whatever code Numeros returns for it, so this filter
    ''' decides what can be entered in the date box.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Formats a non-empty initial date and copies it into the final date, so a one-day range is
    ''' the default. If formatting fails, e.Cancel keeps focus in the box. Blanking the initial date
    ''' also blanks the final date. Both error markers are cleared afterwards.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating

        Try

            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                If Not Format_Data(Me.txt_DtInicial_Emissao, Me.txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' For example, confirming an initial date also fills the final box with that same
                ' date, and the user can then widen the range.
                txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
            Else
                txt_DtFinal_Emissao.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.")
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call SemFocus(Me, txt_DtFinal_Emissao)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Formats the final date and compares it with the initial date only when the initial one is a
    ''' valid date. An earlier final date sets an error marker but does not cancel, so focus can
    ''' still leave the box. Verifica_ErrorProvider in chb_Exibir_Titulos_Gerados_Click is what
    ''' later stops the load.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating

        Try

            If Trim(txt_DtFinal_Emissao.Text) <> "" Then

                If Not Format_Data(Me.txt_DtFinal_Emissao, Me.txt_DtFinal_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If IsDate(txt_DtInicial_Emissao.Text) AndAlso CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.")
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "")
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "")
                End If
            Else
                ' A blank final date takes the initial date's value, which keeps the range closed
                ' on both ends.
                If Not IsDate(txt_DtFinal_Emissao.Text) Then
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                Else
                    Exit Sub
                End If
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Writes each grid row's checkbox back to the selection table and then opens the report on
    ''' those rows. The grid can hold edits that the table does not have yet, so this write must
    ''' come before the report reads the table.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim x As Integer = 0

            For x = 0 To dgv_Titulos.RowCount - 1

                ' Rows are keyed by CD_LANCAMENTO, NR_PARCELA and user. Convert.ToInt32 turns True
                ' into 1 and False into 0, so a checked row with lancamento 10 and parcela 2
                ' becomes SET X_GEROU_DDA = 1 WHERE CD_LANCAMENTO = 10 AND NR_PARCELA = 2.
                cnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = " & Convert.ToInt32(dgv_Titulos.Rows(x).Cells("X_GEROU_DDA").Value) & " WHERE CD_LANCAMENTO = " & CLng(dgv_Titulos.Rows(x).Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(dgv_Titulos.Rows(x).Cells("NR_PARCELA").Value) & " AND CD_USUARIO = " & Codigo_Usuario)

            Next

            ' Stops quietly when the user has no rows in the table, so no print settings or empty
            ' report are shown.
            If Busca_RecordCount("TMP_FINANCEIRO_DDA_REMESSA", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Stores this form's name in the shared frm_Chamou, and the report dates in
            ' frm_Principal, before the print-settings form and report open. The dates come from
            ' txt_DtInicial and txt_DtFinal, not from the emission or payment boxes.
            frm_Chamou = Me.Name

            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' This record-selection formula limits the report to the current user's rows in the
            ' same table that was just updated.
            Ds_Formula_Relatorio = "{TMP_FINANCEIRO_DDA_REMESSA.CD_USUARIO} = " & Codigo_Usuario
            Call Centra_Relatorio("rel_DDA_Remessas_Geradas.lay", "REMESSAS GERADAS.", "Relatório de Remessas Geradas", Nothing, "Relatório DDA Remessas Geradas")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub


    ''' <summary>
    ''' Copies the dialog's SelectedPath into the box whether or not the user confirmed. An empty
    ''' path sets the field's Tag text as its error message.
    ''' </summary>
    Private Sub btn_PesqArquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PesqArquivo.Click

        Try
            fdb_DestinoArquivo.ShowDialog()
            txt_Caminho_Arquivo.Text = fdb_DestinoArquivo.SelectedPath.ToString
            If txt_Caminho_Arquivo.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, txt_Caminho_Arquivo.Tag)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, "")
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When checked, this validates the account fields and the destination folder, creating the
    ''' folder if it is missing. Any remaining error marker unchecks the box and stops. Otherwise it
    ''' sends the search key and loads the grid. When unchecked, it empties Ds_Titulos and sends the
    ''' search key again.
    ''' </summary>
    Private Sub chb_Exibir_Titulos_Gerados_Click(sender As Object, e As System.EventArgs) Handles chb_Exibir_Titulos_Gerados.Click

        Try

            If chb_Exibir_Titulos_Gerados.Checked = True Then

                ValidarCampoCarteiraEContaCorrente()

                If txt_Caminho_Arquivo.Text = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, txt_Caminho_Arquivo.Tag)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, "")
                    ' Directory.CreateDirectory also creates any missing parent folders in the
                    ' path.
                    If Not Directory.Exists(txt_Caminho_Arquivo.Text) Then
                        Directory.CreateDirectory(txt_Caminho_Arquivo.Text)
                    End If
                End If

                ' True means some control on the form still has an error message. The box is
                ' unchecked so its state matches the fact that nothing was loaded.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    chb_Exibir_Titulos_Gerados.CheckState = CheckState.Unchecked
                    Exit Sub
                End If

                ' SendKeys needs named keys in braces, so the description returned for
                ' Cd_Pesquisar is wrapped in "{" and "}".
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

                Carrega_Grid()

            ElseIf chb_Exibir_Titulos_Gerados.Checked = False Then
                Ds_Titulos.Clear()
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Caminho_Arquivo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo.GotFocus
        Call ComFocus(Me, txt_Caminho_Arquivo, txt_Caminho_Arquivo.Tag)
    End Sub

    Private Sub txt_Caminho_Arquivo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo.LostFocus
        Call SemFocus(Me, txt_Caminho_Arquivo)
    End Sub

    ''' <summary>
    ''' Pressing the key in Cd_Campo_Pesq inside the path box opens the folder dialog, the same as
    ''' clicking the button.
    ''' </summary>
    Private Sub txt_Caminho_Arquivo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Caminho_Arquivo.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_PesqArquivo_Click(sender, e)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Caminho_Arquivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Caminho_Arquivo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only sets or clears the error marker and never cancels, so an empty path is caught later by
    ''' Verifica_ErrorProvider rather than by blocking focus.
    ''' </summary>
    Private Sub txt_Caminho_Arquivo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Caminho_Arquivo.Validating
        Try

            If txt_Caminho_Arquivo.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, txt_Caminho_Arquivo.Tag)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caminho_Arquivo, "")
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Caminho_Arquivo_DoubleClick(sender As Object, e As System.EventArgs) Handles txt_Caminho_Arquivo.DoubleClick
        ' A CancelEventArgs is passed only to satisfy the EventArgs parameter;
        ' btn_PesqArquivo_Click does not read it.
        Call btn_PesqArquivo_Click(sender, New System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Accepts the 47-digit layout (groups of 5,5,5,6,5,6,1,14 digits with optional dot or space
    ''' separators) when the regex and the utility check both pass. Otherwise it returns the
    ''' 48-digit concessionária check. If an exception is logged, the function ends without Return
    ''' and so gives the Boolean default, False.
    ''' </summary>
    Private Function ValidarLinhaDigitavel(numeroLinhaDigitavel As Object) As Boolean

        Dim expressaoRegular As Regex = New Regex("^(\d{5}[\s|\.]?)(\d{5}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d\s?)(\d{14})$")

        Try

            ' Spaces and dots are removed before the utility check, so it receives the 47 bare
            ' digits. Because the parameter is Object, IsMatch and Replace are resolved at run
            ' time.
            If expressaoRegular.IsMatch(numeroLinhaDigitavel) AndAlso nMivorio.Tools.Utilidades.ValidarLinhaDigitavel(numeroLinhaDigitavel.Replace(" ", "").Replace(".", "")) Then

                Return True

            End If

            Return ValidarLinhaDigitavelConcessionaria(numeroLinhaDigitavel)

        Catch EX As Exception
            Call Trata_Erros($"{EX.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Turns 47 bare digits into "AAAAA.BBBBB CCCCC.DDDDDD EEEEE.FFFFFF G H…", with 14 digits in
    ''' the last group. Input that does not match is returned unchanged by Regex.Replace.
    ''' </summary>
    Private Function FormatarLinhaDigitavel(LinhaDigitavel As String) As String
        Dim expressaoRegular As Regex = New Regex("^(\d{5})(\d{5})(\d{5})(\d{6})(\d{5})(\d{6})(\d)(\d{14})$")
        Return expressaoRegular.Replace(LinhaDigitavel, "$1.$2 $3.$4 $5.$6 $7 $8")
    End Function

    ''' <summary>
    ''' Accepts four blocks of 11 digits plus one check digit (48 digits), each optionally followed
    ''' by a space. Only spaces are removed, so the check-digit routine gets exactly 48 characters.
    ''' </summary>
    Private Function ValidarLinhaDigitavelConcessionaria(numeroLinhaDigital As Object) As Boolean
        Dim expressaoRegular As Regex = New Regex("^(\d{11}\s?\d\s?){3}\d{11}\s?\d$")

        Try

            If expressaoRegular.IsMatch(numeroLinhaDigital) Then

                Dim codigoBarras As Object = numeroLinhaDigital.Replace(" ", "")

                If ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(codigoBarras) Then

                    Return True

                End If

            End If

            Return False

        Catch EX As Exception
            Call Trata_Erros($"{EX.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Splits 48 bare digits into the four 11-digit blocks and their check digits, separated by
    ''' spaces; non-matching input comes back unchanged.
    ''' </summary>
    Private Function FormatarLinhaDigitavelConcessionaria(LinhaDigitavel As String) As String
        Dim expressaoRegular As Regex = New Regex("^(\d{11})(\d)(\d{11})(\d)(\d{11})(\d)(\d{11})(\d)$")
        Return expressaoRegular.Replace(LinhaDigitavel, "$1 $2 $3 $4 $5 $6 $7 $8")
    End Function

    ''' <summary>
    ''' Expects 48 digits where positions 11, 23, 35 and 47 are block check digits. The four
    ''' 11-digit blocks starting at 0, 12, 24 and 36 are joined into a 44-digit string for the
    ''' general check.
    ''' </summary>
    Private Function ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(LinhaDigitavel As String) As Boolean
        Dim listaDigitos As New List(Of String)

        listaDigitos.Add(LinhaDigitavel.Substring(0, 11))
        listaDigitos.Add(LinhaDigitavel.Substring(12, 11))
        listaDigitos.Add(LinhaDigitavel.Substring(24, 11))
        listaDigitos.Add(LinhaDigitavel.Substring(36, 11))

        Dim linhaApenasDigitos As String = String.Format("{0}{1}{2}{3}", listaDigitos(0), listaDigitos(1), listaDigitos(2), listaDigitos(3))

        ' Drops index 3, the general check digit, from the 44 digits: indices 0–2 plus 4–43 give
        ' the 43 digits that the module runs over.
        Dim linhaApenasDigitosSemDv As String = String.Format("{0}{1}", linhaApenasDigitos.Substring(0, 3), linhaApenasDigitos.Substring(4))

        Dim digitoIdentificadorValor As String = linhaApenasDigitos.Substring(3, 1)


        ' Index 2 picks the module: 6 or 7 use Mod10 and 8 or 9 use Mod11 with 9 as its second
        ' argument.
        Dim digitoIdentificadorModulo As String = linhaApenasDigitos.Substring(2, 1)

        Dim digitoVerificadorGeral As String

        ' For any other digit, digitoVerificadorGeral stays Nothing, String.Equals(Nothing) gives
        ' False, and the line is rejected.
        If Funcoes.Contains(digitoIdentificadorModulo, {6, 7}) Then

            digitoVerificadorGeral = nMivorio.Tools.Utilidades.Mod10(linhaApenasDigitosSemDv).ToString

        ElseIf Funcoes.Contains(digitoIdentificadorModulo, {8, 9}) Then

            digitoVerificadorGeral = nMivorio.Tools.Utilidades.Mod11(linhaApenasDigitosSemDv, 9).ToString

        End If

        ' The general digit must match before the block digits are checked; a mismatch rejects the
        ' line at once.
        If Not digitoIdentificadorValor.Equals(digitoVerificadorGeral) Then

            Return False

        Else

            Dim listaDigitosVerificadores As New List(Of String)

            listaDigitosVerificadores.Add(LinhaDigitavel.Substring(11, 1))
            listaDigitosVerificadores.Add(LinhaDigitavel.Substring(23, 1))
            listaDigitosVerificadores.Add(LinhaDigitavel.Substring(35, 1))
            listaDigitosVerificadores.Add(LinhaDigitavel.Substring(47, 1))

            ' Each block's check digit must equal Mod10 of its own 11 digits, and the first
            ' failing block ends the loop with False.
            For i = 0 To 3

                If Not listaDigitosVerificadores(i).Equals(nMivorio.Tools.Utilidades.Mod10(listaDigitos(i)).ToString) Then

                    Return False

                End If

            Next

            Return True

        End If

    End Function

    ''' <summary>
    ''' When the current cell is a checkbox, column 0 of the current row is flipped with Not. That
    ''' column is what btn_Imprimir_Click saves as X_GEROU_DDA.
    ''' </summary>
    Private Sub dgv_Titulos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Titulos.CellContentClick
        If TypeOf Me.dgv_Titulos.CurrentCell Is System.Windows.Forms.DataGridViewCheckBoxCell Then
            dgv_Titulos.CurrentRow.Cells(0).Value = Not dgv_Titulos.CurrentRow.Cells(0).Value
        End If
    End Sub


    ''' <summary>
    ''' Same flow as the initial emission date: format, cancel on failure, copy into the final
    ''' payment date, clear both markers.
    ''' </summary>
    Private Sub txt_DtInicial_Pagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Pagamento.Validating
        Try

            If Trim(txt_DtInicial_Pagamento.Text) <> "" Then
                If Not Format_Data(Me.txt_DtInicial_Pagamento, Me.txt_DtInicial_Pagamento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                txt_DtFinal_Pagamento.Text = txt_DtInicial_Pagamento.Text
            Else
                txt_DtFinal_Pagamento.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Pagamento, "")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Pagamento, "")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_Pagamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Pagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same checks as the final emission date: an earlier final date is flagged without cancelling,
    ''' and a blank final date takes the initial date.
    ''' </summary>
    Private Sub txt_DtFinal_Pagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Pagamento.Validating

        Try

            If Trim(txt_DtFinal_Pagamento.Text) <> "" Then

                If Not Format_Data(Me.txt_DtFinal_Pagamento, Me.txt_DtFinal_Pagamento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If IsDate(txt_DtInicial_Pagamento.Text) AndAlso CDate(txt_DtFinal_Pagamento.Text) < CDate(txt_DtInicial_Pagamento.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Pagamento, "A Data Final deve ser Maior que a Data Inicial.")
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Pagamento, "")
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Pagamento, "")
                End If
            Else
                If Not IsDate(txt_DtFinal_Pagamento.Text) Then
                    txt_DtFinal_Pagamento.Text = txt_DtInicial_Pagamento.Text
                Else
                    Exit Sub
                End If
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_Pagamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Pagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


End Class
