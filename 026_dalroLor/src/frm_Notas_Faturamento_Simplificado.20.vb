' Validates the client, wallet (carteira) and payment-form header fields of a simplified
' billing-note form, and fills their description labels from the database. Client validation
' resolves a typed code or CPF/CNPJ to an entity. It can offer to register the entity or
' reclassify it as a client, then chains into seller lookup and default client data. When the form
' is not in edit mode, it preloads the wallet and payment form from the branch/company billing
' configuration. Payment-form validation runs business rules through a validation service, copies
' the returned discount and wallet into the form, and then deletes the payments already recorded
' for the saved launch. Field errors go to the main form's ErrorProvider, and unexpected
' exceptions go to Trata_Erros.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Cliente"

    ''' <summary>
    ''' Resolves txt_Cliente to an active entity and fills lbl_Cliente. On success it also sets
    ''' codigoCliente, _nomeCliente and Ds_UF_Entidade and triggers seller and default-data loading.
    ''' Every path that reaches the end of the Try, including a failed lookup, then runs the
    ''' configuration preload when X_Editou is False.
    ''' </summary>
    Private Sub ValidarCliente()

        Try
            ' Returning here, inside the Try, also skips the configuration preload at the end of
            ' the method.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Return
            End If

            ' AndAlso short-circuits, so the blocking-flag query only runs for purely numeric
            ' text. A value that is not numeric as typed skips this check entirely.
            Dim buscaBloqueiaNotaVenda As Boolean = IsNumeric(txt_Cliente.Text) AndAlso RetornarValorConsulta(Of Boolean)($"SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Cliente.Text}", False, False)

            If buscaBloqueiaNotaVenda Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                txt_Cliente.Text = String.Empty
                lbl_Cliente.Text = String.Empty
                Return
            End If

            ' Only this cleaned value is tested with IsNumeric below, so typed input that cleans
            ' down to digits takes the database path instead of the search dialog.
            Dim cpfCnpj = UtilitarioTexto.RemoverFormatacaoCnpjCpf(txt_Cliente.Text)

            ' Set to the raw typed text before any lookup, so it holds that text even if the
            ' lookup fails. It is overwritten with the resolved entity code on success.
            codigoCliente = txt_Cliente.Text

            ' Text equal to Variaveis.txt_DescCampo stops here, without the lookup and without the
            ' configuration preload.
            If txt_Cliente.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Cleared so a name from an earlier client does not survive a failed lookup.
            _nomeCliente = ""

            If IsNumeric(cpfCnpj) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                ' The same digits are matched against both CD_ENTIDADE and the formatted
                ' NR_CPFCNPJ, so either an internal code or a full document number finds the
                ' entity. Only active entities match, and the branch filter is appended.
                Dim string_consulta As String = $"(X_ATIVO = 1) AND (CD_ENTIDADE = {cpfCnpj} OR NR_CPFCNPJ = '{RetornaCpfCnpjFormatado(frm_Notas_Faturamento, cpfCnpj)}') {Get_Filtro_Entidade_Filial(Me)}"

                ' For users linked to a seller, the query is narrowed further to that seller's
                ' entities.
                If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                    string_consulta += Verifica_Vendedores_Entidade()
                End If

                Dim rst As Recordset = New Recordset
                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim SQL As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, DS_CIDADE, CD_CIDADE, DS_UF, NR_CPFCNPJ_SEM_FORMATO,X_CLIENTE FROM SEL_CLIENTES WHERE " & string_consulta

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, SQL)

                    SQL = String.Empty

                    ' Only the first returned row is read. With no match, the user may open the
                    ' registration screen, but the field is left as typed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        Dim resultado = MsgBox($"Nenhum registro com este código.{Chr(13)}Deseja realizar um novo cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        If resultado = vbYes Then
                            AbrirTelaCadastroCliente()
                        End If

                    Else
                        ' The entity exists but is not flagged as a client. Yes flags it and
                        ' re-runs this whole validation through AlterarEntidadeParaCliente; No
                        ' clears the code.
                        If Not CBool(.Fields("X_CLIENTE").Value) Then
                            Dim Resp = MsgBox("Entidade já cadastrada, deseja classificar como Cliente?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                            If Resp = vbYes Then
                                AlterarEntidadeParaCliente(.Fields("CD_ENTIDADE").Value)
                            Else
                                txt_Cliente.Text = String.Empty
                            End If
                        Else

                            Ds_UF_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & .Fields("CD_ENTIDADE").Value, "", "")

                            ' The typed CPF/CNPJ is replaced with the entity code. Later steps
                            ' read txt_Cliente.Text as CD_ENTIDADE, such as BuscarCodigoVendedor
                            ' and Get_Limite_Credito_Extenso.
                            txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                            lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                            lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                            _nomeCliente = .Fields("DS_ENTIDADE").Value
                            codigoCliente = txt_Cliente.Text

                            ' This must come after txt_Cliente holds the resolved code, because
                            ' BuscarCodigoVendedor builds its query from that text.
                            ValidarVendedor(BuscarCodigoVendedor())

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                            ' The last-sale check runs only when the overdue-sale blocking flag is
                            ' off.
                            If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                                Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                            End If

                            ' Default client data is loaded only when lbl_Cod does not hold a
                            ' positive number, so a note with an existing code keeps its own data.
                            If Not (IsNumeric(lbl_Cod.Text) AndAlso lbl_Cod.Text > 0) Then
                                Get_Dados_Padrao_Cliente()
                            End If


                        End If

                    End If

                    .Close()
                    rst = Nothing
                End With
            Else
                ' Text that is not numeric after cleaning opens the entity search dialog.
                ' Afterwards the field is re-tested, and it is cleared if it still holds no
                ' numeric code.
                If txt_Cliente.Text <> "" Then
                    Variaveis.frm_Nome = Me.Name & "_Cliente"
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    If IsNumeric(txt_Cliente.Text) = False Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                            Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If
                        Get_Dados_Padrao_Cliente()
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                    End If
                Else
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If
            End If

            ' Fills the payment form and wallet from the configuration only when not editing, so
            ' an edited note keeps its own values.
            If X_Editou = False Then
                CarregarCarteiraFormaPagamento()
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the entity as a client and then validates again. On the second pass X_CLIENTE should
    ''' be true, so the normal success branch fills the labels.
    ''' </summary>
    Private Sub AlterarEntidadeParaCliente(codigoEntidade As Integer)
        _repositorioEntidade.AtualizarEntidadeCliente(True, codigoEntidade)

        ValidarCliente()
    End Sub

#End Region

#Region "Carteira e Forma de Pagamento: Método para carrega-las pela primeira vez"

    ''' <summary>
    ''' Does nothing when there is no client code or no configuration row. In those cases
    ''' txt_FrPagto and txt_Carteira keep whatever they already held.
    ''' </summary>
    Private Sub CarregarCarteiraFormaPagamento()
        If String.IsNullOrEmpty(txt_Cliente.Text) Then
            Return
        End If

        ' The result is late-bound, and its properties are read by the SQL column aliases.
        ' Renaming an alias in GerarSqlPesquisaFaturamentoConfiguracao would fail only at run
        ' time.
        Dim resultado As Object = RepositorioBaseEmpresarial.ObterInstancia.
        BuscarPorQuery(GerarSqlPesquisaFaturamentoConfiguracao)

        If IsNothing(resultado) Then
            Exit Sub
        End If

        txt_FrPagto.Text = resultado.CodigoFormaPagamento
        lbl_FrPagto.Text = resultado.DescricaoFormaPagamento

        txt_Carteira.Text = resultado.CodigoCarteira
        lbl_Carteira.Text = resultado.DescricaoCarteira
    End Sub

    ''' <summary>
    ''' Both joins are inner joins, so a configuration row whose wallet or payment form does not
    ''' exist in the financial tables returns no row at all. Rows are filtered by the current branch
    ''' and company.
    ''' </summary>
    Private Function GerarSqlPesquisaFaturamentoConfiguracao() As String
        Dim sqlString = New StringBuilder().
            AppendLine("SELECT CD_CARTEIRA_TALROLIX AS CodigoCarteira,").
            AppendLine("       DS_CARTEIRA AS DescricaoCarteira,").
            AppendLine("       CD_FORMA_PAGAMENTO_TALROLIX AS CodigoFormaPagamento,").
            AppendLine("       DS_FORMA_PAGAMENTO AS DescricaoFormaPagamento").
            AppendLine("FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES").
            AppendLine("INNER JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_CARTEIRA_TALROLIX").
            AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO ON TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FORMA_PAGAMENTO_TALROLIX").
            AppendLine($"WHERE CD_FILIAL = {Variaveis.Codigo_Filial}").
            AppendLine($"  AND CD_EMPRESA = {Variaveis.Codigo_Empresa}").
            ToString()

        Return sqlString
    End Function

    ''' <summary>
    ''' Returns the seller code through a fallback chain. The user's internal seller configuration
    ''' wins; otherwise the entity's CD_VENDEDOR is used, then the user's linked entity, then the
    ''' branch's entity. Example: an entity with a NULL seller yields 0 through ISNULL, so the
    ''' user's CD_ENTIDADE is tried next.
    ''' </summary>
    Private Function BuscarCodigoVendedor() As Integer
        Dim retorno As Integer

        If Variaveis.CodigoVendedorInternoConfigUsuario > 0 Then
            ' frm_Chamou is set before the call, so code that reads it can identify this form as
            ' the caller.
            Variaveis.frm_Chamou = Me.Name
            retorno = ObterVendedorInternoConfiguracaoDoUsuario()
        Else
            ' Requires txt_Cliente.Text to already hold a numeric entity code.
            retorno = RepositorioBaseEmpresarial.ObterInstancia.
                BuscarPorQuery(Of Integer)($"SELECT ISNULL(CD_VENDEDOR, 0) FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Cliente.Text}")

            ' Caso o vendedor das enditades seja 0 (não vinculou vendedor),
            'Buscara o codigo da entidade na tabela de usuarios caso o usuario tenha vinculo com o vendedor
            If retorno = 0 Then
                retorno = RepositorioBaseEmpresarial.ObterInstancia.
                BuscarPorQuery(Of Integer)($"SELECT ISNULL(CD_ENTIDADE, 0) FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}")
            End If

            ' Last fallback, used when neither the entity nor the user yields a non-zero code. The
            ' result may still be 0.
            If retorno = 0 Then
                retorno = RepositorioBaseEmpresarial.ObterInstancia.
                BuscarPorQuery(Of Integer)($"SELECT ISNULL(CD_ENTIDADE, 0) FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Variaveis.Codigo_Filial}")
            End If
        End If


        Return retorno
    End Function

#End Region

#Region "Cliente: Botão"

    ''' <summary>
    ''' Unlike the validation path, this sets both frm_Nome and frm_Chamou before opening the entity
    ''' search. Afterwards it loads data only if the search left a numeric code in the field.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As System.EventArgs) Handles btn_Cliente.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Cliente"
            Variaveis.frm_Chamou = Me.Name & "_Cliente"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If IsNumeric(txt_Cliente.Text) = True Then
                If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                    Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If
                Get_Dados_Padrao_Cliente()
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                ' Shows the client's open receivable titles with a positive balance when the
                ' X_Exibir_Pendecia_Financeira flag is set.
                If X_Exibir_Pendecia_Financeira = True Then
                    Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                End If

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"

    ''' <summary>
    ''' A client code is required first; without one, the wallet is cleared and left unchecked. The
    ''' wallet description is looked up once per distinct code through valorCampoCarteiraAnterior.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            If IsNumeric(txt_Cliente.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            ' Skips the database when the code matches the last one looked up.
            If txt_Carteira.Text = valorCampoCarteiraAnterior Then Exit Sub

            If IsNumeric(txt_Carteira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rst As Recordset = New Recordset
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim SQL As String
                ' With branch validation on, the query comes from ValidarFiliaisCarteira.
                ' Otherwise only active wallets flagged X_SOMENTE_VENDA qualify.
                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
                Else
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, SQL)

                SQL = String.Empty

                If rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    lbl_Carteira.Text = ""
                    ' Cancelling keeps focus in the wallet field until a valid code is given.
                    e.Cancel = True
                Else

                    lbl_Carteira.Text = rst.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    ' The label is passed through Get_Carteira_Autorizada, which receives the
                    ' wallet box, its description and the client code.
                    lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If

                ' Stored whether or not the code was found. Re-validating the same code therefore
                ' returns at the earlier equality check without querying or cancelling.
                valorCampoCarteiraAnterior = txt_Carteira.Text

                rst.Close()
                rst = Nothing

                Verificar_Itens_Autorizados_Carteira()
            Else
                ' Resetting the remembered value forces a fresh lookup on the next numeric entry.
                lbl_Carteira.Text = ""
                valorCampoCarteiraAnterior = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Requires a client code, then opens the wallet search and passes the result through
    ''' Get_Carteira_Autorizada.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click

        Try
            If IsNumeric(txt_Cliente.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Handled is set first for every key. Enter on the last header field validates the payment
    ''' form and then saves the header through GravarCabecalhoEnter.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            e.Handled = True

            If e.KeyCode = Keys.Enter AndAlso ValidarUltimoCampoCabecalho(sender) Then
                ValidarFormaPagamento()

                GravarCabecalhoEnter(e)
            End If

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                ' The configured search key opens the payment-form search, passing the key event
                ' as its EventArgs.
                btn_FrPagto_Click(sender, e)

            End If

            ' Shift+Enter also meets the Enter test above, so validation and saving can run before
            ' focus moves to the previous control.
            If e.Shift = True AndAlso e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(sender, False, True, True, True)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Never sets e.Cancel, so focus can leave the field even when validation fails.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        ValidarFormaPagamento()
    End Sub

    ''' <summary>
    ''' Runs the business rules first and deletes existing payments only if they pass. A
    ''' ValidarFormaPagamentoExcecao rethrown by ValidarRegrasFormaPagamento skips the deletion and
    ''' clears the payment-form label.
    ''' </summary>
    Private Sub ValidarFormaPagamento()

        Try

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Return
            End If

            ' Text equal to Variaveis.txt_DescCampo is left unvalidated and keeps existing
            ' payments.
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Return
            End If

            ValidarRegrasFormaPagamento()

            ExcluirPagamentos()

        Catch exValidacao As ValidarFormaPagamentoExcecao
            MsgBox(exValidacao.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only for a launch that has a code in txt_Codigo. A fresh service is created for that
    ''' receivable launch and stored in _lancamentoServico. A non-numeric code makes Convert.ToInt32
    ''' throw, which reaches the general catch in ValidarFormaPagamento.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        If txt_Codigo.Text = "" Then Return

        _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Lancamento, Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
        _lancamentoServico.ExcluirTodosPagamentos()
    End Sub

    ''' <summary>
    ''' Clears the field error, builds the validation input, and lets _lancamentoValidacoes decide.
    ''' The returned object supplies the payment-form description, the launch discount and the
    ''' wallet code written back into the form.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Dim objValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()

            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(objValidacaoFormaPagamento)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            ' The "Standard" format gives two decimals with group separators in the current
            ' culture, for example 1234.5 becomes 1,234.50 under an en-US culture.
            txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")

            txt_Carteira.Text = _validacaoFormaPagamento.FormaPagamento.CodigoCarteira.Value

            Dim sqlCarteira As String
            ' Uses the same two wallet queries as txt_Carteira_Validating, so both paths accept
            ' the same wallets.
            If validarFiliaisCarteiraPagamento Then
                sqlCarteira = ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
            Else
                sqlCarteira = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
            End If

            ' The query is built even for an empty wallet code but runs only when a code is
            ' present.
            If Not String.IsNullOrEmpty(txt_Carteira.Text) Then
                Dim resultado As Object = RepositorioBaseEmpresarial.ObterInstancia.
                BuscarPorQuery(sqlCarteira)

                If Not resultado Is Nothing Then
                    lbl_Carteira.Text = resultado.DS_CARTEIRA
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    lbl_Carteira.Text = ""
                End If
            End If

        Catch ex As Exception
            ' Rethrows the original exception unchanged, so the caller's typed catch for
            ' ValidarFormaPagamentoExcecao still sees it.
            Throw
        End Try
    End Sub
#End Region

End Class
