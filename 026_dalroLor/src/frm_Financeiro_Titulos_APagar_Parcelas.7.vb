' Handles the field-level events of the payable-title installment form. Wallet and credit-analysis
' account codes are checked against the database through ADO recordsets, and the result is shown
' on labels and in the shared error provider. A foreign-currency value is converted using the
' quote on frm_Financeiro_Titulos_APagar. All installments of the current entry can be deleted
' together with their cost splits. Boleto barcodes and digitable lines are validated in either the
' standard or the concessionaire layout, unless the wallet's DDA payment form read by
' BuscarFormaPagamentoDDA is "35" or "11". Search dialogs are linked back to this form through
' shared globals such as frm_Nome, frm_Chamou and Variaveis.Codigo_Pesquisado.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports System.Text
Imports nMivorio

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed wallet code. No match sets the error icon and cancels validation, so
    ''' focus stays in the box. A match fills lblCarteira and stores descricaoCarteira and
    ''' codigoCarteira. Non-numeric text clears the label without cancelling, and it leaves both
    ''' fields holding their previous values.
    ''' </summary>
    Private Sub txtCarteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCarteira.Validating
        Try

            ' Text equal to the placeholder Variaveis.txt_DescCampo means nothing was typed, so no
            ' lookup or error handling happens.
            If txtCarteira.Text = Variaveis.txt_DescCampo Then Return
            If IsNumeric(txtCarteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Tbl As New ADODB.Recordset
                With Tbl
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' 3 is ADO's client-side cursor, which keeps RecordCount accurate for the
                    ' zero-row check below.
                    .CursorLocation = 3
                End With

                ' The SQL comes from ValidarFiliaisCarteira with the typed code; the recordset
                ' only runs it.
                Dim Comando As String = (ValidarFiliaisCarteira(txtCarteira.Text, True, False))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Tbl, Comando)
                Comando = String.Empty

                If Tbl.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus on txtCarteira until a valid code or non-numeric text
                    ' is entered.
                    e.Cancel = True
                Else
                    lblCarteira.Text = Tbl.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", ErrorIconAlignment.MiddleLeft)
                    ' These two fields change only on a successful lookup.
                    Me.descricaoCarteira = Me.lblCarteira.Text
                    Me.codigoCarteira = txtCarteira.Text
                End If

                Tbl.Close()
                Tbl = Nothing
            Else
                ' Non-numeric input, including empty text, is not treated as an error: the label
                ' and icon are just cleared.
                Me.lblCarteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            ' An exception is reported with the method name, but validation is not cancelled, so
            ' focus may move on.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the wallet through FinanceiroRepositorio over the shared RepositorioBaseEmpresarial
    ''' instance and returns its Descricao. No return type is declared, so the result is typed as
    ''' Object.
    ''' </summary>
    Private Function ObterDescricaoCarteira(ByVal codigoCarteira As String)
        Dim repositorioFinanceiro As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Dim _carteira = repositorioFinanceiro.ObterCarteira(codigoCarteira)

        Return _carteira.Descricao
    End Function

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        Try
            ' The caller name is stored in the global frm_Nome with a "_Carteira" suffix before
            ' the shared search form is centred and shown.
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlParcela_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcela_Moeda.GotFocus
        ComFocus(Me, txt_VlParcela_Moeda, "Valor do Parcela em Moeda.")
    End Sub

    Private Sub txt_VlParcela_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlParcela_Moeda.KeyPress
        ' NumerosD receives the key code and the active control's current text; the character it
        ' returns replaces the keystroke, which is how disallowed keys are filtered.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlParcela_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcela_Moeda.LostFocus
        SemFocus(Me, txt_VlParcela_Moeda)
    End Sub

    ''' <summary>
    ''' Converts the foreign-currency amount into txt_VlParcela by multiplying it by the parent
    ''' form's quote, e.g. 100 × 5.2 = 520. Formata_Campos runs even when the text is not numeric. A
    ''' non-numeric quote makes CDbl throw, and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub txt_VlParcela_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela_Moeda.Validating
        Try
            If txt_VlParcela_Moeda.Text = Variaveis.txt_DescCampo Then Return
            If IsNumeric(txt_VlParcela_Moeda.Text) Then

                txt_VlParcela.Text = CDbl(txt_VlParcela_Moeda.Text) * CDbl(frm_Financeiro_Titulos_APagar.txt_VlCotacao.Text)

            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub dtp_Vencimento_ValueChanged(sender As Object, e As EventArgs) Handles dtp_Vencimento.ValueChanged
        ' Keeps the text box in step with the picker, with day and month zero-padded and a
        ' four-digit year.
        txt_DtVencimento.Text = Format(dtp_Vencimento.Value, "dd/MM/yyyy")
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' A numeric lbl_ID is taken to mean an installment is loaded; otherwise the cost-split
        ' screen is not opened.
        If Not IsNumeric(lbl_ID.Text) Then
            MsgBox("Selecione uma Parcela para Realizar o Desdobramento de Custos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' The global frm_Chamou records this form before frm_Custos_Desdobramentos is shown.
        frm_Chamou = Me.Name

        Centra_Detalhamento(frm_Custos_Desdobramentos)
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        ' Answering No exits before Loading_Inicia, so no loading state is started.
        If MsgBox("Confirma Exclusão de Todas as Parcelas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

        Try
            Loading_Inicia()

            ' Alterar is called first, and deletion continues only if btn_Editar ends up disabled.
            ' Every Exit Sub inside this Try still runs Finally, so Loading_Fim always pairs with
            ' Loading_Inicia.
            Alterar()
            If btn_Editar.Enabled = True Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Any existing payment (baixa) on the entry blocks the whole deletion, not just the
            ' affected installments.
            If Get_Baixa(True) Then
                MsgBox("Impossível Excluir! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' For each grid row, the cost splits of origin 14 for that installment are deleted
            ' first, then the installment row itself. The deletes are separate calls, so if one
            ' throws midway, rows already processed stay deleted and Catch reports the error.
            For Y As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                ' CLng throws on a non-numeric entry code; the error is caught below before
                ' anything is deleted.
                Dim codigoLancamento As Long = CLng(ed_Lancamento.Text)
                Dim numeroParcela As Long = CLng(dgv_Detalhamento.Rows(Y).Cells("NR_PARCELA").Value)
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (NR_PARCELA = " & numeroParcela & ") AND (CD_ORIGEM = 14)")
                Deleta_Dados("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (NR_PARCELA = " & numeroParcela & ")")
            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Totals are reloaded after deleting, then Novo(2) resets the form for a new entry.
            Carrega_Totais_Parcelas()

            Novo(2)
            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
            ' When both value boxes are enabled, this later Focus call wins, so the currency field
            ' gets focus.
            If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Loading_Fim()
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações.")
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        ' Only the exact Control modifier returns early, so Ctrl+Enter never raises the save
        ' prompt, while Shift+Enter still does.
        If e.Modifiers = Keys.Control Then Return

        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' Gravar(0) saves only after the user answers Yes.
                Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_NumeroBordero_GotFocus(sender As Object, e As EventArgs) Handles txt_NumeroBordero.GotFocus
        ComFocus(Me, txt_NumeroBordero, "Número do Borderô.")
    End Sub

    Private Sub txt_NumeroBordero_LostFocus(sender As Object, e As EventArgs) Handles txt_NumeroBordero.LostFocus
        SemFocus(Me, txt_NumeroBordero)
    End Sub

    Private Sub txt_NumeroBordero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NumeroBordero.KeyPress
        ' Numeros maps the key code, and its result replaces the typed character, keeping the box
        ' to the characters it allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCodReceita_GotFocus(sender As Object, e As EventArgs) Handles txtCodReceita.GotFocus
        ComFocus(Me, txtCodReceita, "Código Receita.")
    End Sub

    Private Sub txtCodReceita_LostFocus(sender As Object, e As EventArgs) Handles txtCodReceita.LostFocus
        SemFocus(Me, txtCodReceita)
    End Sub

    Private Sub txt_Conta_Corrente_Analise_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Analise_Credito.GotFocus
        ComFocus(Me, txt_Conta_Corrente_Analise_Credito, "Código da Conta Corrente da Análise de Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_Analise_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Analise_Credito.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Analise_Credito)
    End Sub

    Private Sub txt_Conta_Corrente_Analise_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Analise_Credito.KeyDown
        Try
            ' The configured search key Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Analise_Credito_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Analise_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Analise_Credito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the wallet check. The code is concatenated into the SQL only
    ''' after IsNumeric has passed. A match shows the entity name and DS_BACEN, while no match
    ''' cancels validation.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Analise_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Analise_Credito.Validating

        Try
            If txt_Conta_Corrente_Analise_Credito.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Analise_Credito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisanda Conta Corrente da Análise de Crédito."
                Application.DoEvents()

                Dim Tbl As New ADODB.Recordset
                Dim Comando As String

                With Tbl
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                Comando = "SELECT * FROM SEL_ANALISE_CREDITO_CONTAS WHERE CD_ID = " & txt_Conta_Corrente_Analise_Credito.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Tbl, Comando)
                Comando = String.Empty

                If Tbl.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Analise_Credito, "Nenhuma Conta Corrente Análise Crédito com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente_Analise_Credito.Text = Tbl.Fields("DS_ENTIDADE").Value & " - Conta: " & Tbl.Fields("DS_BACEN").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Analise_Credito, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tbl.Close()
                Tbl = Nothing
            Else
                lbl_Conta_Corrente_Analise_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Analise_Credito, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Analise_Credito.Click
        GerarFormularioPesquisaContaCorrente()
    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is reset to 0, so closing the dialog without choosing leaves it at 0 and
    ''' skips the fill-in below. The search SQL lists only the accounts of the supplier in
    ''' ed_Fornecedor. An empty or non-numeric supplier makes CLng throw, and that error is reported
    ''' with an empty form name.
    ''' </summary>
    Private Sub GerarFormularioPesquisaContaCorrente()
        Try
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0

            Dim Parametros As New ParametrosPesquisa

            Parametros.tituloFormulario = "Pesquisa de Conta Corrente"

            ' The column definitions map captions to the fields selected in sqlPesquisa; the extra
            ' flags on the code column differ from the other columns.
            Parametros.AdicionarColunaGrid("Código do Fornecedor", "CD_ID", False, 160, True, False)
            Parametros.AdicionarColunaGrid("Fornecedor", "DS_ENTIDADE", False, 650)
            Parametros.AdicionarColunaGrid("Banco", "DS_BACEN", False, 160)
            Parametros.AdicionarColunaGrid("Agencia", "NR_AGENCIA", False, 160)
            Parametros.AdicionarColunaGrid("Conta", "NR_CONTA", False, 160)

            Parametros.tabelaPesquisa = "SEL_MATERIAIS_CLASSIFICACAO"

            Parametros.sqlPesquisa = String.Format("SELECT CD_ID , DS_ENTIDADE , DS_BACEN , NR_AGENCIA, NR_CONTA FROM SEL_ANALISE_CREDITO_CONTAS WHERE CD_ENTIDADE = {0}", CLng(ed_Fornecedor.Text))

            Dim formulario As New frmPesquisaPadraoPraticagem(Parametros)
            formulario.ShowDialog()

            ' After a choice, the label is filled with DS_ENTIDADE only, unlike Validating, which
            ' also appends the bank.
            If Variaveis.Codigo_Pesquisado > 0 Then

                Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "SEL_ANALISE_CREDITO_CONTAS", lbl_Conta_Corrente_Analise_Credito, txt_Conta_Corrente_Analise_Credito, "DS_ENTIDADE", "CD_ID")

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub


    Private Sub txt_CodBarrasBoleto_GotFocus(sender As Object, e As EventArgs) Handles txt_CodBarrasBoleto.GotFocus
        ComFocus(Me, txt_CodBarrasBoleto, "Código de Barras do Boleto.")
    End Sub


    Private Sub txt_CodBarrasBoleto_LostFocus(sender As Object, e As EventArgs) Handles txt_CodBarrasBoleto.LostFocus
        SemFocus(Me, txt_CodBarrasBoleto)
    End Sub


    Private Sub txt_CodBarrasBoleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodBarrasBoleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))


    End Sub


    ''' <summary>
    ''' Barcode checks are skipped when the DDA payment form is "35" or "11". The Or is not
    ''' short-circuiting, so BuscarFormaPagamentoDDA runs twice on every validation. That call is
    ''' outside the Try, so its exceptions are not caught here. Empty text passes. Non-digits, fewer
    ''' than 44 characters, or a failed ValidarCodigoBarras show a message, but e.Cancel is never
    ''' set.
    ''' </summary>
    Private Sub txt_CodBarrasBoleto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodBarrasBoleto.Validating
        ' The pattern also matches an empty string, which is why the separate IsNullOrEmpty test
        ' decides whether checks run.
        Dim padraoCodBarras As New Regex("(^[0-9]*$)")

        If Not (BuscarFormaPagamentoDDA(ed_Lancamento.Text) = "35" Or
            BuscarFormaPagamentoDDA(ed_Lancamento.Text) = "11") Then
            Try
                Dim tomMatch As Boolean = padraoCodBarras.IsMatch(txt_CodBarrasBoleto.Text)

                If Not String.IsNullOrEmpty(txt_CodBarrasBoleto.Text) Then
                    If (Not tomMatch) Then
                        MsgBox("Código de Barras inválido.", MsgBoxStyle.Information, My.Application.Info.Title)
                        txt_CodBarrasBoleto.Focus()
                        Exit Sub
                    End If

                    If (txt_CodBarrasBoleto.Text.Length < 44) Then
                        MsgBox("Código de Barras inválido.", MsgBoxStyle.Information, My.Application.Info.Title)
                        txt_CodBarrasBoleto.Focus()
                    ElseIf (Not Tools.Utilidades.ValidarCodigoBarras(txt_CodBarrasBoleto.Text)) Then
                        ' The message appends VerificarDigito's text for the barcode.
                        MsgBox("Código de Barras inválido." + vbNewLine + Tools.Utilidades.VerificarDigito(txt_CodBarrasBoleto.Text), MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                End If
            Catch ex As Exception
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Joins the title to its wallet by CD_CARTEIRA and returns the wallet's DS_FORMA_PAGAMENTO_DDA
    ''' for the entry. CLng forces a numeric literal into the SQL and throws on an empty or
    ''' non-numeric entry code.
    ''' </summary>
    Private Function BuscarFormaPagamentoDDA(codigoLancamento As String) As String
        Dim query As New StringBuilder

        query.AppendLine("SELECT TBL_FINANCEIRO_CARTEIRA.DS_FORMA_PAGAMENTO_DDA FROM TBL_FINANCEIRO_TITULOS_APAGAR")
        query.AppendLine("INNER JOIN TBL_FINANCEIRO_CARTEIRA")
        query.AppendLine("ON TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA = TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA")
        query.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO = {0}", CLng(codigoLancamento)))

        Return New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of String)(query.ToString)
    End Function

    Private Sub txt_LinhaDigitavel_GotFocus(sender As Object, e As EventArgs) Handles txt_LinhaDigitavel.GotFocus
        ComFocus(Me, txt_LinhaDigitavel, "Linha Digitável do Boleto")
    End Sub

    Private Sub txt_LinhaDigitavel_LostFocus(sender As Object, e As EventArgs) Handles txt_LinhaDigitavel.LostFocus
        SemFocus(Me, txt_LinhaDigitavel)
    End Sub

    Private Sub txt_LinhaDigitavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LinhaDigitavel.KeyPress
        ' Letras filters each typed character.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Validation is skipped for empty text, for text whose first character is "8", and for the DDA
    ''' forms "35" and "11". A failed check shows a message and refocuses the box without
    ''' cancelling.
    ''' </summary>
    Private Sub txt_LinhaDigitavel_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_LinhaDigitavel.Validating
        If txt_LinhaDigitavel.Text <> "" Then
            If txt_LinhaDigitavel.Text.Substring(0, 1) <> "8" Then
                If Not (BuscarFormaPagamentoDDA(ed_Lancamento.Text) = "35" Or
                    BuscarFormaPagamentoDDA(ed_Lancamento.Text) = "11") Then
                    If Not ValidarLinhaDigitavel() Then
                        MsgBox("Linha Digitável inválida.", MsgBoxStyle.Information, My.Application.Info.Title)
                        txt_LinhaDigitavel.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts the 47-digit layout first. It must pass both the regex and
    ''' Tools.Utilidades.ValidarLinhaDigitavel, which is given the text as typed; on success the box
    ''' is reformatted. Otherwise it falls back to the 48-digit concessionaire check. Because the
    ''' caller skips lines starting with "8", only other lines reach that fallback.
    ''' </summary>
    Private Function ValidarLinhaDigitavel() As Boolean

        Dim expressaoLinhaDigitavel As Regex

        'formato: blocos 1, 2, 3 e 5 com 5 dígitos; 4 e 6 com 6 dígitos; 7 com 1 dígito; 8 com 14 dígitos; separadores opcionais
        expressaoLinhaDigitavel = New Regex("^(\d{5}[\s|\.]?)(\d{5}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d{5}[\s|\.]?)(\d{6}\s?)(\d\s?)(\d{14})$")

        Try

            If expressaoLinhaDigitavel.IsMatch(txt_LinhaDigitavel.Text) Then

                If Tools.Utilidades.ValidarLinhaDigitavel(txt_LinhaDigitavel.Text) Then

                    ' Reformatting only changes an unbroken run of digits; typed separators make
                    ' the regex in FormatarLinhaDigitavel fail, so the text is left as entered.
                    txt_LinhaDigitavel.Text = FormatarLinhaDigitavel(txt_LinhaDigitavel.Text)

                    Return True

                End If

            End If

            'caso não seja o formato padrão, valida o boleto concessionária
            Return ValidarLinhaDigitavelConcessionaria()

        Catch ex As Exception
            ' After an exception the function ends without Return, so it yields False and the
            ' caller shows the invalid-line message.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Function

    'formata a linha digitável do boleto no formato padrão: #####.##### #####.###### #####.###### # ##############
    Private Function FormatarLinhaDigitavel(LinhaDigitavel As String) As String

        ' Replace returns the input unchanged when it is not exactly 47 digits, so partially
        ' formatted text is never altered.
        Dim expressaoLinhaDigitavel = New Regex("^(\d{5})(\d{5})(\d{5})(\d{6})(\d{5})(\d{6})(\d)(\d{14})$")

        Return expressaoLinhaDigitavel.Replace(LinhaDigitavel, "$1.$2 $3.$4 $5.$6 $7 $8")

    End Function

    ''' <summary>
    ''' Accepts 48 digits as four blocks of 11 digits plus a check digit, with only spaces allowed
    ''' as separators. Spaces are stripped, so the check-digit offsets see exactly 48 characters. On
    ''' success the box is rewritten in spaced form and True is returned; anything else returns
    ''' False, including after an exception.
    ''' </summary>
    Private Function ValidarLinhaDigitavelConcessionaria() As Boolean

        Dim expressaoLinhaDigitavel As Regex

        'formato 48 números com espaço opcional a cada 11 e a cada 12 números
        expressaoLinhaDigitavel = New Regex("^(\d{11}\s?\d\s?){3}\d{11}\s?\d$")

        Try
            If expressaoLinhaDigitavel.IsMatch(txt_LinhaDigitavel.Text) Then

                Dim linhaDigitavel = txt_LinhaDigitavel.Text.Replace(" ", "")

                If ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(linhaDigitavel) Then
                    txt_LinhaDigitavel.Text = FormatarLinhaDigitavelConcessionaria(linhaDigitavel)

                    Return True

                End If

            End If

            Return False

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Function


    'formata a linha digitável do boleto de concessionária
    Private Function FormatarLinhaDigitavelConcessionaria(LinhaDigitavel As String) As String

        ' 48 digits become eight space-separated groups alternating 11 and 1 digits, 55 characters
        ' in total; other input is returned unchanged.
        Dim expressaoLinhaDigitavel As Regex = New Regex("^(\d{11})(\d)(\d{11})(\d)(\d{11})(\d)(\d{11})(\d)$")

        Return expressaoLinhaDigitavel.Replace(LinhaDigitavel, "$1 $2 $3 $4 $5 $6 $7 $8")

    End Function

    ''' <summary>
    ''' Splits the 48-digit line into four 11-digit blocks at offsets 0, 12, 24 and 36, with each
    ''' block's check digit right after it at 11, 23, 35 and 47. Joining the blocks gives a 44-digit
    ''' barcode. Its general check digit is validated first, then each block against its own digit.
    ''' </summary>
    Private Function ValidarDigitosVerificadoresLinhaDigitavelConcessionaria(LinhaDigitavel As String) As Boolean

        Dim listaBlocos As List(Of String) = New List(Of String)

        listaBlocos.Add(LinhaDigitavel.Substring(0, 11))
        listaBlocos.Add(LinhaDigitavel.Substring(12, 11))
        listaBlocos.Add(LinhaDigitavel.Substring(24, 11))
        listaBlocos.Add(LinhaDigitavel.Substring(36, 11))

        Dim codigoBarras = $"{listaBlocos(0)}{listaBlocos(1)}{listaBlocos(2)}{listaBlocos(3)}"

        ' The sequence is the barcode without the general check digit at index 3, so 43 digits are
        ' fed to the modulus routine.
        Dim sequencia = $"{codigoBarras.Substring(0, 3)}{codigoBarras.Substring(4)}"

        Dim identificadorValorVerificador As String = codigoBarras.Substring(3, 1)

        ' Since the first block is copied unchanged, the segment and verifier characters are
        ' simply the line's third and fourth digits.
        Dim identificadorSegmento As String = codigoBarras.Substring(2, 1)

        Dim digitoVerificadorCodigoBarrasCalculado As String

        ' The third digit picks the algorithm: 6 or 7 uses Mod10, 8 or 9 uses Mod11 with argument
        ' 9. Any other digit leaves the computed value Nothing, so the Equals test below fails and
        ' False is returned.
        If Funcoes.Contains(identificadorSegmento, {6L, 7L}) Then
            digitoVerificadorCodigoBarrasCalculado = Tools.Utilidades.Mod10(sequencia).ToString
        ElseIf Funcoes.Contains(identificadorSegmento, {8L, 9L}) Then
            digitoVerificadorCodigoBarrasCalculado = Tools.Utilidades.Mod11(sequencia, 9).ToString
        End If

        If Not (identificadorValorVerificador.Equals(digitoVerificadorCodigoBarrasCalculado)) Then
            Return False
        End If

        Dim listaVerificadoresParciais As List(Of String) = New List(Of String)

        listaVerificadoresParciais.Add(LinhaDigitavel.Substring(11, 1))
        listaVerificadoresParciais.Add(LinhaDigitavel.Substring(23, 1))
        listaVerificadoresParciais.Add(LinhaDigitavel.Substring(35, 1))
        listaVerificadoresParciais.Add(LinhaDigitavel.Substring(47, 1))

        ' Each block's partial digit is always checked with Mod10, whichever algorithm the general
        ' digit used. For example, the block at 12–22 must match the digit at 23.
        For i As Integer = 0 To 3

            Dim dvParcCalculadoMod10 = Tools.Utilidades.Mod10(listaBlocos(i)).ToString

            If Not (listaVerificadoresParciais(i).Equals(dvParcCalculadoMod10)) Then
                Return False
            End If

        Next

        Return True

    End Function

End Class
