' Event handlers for the service-order form's lookup fields: client, equipment, wallet and payment
' form. Pressing the key held in Cd_Campo_Pesq in a field opens its search window. Leaving a field
' runs its Validating handler, which looks the typed code up with an ADODB recordset, fills the
' matching label and sets or clears the error icon on frm_Principal.ErrorProvider. Setting
' e.Cancel keeps focus in the field when a code has no match. The client path does the most work.
' It rebuilds lbl_Cliente and then appends the credit limit and advance balance. It loads pending
' receivables, sets the client's currency and checks for multiple classifications. The search
' windows learn which form and field called them from the shared frm_Nome value, which must be set
' before Centra_Pesquisa runs.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Entities.Entidades.Financeiro

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Declarando Variaveis"

#End Region

#Region "Manipuladores de Eventos"

    ''' <summary>
    ''' Pressing the search key routes to btn_Cliente_Click. The KeyEventArgs is passed on as its
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' There are three branches. Numeric text is looked up in the database. Other non-empty text
    ''' opens the client search window. Empty text clears the client details. Every branch that gets
    ''' past the txt_DescCampo check then reaches the currency block and the classification check at
    ''' the end.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Dim Sql As String
        ' MoedaCodigo starts as DBNull, so any path that finds no client or no currency falls into
        ' the branch that clears txt_Moeda and lbl_Moeda.
        Dim MoedaCodigo As Object = DBNull.Value

        Try

            ' When the text equals txt_DescCampo, the handler leaves at once and skips even the
            ' currency and classification steps.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            ' The numeric text is matched against the client code and against the unformatted
            ' CPF/CNPJ. Typing 123 finds the client whose code is 123 or whose unformatted
            ' document is '123'.
            If IsNumeric(txt_Cliente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset

                With Rst

                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount. A server-side forward-only
                    ' ADO cursor can report -1, which would break the zero-row test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active rows flagged as clients qualify. The branch filter is appended
                    ' right after the closing parenthesis, so its text must begin with its own
                    ' connector or be empty.
                    Dim Filtro As String = "(X_CLIENTE = 1) And (X_ATIVO = 1) And (CD_ENTIDADE = " & txt_Cliente.Text & " Or NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, DS_CIDADE, DS_UF, DS_CONTATO, CD_MOEDA FROM DBO.SEL_CLIENTES WHERE " & Filtro

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' With no match, the field shows an error and Cancel keeps focus in it.
                    ' MoedaCodigo stays DBNull, so the currency fields are cleared below.
                    If Rst.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhuma Entidade com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The typed value is replaced by CD_ENTIDADE, so a document number typed
                        ' here becomes the client code. All later steps use that code. When
                        ' several rows match, the first row's values are used.
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                        txt_Cliente_Digitado.Text = .Fields("DS_ENTIDADE").Value

                        ' The label is rebuilt here. The credit limit and advance balance are
                        ' appended to it later, so this assignment must come before those steps.
                        Me.lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        ' DS_CONTATO can be NULL, and assigning DBNull to Text would raise a
                        ' conversion error.
                        If Not IsDBNull(.Fields("DS_CONTATO").Value) Then
                            txt_Contato.Text = .Fields("DS_CONTATO").Value
                        Else
                            txt_Contato.Text = ""
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        If IsNumeric(txt_Cliente.Text) Then
                            ' The last-sale check runs only when
                            ' X_Bloquear_Lcto_Dias_Venda_Vencido is False.
                            ' Nr_Dias_Verificar_Ultima_Venda is passed as the day count.
                            If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If

                        Get_Dados_Padrao_Cliente()

                        'Exibe o Limite de Crédito se for Parâmetrizados
                        Me.lbl_Cliente.Text &= Get_Limite_Credito_Extenso(txt_Cliente.Text)

                        VerificaSaldoAdiantamento(txt_Cliente.Text)

                        ' Pending titles are filtered to this client's receivables with a positive
                        ' balance. They are loaded only when X_Exibir_Pendecia_Financeira is set.
                        If X_Exibir_Pendecia_Financeira Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)

                        ' The currency code captured here, or after the search-window path, feeds
                        ' the currency block below.
                        MoedaCodigo = .Fields("CD_MOEDA").Value

                    End If

                    ' The recordset is closed inside the With block, after all field reads are
                    ' done.
                    .Close()
                    Rst = Nothing

                End With

            ElseIf txt_Cliente.Text <> "" Then

                ' The suffix "_Cliente" tells the entity search window which field called it. The
                ' code after Centra_Pesquisa reads txt_Cliente.Text, so it relies on the search
                ' writing the chosen code back.
                frm_Nome = Me.Name & "_Cliente"

                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                ' Text that is still non-numeric means nothing was chosen, so the field and the
                ' typed name are cleared.
                If Not IsNumeric(txt_Cliente.Text) Then
                    txt_Cliente.Text = ""
                    txt_Cliente_Digitado.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else

                    If IsNumeric(txt_Cliente.Text) Then
                        If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If

                    ' This runs the same follow-up steps as the lookup path. lbl_Cliente is not
                    ' rebuilt here, so the credit limit and balance are appended to whatever the
                    ' label already holds.
                    Get_Dados_Padrao_Cliente()

                    'Exibe o Limite de Crédito se for Parâmetrizados
                    Me.lbl_Cliente.Text &= Get_Limite_Credito_Extenso(txt_Cliente.Text)

                    VerificaSaldoAdiantamento(txt_Cliente.Text)

                    If X_Exibir_Pendecia_Financeira Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)

                    ' This path has no recordset holding CD_MOEDA, so the currency is read with a
                    ' separate parameterized query. An empty result leaves MoedaCodigo as DBNull.
                    Dim RstMoeda As ADODB.Recordset = Executar_Consulta("SELECT CD_MOEDA FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = ?", CLng(txt_Cliente.Text))
                    If Not RstMoeda.EOF Then MoedaCodigo = RstMoeda.Fields("CD_MOEDA").Value
                    RstMoeda.Close()

                End If

            Else
                txt_Cliente_Digitado.Text = ""
                txt_Contato.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' A currency is loaded only for a numeric client code with a non-null currency code.
            ' Vl_Cotacao is passed along, and the loaded object is kept in MoedaCliente for the
            ' rest of the form.
            If IsNumeric(txt_Cliente.Text) AndAlso Not IsDBNull(MoedaCodigo) Then
                Me.MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(MoedaCodigo, Vl_Cotacao)
                Me.txt_Moeda.Text = MoedaCliente.Cd_Moeda
                Me.lbl_Moeda.Text = MoedaCliente.Ds_Moeda_Singular
            Else
                Me.txt_Moeda.Text = ""
                Me.lbl_Moeda.Text = ""
            End If

            ' This runs on every path that reaches here, including an empty client.
            ' ValidaMultiplaClassificacoes does nothing for an empty code.
            ValidaMultiplaClassificacoes(txt_Cliente.Text, txt_Codigo.Text, "TBL_ORDEM_SERVICO", "CD_ORDEM")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The entity is looked up from txt_Cliente.Text. The balance is the sum of ValorEntrada minus
    ''' ValorSaida over the entity's advances for Codigo_Empresa and Codigo_Filial. For example,
    ''' entries of 100 and 30 with an exit of 50 give 80. A total of zero or less appends nothing.
    ''' Errors are reported through Trata_Erros and not rethrown, so the caller's remaining steps
    ''' still run.
    ''' </summary>
    Private Sub VerificaSaldoAdiantamento(codigoEntidade As String)
        Try
            Dim entidade = _entidadeRepositorio.ObterEntidade(txt_Cliente.Text)
            Dim itens = _financeiroRepositorio.ObterEntidadeAdiantamento(entidade, Codigo_Empresa, Codigo_Filial)

            Dim valorTotal = itens.Sum(Function(x) x.ValorEntrada - x.ValorSaida)

            If valorTotal > 0 Then
                ' A balance of 0.50 shows as "R$ 0.50". Separators follow the current culture.
                lbl_Cliente.Text = String.Format("{0} - Saldo de Adiantamento: {1}", lbl_Cliente.Text, valorTotal.ToString("R$ #,##0.00"))
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' All multiple-classification rows are loaded and then filtered in memory by entity code. Any
    ''' match shows a notice. The value returned by AtualizaMultiplasClassificacoes, given the
    ''' client, the order code, the table and the key field, is stored in txtUltimaClassificacao.
    ''' </summary>
    Private Sub ValidaMultiplaClassificacoes(codigoCliente As String, codigoLancamento As String, nomeTabela As String, nomeCampo As String)
        Try
            If String.IsNullOrEmpty(codigoCliente) = False Then
                Dim classificacaoMultipla = _entidadeRepositorio.ObterMultiplasClassificacoes()
                Dim classificacaoLcto = classificacaoMultipla.Where(Function(x) x.CodigoEntidade = codigoCliente)

                If classificacaoLcto.Count > 0 Then
                    MsgBox("ATENÇÃO!" & vbNewLine & "Este cliente possúi multiplas formas de classificação, escolha uma.", MsgBoxStyle.Information, My.Application.Info.Title)
                    txtUltimaClassificacao.Text = AtualizaMultiplasClassificacoes(codigoCliente, codigoLancamento, nomeTabela, nomeCampo)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cria uma nova instancia do formulario de pesquisa padrão,
    ''' setando suas propiedades para atender o comportamento esperado para a pesquisa
    ''' das Classificações Multiplas.
    ''' </summary>
    Private Sub CarregaPesquisa(codigoCliente As String)
        Try
            ' frm_Nome and Codigo_Pesquisado are reset before the dialog opens, so the search does
            ' not see a caller or selection left from an earlier search.
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = Nothing

            'Cria novos parametros para o formulario de pesquisa
            Dim parametroPesquisa = New ParametrosPesquisa()

            'Realiza o mapeamento das colunas a serem exibidas
            parametroPesquisa.tituloFormulario = "Pesquisa de Tipo de Armamento"
            parametroPesquisa.AdicionarColunaGrid("Código", "CD_CLASSIFICACAO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Classificação", "DS_CLASSIFICACAO", True, 400, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.tabelaPesquisa = "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA"
            parametroPesquisa.sqlPesquisa = "SELECT TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO, TBL_ENTIDADES_CLASSIFICACAO.DS_CLASSIFICACAO FROM TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA " &
                                            "JOIN TBL_ENTIDADES_CLASSIFICACAO ON TBL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO = TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO"

            ' The dialog restricts the classification query to rows whose CD_ENTIDADE equals the
            ' given client code.
            parametroPesquisa.filtroSqlPesquisa = String.Format("CD_ENTIDADE = {0}", codigoCliente)

            'Cria a instancia da pesquisa informando como parametro de construtor o objeto parametroPesquisa
            Dim frmPesquisa = New frmPesquisaPadraoPraticagem(parametroPesquisa, 0)
            'Exibe o formulário
            frmPesquisa.ShowDialog()
        Catch ex As Exception
            ' Errors are reported in the same message-plus-method-name format as the other
            ' handlers.
            Dim mensagemErro = String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name)
            Trata_Erros(mensagemErro, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This opens the entity search and, when a numeric code comes back, runs the last-sale,
    ''' default-data, credit-limit, advance-balance and pending-title steps. Currency and
    ''' classification are set only by txt_Cliente_Validating.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As System.Object, e As System.EventArgs)

        Try

            frm_Nome = Me.Name & "_Cliente"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)


            If IsNumeric(txt_Cliente.Text) Then

                If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)

                Get_Dados_Padrao_Cliente()

                'Exibe o Limite de Crédito se for Parâmetrizados
                Me.lbl_Cliente.Text &= Get_Limite_Credito_Extenso(txt_Cliente.Text)

                VerificaSaldoAdiantamento(txt_Cliente.Text)

                If X_Exibir_Pendecia_Financeira Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Equipamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Equipamento.GotFocus
        ' ComFocus receives the field's help text and a numeric flag. The equipment field passes
        ' 0, while the wallet and payment fields pass 1.
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 0)
    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub

    Private Sub txt_Equipamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' key's character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Equipamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            ' The search key opens the materials search through btn_Equipamento_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Equipamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Equipment codes are looked up in TBL_MATERIAIS. Non-numeric or empty text clears the label
    ''' and the error without cancelling, so focus can leave an empty equipment field.
    ''' </summary>
    Private Sub txt_Equipamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Equipamento.Validating

        Dim Sql As String

        Try

            If txt_Equipamento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Equipamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & txt_Equipamento.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' An unknown code shows an error and cancels, which keeps focus in the field.
                    If Rst.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Equipamento.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else
                Me.lbl_Equipamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Equipamento_Click(sender As System.Object, e As System.EventArgs) Handles btn_Equipamento.Click

        Try

            ' frm_Nome is set to the plain form name, without a field suffix, before the materials
            ' search opens.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty wallet shows the required-field error but does not cancel, so focus can still leave
    ''' the field. A non-numeric value behaves the same way.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Dim Sql As String
        Try

            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset

                Rst.ActiveConnection = CnBanco
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                ' ValidarFiliaisCarteira. Otherwise only active wallets with X_SOMENTE_VENDA = 1
                ' qualify.
                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                ' An unknown code shows an error and cancels, which keeps focus in the field.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Carteira.Text = Rst.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

                ' The authorized-items check runs after every numeric lookup, including one that
                ' found no wallet.
                Verificar_Itens_Autorizados_Carteira()

            Else
                Me.lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' The suffix "_Carteira" lets the generic search form frm_PesqPadrao know it was
            ' opened for the wallet field.
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' ComFocus receives the payment field's help text and the flag value 1.
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Same key filter as the other numeric fields: the character is replaced by the one
        ' Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The search key opens the payment-form search through btn_FrPagto_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
