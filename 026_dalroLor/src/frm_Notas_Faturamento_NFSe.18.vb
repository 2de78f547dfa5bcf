' Handles the client, collection wallet, payment method and branch fields of the NFSe billing
' form. Most fields share one pattern. GotFocus and LostFocus call ComFocus and SemFocus. The
' search key in KeyDown runs the field's search button handler. Validating skips empty text or
' text equal to the shared txt_DescCampo value, looks the code up through an ADODB Recordset, and
' either fills the description label or sets the error provider and cancels. Search buttons set
' frm_Nome before opening a shared search form, then repeat the follow-up checks. A payment method
' change is validated by the business service before the current record's payments are deleted.
Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic.CompilerServices
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels.Enuns
Imports Mivorio.Empresarial.Design.ViewModels.Interfaces
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Classes
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros.Lancamento
Imports Mivorio.Empresarial.Entities.Faturamento.Retornos.Lancamentos
Imports Mivorio.Empresarial.Entities.Faturamento.Retornos.Pagamentos
Imports Mivorio.Empresarial.Entities.Faturamento.Views.Views_Faturamento
Imports Mivorio.Empresarial.Entities.Mensagens
Imports Mivorio.Empresarial.Entities.PlanoContas.Enumeradores
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Utilitarios
Imports Mivorio.Empresarial.TalsaRo.Classes.Helper
Imports Mivorio.Empresarial.Repositorio.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamento.Procedures
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.IntegracaoContabil.Negocios.Models.Retorno.Request.LoteContabil
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Sistema.Empresarial.Models.Responses
Imports specialized = System.Collections.Specialized

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits Form

    ''' <summary>
    ''' Accepts either an entity code or an unformatted CPF/CNPJ. Typing 42 matches entity 42 or a
    ''' client whose unformatted document is '42'. Non-numeric text opens the client search instead.
    ''' Only an unknown numeric code sets e.Cancel, so focus stays in the field only in that case.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating

        'Rotina para validar o código do Cliente
        Try
            ' Exit Sub inside the Try leaves the whole handler, so the operation-type toggling at
            ' the end is also skipped for empty or unchanged text.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Text equal to the shared txt_DescCampo value is treated as already resolved, so no
            ' query runs.
            If txt_Cliente.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                'Apresenta mensagem na barra de status
                Application.DoEvents()
                'Atualiza o Form no Vb Net
                Dim StrSql As String = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & _
                                       " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')"
                ' Appends the branch filter returned by Get_Filtro_Entidade_Filial to the client
                ' criteria before they are wrapped in the SELECT below.
                StrSql = StrSql & Get_Filtro_Entidade_Filial(Me)
                'Verifica se o Usuário é Vendedor e Existe acesso liberado a outros outros Vendedores
                If Codigo_Usuario_Vendedor > 0 Then
                    ' Adds extra conditions only for users with a salesperson code, limiting which
                    ' clients that user can find.
                    StrSql = StrSql + Verifica_Vendedores_Entidade()
                End If
                Dim TR_Tabela As New Recordset
                With TR_Tabela
                    .ActiveConnection = CnBanco
                    ' CursorLocation 3 is the ADO client-side cursor, which gives a usable
                    ' RecordCount for the empty check below.
                    .CursorLocation = 3
                End With
                ' The criteria built so far become the WHERE clause. ISNULL turns a missing IE
                ' into an empty string, so the label shows a blank instead of a null.
                StrSql = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, " &
                         "DS_OBS, DS_CIDADE, CD_CIDADE, DS_UF FROM DBO.SEL_CLIENTES WHERE " & StrSql
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Name, 0, TR_Tabela, StrSql)
                StrSql = String.Empty

                ' No matching active client: the error is shown and Cancel keeps focus in the
                ' field.
                If TR_Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Replaces the typed text with CD_ENTIDADE, so a CPF/CNPJ entry becomes the
                    ' entity code. The later calls here, and the IsNumeric checks in the other
                    ' validators, work on that code.
                    txt_Cliente.Text = CStr(TR_Tabela.Fields("CD_ENTIDADE").Value)
                    ' Builds the label from name, CNPJ, state registration and city/UF. The credit
                    ' limit text is appended next.
                    lbl_Cliente.Text = TR_Tabela.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TR_Tabela.Fields("NR_CPFCNPJ").Value &
                                       "  INSC. ESTADUAL: " & TR_Tabela.Fields("NR_IE").Value & "  -  " &
                                       TR_Tabela.Fields("DS_CIDADE").Value & "/" & TR_Tabela.Fields("DS_UF").Value
                    lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                    ' An empty message clears any earlier error on the field.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    'Verifica Se o Cliente Possui Vendas a mais de XX Dias
                    If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                        Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If
                    ' Runs after txt_Cliente holds the resolved entity code.
                    Get_Dados_Padrao_Cliente()
                End If
                TR_Tabela.Close()
                TR_Tabela = Nothing
            Else
                ' Non-numeric text opens the entity search with frm_Nome set to "<form>_Cliente";
                ' here frm_Chamou is not set, unlike btn_Cliente_Click.
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Me.Name & "_Cliente"
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    ' After the search closes, numeric text means a client was chosen; anything
                    ' else clears the field and label and shows the required-field error.
                    If Not IsNumeric(txt_Cliente.Text) Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        'Verifica Se o Cliente Possui Vendas a mais de XX Dias
                        If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                            Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If
                        Get_Dados_Padrao_Cliente()
                        ' In this path the credit limit text is appended after
                        ' Get_Dados_Padrao_Cliente, whereas the direct-lookup path appends it
                        ' before.
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                    End If
                Else
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Reached on every path that did not exit early. The operation-type controls are
            ' enabled only when VerificaConfiguracaoEntidadePublica returns True. Otherwise they
            ' are disabled and their text, label and error are cleared, so no operation type
            ' remains from an earlier client.
            If VerificaConfiguracaoEntidadePublica() Then
                txtTipoOperacao.Enabled = True
                btnTipoOperacao.Enabled = True
                lblTipoOperacao.Enabled = True
                txtTipoOperacao.Enabled = True
            Else
                txtTipoOperacao.Enabled = False
                btnTipoOperacao.Enabled = False
                lblTipoOperacao.Enabled = False
                txtTipoOperacao.Enabled = False

                txtTipoOperacao.Text = ""
                lblTipoOperacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            ' Exceptions are reported through Trata_Erros with the handler name; e.Cancel is not
            ' set, so focus can leave the field.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets both frm_Nome and frm_Chamou to "&lt;form&gt;_Cliente" before opening the entity
    ''' search. After the search, a numeric code runs the same last-sale check, defaults and credit
    ''' limit text as validation. It can also show pending receivables, which validation does not.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        'Rotina para abrir a Pesquisa de Clientes
        Try
            frm_Nome = Me.Name & "_Cliente"
            frm_Chamou = Me.Name & "_Cliente"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If IsNumeric(txt_Cliente.Text) Then
                'Verifica Se o Cliente Possui Vendas a mais de XX Dias
                If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                    Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If

                Get_Dados_Padrao_Cliente()

                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                ' Shown only when X_Exibir_Pendecia_Financeira is True. For client 42 the filter
                ' is "CD_CLIENTE = 42 AND VL_SALDO > 0", listing titles with an open balance
                ' ordered by DT_VENCIMENTO. The current payment method text is passed along.
                If X_Exibir_Pendecia_Financeira = True Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO",
                    "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills city code and description from the recordset returned by BuscaDadosCidadeEntidade for
    ''' the current client. The code is written only when numeric, and the label only when CD_CIDADE
    ''' is not null. The recordset is closed here after use.
    ''' </summary>
    Private Sub AtribuirDadosCidadeEntidade()
        Dim TR_Tabela As Recordset
        TR_Tabela = BuscaDadosCidadeEntidade(txt_Cliente.Text, Me)

        If IsNumeric(TR_Tabela.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = TR_Tabela.Fields("CD_CIDADE").Value
        If Not IsDBNull(TR_Tabela.Fields("CD_CIDADE").Value) Then lbl_Cidade.Text = TR_Tabela.Fields("DS_CIDADE").Value &
            "/" & TR_Tabela.Fields("DS_UF").Value
        TR_Tabela.Close()
    End Sub

    ''' <summary>
    ''' GotFocus shows the field hint through ComFocus; LostFocus undoes it through SemFocus. The
    ''' same pair is repeated for the other fields.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            ' The configured search key runs the button handler directly, passing the KeyEventArgs
            ' as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the collection wallet. A numeric client is required first; otherwise the wallet
    ''' text is cleared and the handler exits without cancelling, so the user is sent back to the
    ''' client field.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating

        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            'Rotina para validar o código da Carteira de Cobrança
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                'Apresenta mensagem na barra de status
                Application.DoEvents()
                'Atualiza o Form no Vb Net
                Dim TR_Tabela As New Recordset
                Dim StrSql As String

                With TR_Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With


                ' validarFiliaisCarteiraPagamento selects the query. Either ValidarFiliaisCarteira
                ' builds it, or a direct query accepts only active, sale-only wallets. Both must
                ' return a DS_CARTEIRA column, because the label reads it below. CInt on very
                ' large numeric text overflows, and the general handler reports it.
                If validarFiliaisCarteiraPagamento Then
                    StrSql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    StrSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " &
                         txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Name, 0, TR_Tabela, StrSql)
                StrSql = String.Empty

                ' Unknown or filtered-out wallet: error shown and Cancel keeps focus here.
                If TR_Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = CStr(TR_Tabela.Fields("DS_CARTEIRA").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    ' Get_Carteira_Autorizada receives the wallet box, the description just read
                    ' and the client. Its return value replaces the label, so the label may differ
                    ' from DS_CARTEIRA.
                    lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If
                TR_Tabela.Close()
                TR_Tabela = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Requires a numeric client, then opens the standard search with frm_Nome
    ''' "&lt;form&gt;_Carteira". Get_Carteira_Autorizada runs after the search whether or not a
    ''' wallet was picked.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        'Rotina para abrir a Pesquisa de Carteira de Cobrança
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the payment method. Validation runs before deletion, so a
    ''' ValidarFormaPagamentoExcecao jumps to its handler and existing payments are kept. A rule
    ''' failure shows a message box, marks the field and clears the label, but does not cancel
    ''' focus.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating

        'Rotina para validar o código da Forma de Pagamento
        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If
            ValidarRegrasFormaPagamento()
            ExcluirPagamentos()
        Catch exAfp As ValidarFormaPagamentoExcecao
            MsgBox(exAfp.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.",
                          ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when txt_Codigo holds a record code. It replaces the _lancamentoServico field with
    ''' a new receivable-payment service for the LancamentoPrevendaCheck origin and deletes all of
    ''' that record's payments. Non-numeric code text makes Convert.ToInt32 throw, which the
    ''' callers' general handler reports.
    ''' </summary>
    Private Sub ExcluirPagamentos()

        If txt_Codigo.Text <> "" Then
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.LancamentoPrevendaCheck,
                                                                TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If

    End Sub

    ''' <summary>
    ''' Clears the field error first, so only a new failure leaves a mark. The service result is
    ''' kept in _validacaoFormaPagamento. The label and discount come from it, with "Standard"
    ''' formatting giving two decimals, e.g. 1234.5 becomes 1,234.50 in an English culture. Throw
    ''' rethrows unchanged, so the callers' ValidarFormaPagamentoExcecao handler still sees the
    ''' specific type.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            'Limpa o Provider
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Dim parametroAfp As RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(parametroAfp)
            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as validation, after a search. Validation and payment deletion run only if the
    ''' search left non-empty text; empty text changes nothing.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ExcluirPagamentos()
            End If
        Catch exAfp As ValidarFormaPagamentoExcecao
            MsgBox(exAfp.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.",
                          ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the branch code against TBL_EMPRESAS_FILIAIS, limited to the current
    ''' Codigo_Empresa, so a code from another company is rejected with Cancel.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating

        'Rotina para validar o código da Filial
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                'Apresenta mensagem na barra de status
                Application.DoEvents()
                'Atualiza o Form no Vb Net
                Dim TR_Tabela As New Recordset
                Dim StrSql As String

                With TR_Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                StrSql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE " &
                         "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Name, 0, TR_Tabela, StrSql)
                StrSql = String.Empty

                If TR_Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = CStr(TR_Tabela.Fields("DS_FILIAL").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TR_Tabela.Close()
                TR_Tabela = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the branch text in txt_DescCampo before the search. If the text is unchanged
    ''' afterwards, the handler exits and txt_DescCampo keeps that value, so ed_Filial_Validating
    ''' will skip its query. frm_Nome is the bare form name here, without a field suffix.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        'Rotina para abrir a Pesquisa de Filial
        Try
            frm_Nome = Me.Name
            txt_DescCampo = ed_Filial.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            'Apresenta mensagem na barra de status
            Application.DoEvents()
            'Atualiza o Form no Vb Net
            Dim StrSerieNF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                                          "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " AND " &
                                                          "CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
            ' Busca_Campo_Tabela returns the active series code linked to the branch and company.
            ' Only a numeric result counts as found; anything else clears the series fields and
            ' shows the message, leaving txt_DescCampo as set above.
            If IsNumeric(StrSerieNF) Then
                'Altera o Campo Serie da Nota de acordo com a Filial
                Dim objCancelSerieNF As New CancelEventArgs
                frm_Principal.st_Status.Text = "Buscando dados da Série."
                'Apresenta mensagem na barra de status
                Application.DoEvents()
                'Atualiza o Form no Vb Net
                txt_SerieNF.Text = StrSerieNF
                ' Calls the series Validating handler directly so its description loads as if
                ' typed. The fresh CancelEventArgs is never read afterwards, and txt_DescCampo is
                ' cleared only on this path.
                txt_SerieNF_Validating(Me, objCancelSerieNF)
                txt_DescCampo = ""
            Else
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                txt_SerieNF.Text = ""
                lbl_SerieNF.Text = ""
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Shows the fiscal document number hint on focus. The last ComFocus argument is 0 here, while
    ''' the other fields pass 1.
    ''' </summary>
    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles ed_Documento.GotFocus
        ComFocus(Me, ed_Documento, "Número do Documento fiscal.", 0)
    End Sub

End Class
