' Supports the third-party title settlement form with lookup dialogs, input validation, a check
' that installments add up to the title value, a duplicate-title check and access to field
' configuration. Each lookup sets frm_Nome first, giving each lookup its own suffix, and then
' opens a shared search dialog through Centra_Pesquisa. Validation marks bad fields on
' frm_Principal.ErrorProvider and then reads that provider back to decide the result.
' ValidarFecharFormulario uses VerificarTotalParcelas and Gravar, so it depends on the installment
' rows already being stored in the database.
Imports System.Text

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

    Private Sub PesquisarFilial()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub


    Private Sub PesquisarFormaPagamento()
        frm_Nome = Me.Name & "FormaPagamento"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    End Sub

    Private Sub PesquisarMoeda()
        frm_Nome = Me.Name & "Moeda"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        ' The exchange rate is reloaded only when the user actually picked a currency, so
        ' cancelling the search keeps the current rate.
        If SelecionouRegistroPesquisa Then
            CarregarValorCotacaoMoeda()
        End If
    End Sub

    Private Sub PesquisarVendedor()
        frm_Nome = Me.Name & "Vendedor"

        ' The shared entity search form gets its caption here before it opens, so its title
        ' matches the vendor lookup.
        frm_PesqEntidades.Text = "Pesquisa Vendedores"
        Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
    End Sub

    ''' <summary>
    ''' Every check runs even after one fails, so all invalid fields get flagged before the single
    ''' summary message. Returns True only when the error provider reports no flagged field on this
    ''' form.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()
        FormatarCampos()

        If Not IsNumeric(txt_Cliente.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Filial.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Documento.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtContaCorrenteBaixa.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Carteira.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_FrPagto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Empty or non-numeric text converts to the default 0 and is rejected. For example, ""
        ' becomes 0 and fails, while "0,01" passes.
        If ToDouble(txt_VlTitulo.Text, 0) <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "O Valor Título deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtOperacao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, "Campo Obrigatório", ErrorIconAlignment.MiddleLeft)
        End If

        ' The accounting credit, debit and history codes are required only when their
        ' _…Obrigatoria/_historicoObrigatorio flags are set.
        If _contaCreditoObrigatoria AndAlso Not IsNumeric(txt_Conta_Credito.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Código da Conta Contábil de Crédito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If _contaDebitoObrigatoria AndAlso Not IsNumeric(txt_Conta_Debito.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Código da Conta Contábil de Débito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If _historicoObrigatorio AndAlso Not IsNumeric(txt_Historico.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."
        ' The status text is reset before this check, so it reads "Pronto." even when validation
        ' fails. The focus then moves to the first flagged field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A True result is returned when the user cancels, or when saving still leaves flagged fields.
    ''' A disabled btn_Editar is treated as an unsaved record, and answering No returns False.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean
        If VerificarTotalParcelas() = True Then Return False
        If btn_Editar.Enabled = False Then
            Select Case MsgBox($"{Me.Text} não salvo.{Chr(13)}Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                Case MsgBoxResult.Cancel : Return True
                ' Gravar runs first, and the provider is read afterwards, so any field that
                ' Gravar's validation flagged makes this return True.
                Case MsgBoxResult.Yes : Call Gravar() : Return Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End Select
        End If
        Return False
    End Function

    Private Function VerificarTotalParcelas() As Boolean
        ' Uses the value typed on screen, while the installments come from the rows saved for
        ' txt_Codigo. A missing sum falls back to 0.
        Dim ValorTitulo As Decimal = ToDecimal(txt_VlTitulo.Text, 0)
        Dim ValorParcelas As Decimal = retornarValorConsulta(Of Decimal)($"SELECT SUM(VL_PARCELA) FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS WHERE CD_TITULO_TERCEIRO = {ToLong(txt_Codigo.Text, 0)}", 0, False)

        ' The values must match exactly. For example, a title of 1000 with installments of 600 and
        ' 300 leaves a difference of 100, so the error is shown and False is returned.
        If ValorTitulo - ValorParcelas <> 0 Then
            MsgBox("O valor das parcelas não totaliza o valor do título!", MsgBoxStyle.Critical, "Erro de Totalização")
            Return False
        End If
    End Function

    Private Sub VerificarTituloDuplicado()
        ' Runs only when both client and document are numeric, which is also why the client code
        ' can go into the SQL unquoted.
        If IsNumeric(txt_Cliente.Text) AndAlso IsNumeric(txt_Documento.Text) Then
            Dim SQL As New StringBuilder

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            Application.DoEvents()

            ' Searches receivable titles and other third-party titles with the same client,
            ' document and species. Single quotes are doubled so the text fits inside SQL
            ' literals.
            SQL.Append("SELECT TOP(1) CD_LANCAMENTO ")
            SQL.Append("  FROM ( ")
            SQL.Append("           SELECT CD_LANCAMENTO ")
            SQL.Append("             FROM TBL_FINANCEIRO_TITULOS_ARECEBER ")
            SQL.Append($"           WHERE CD_CLIENTE = {txt_Cliente.Text} ")
            SQL.Append($"             AND NR_DOCUMENTO = '{txt_Documento.Text.Replace("'", "''")}' ")
            SQL.Append($"             AND DS_ESPECIE = '{txt_Especie.Text.Replace("'", "''")}' ")
            SQL.Append("            UNION ")
            SQL.Append("           SELECT CD_ID AS CD_LANCAMENTO ")
            SQL.Append("             FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS ")
            SQL.Append($"           WHERE CD_CLIENTE = {txt_Cliente.Text} ")
            SQL.Append($"             AND NR_DOCUMENTO = '{txt_Documento.Text.Replace("'", "''")}' ")
            SQL.Append($"             AND DS_ESPECIE = '{txt_Especie.Text.Replace("'", "''")}' ")
            ' Excludes the record being edited. With an empty lbl_Cod this becomes 0, so every
            ' existing row is compared.
            SQL.Append($"             AND CD_ID <> {ToLong(lbl_Cod.Text, 0)} ")
            SQL.Append("       ) AS TITULOS_TERCEIROS ")

            ' A result of 0 means no match was found, and the user is asked nothing.
            Dim Lancamento As Long = retornarValorConsulta(Of Long)(SQL.ToString, 0, False)
            If Lancamento > 0 Then
                If MsgBox($"REGISTRO DUPLICADO!{vbNewLine}Deseja Visualizar o Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' Choosing Yes loads the duplicate into the form through Localizar, using
                    ' Codigo_Pesquisado.
                    Codigo_Pesquisado = Lancamento
                    Localizar()
                End If
            End If
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    Private Sub btnConfiguracaoCampos_Click(sender As Object, e As EventArgs) Handles btnConfiguracaoCampos.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracao_Campos)
            ' Field settings are reapplied to this form after the configuration dialog closes, so
            ' any changes show at once. Errors go to Trata_Erros along with this handler's name.
            Configura_Campos(Me)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
        End Try
    End Sub
End Class
