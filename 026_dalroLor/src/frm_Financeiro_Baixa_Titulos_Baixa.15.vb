' Supports a form that settles financial titles. It validates the accounting table and cash
' register the user enters and shows their descriptions, refreshes currency quotations on
' receivable settlements, looks up commission rows and renumbers split cost items. The quotation
' refresh runs in three stages: a query lists each currency among the filtered settlement rows,
' each currency's rate comes from today's stored quotations or from the currency service, and an
' UPDATE rewrites that currency's variation and quotation columns. The cash register search dialog
' and the register field's validation both fill the description label through the same secondary
' lookup followed by a repository query. Several methods share global state in Variaveis and
' report progress through the main form's status bar.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Finaceiro
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico
Imports TabelaContabil = Mivorio.Empresarial.BD.Tabelas.Contabilidade.TabelaContabil

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A numeric code must match a table whose multiple-accounting method is 0 or 2; otherwise the
    ''' field is flagged and focus stays in it. Non-numeric text clears the description and any
    ''' error mark.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try
            ' When the field still holds the placeholder description text, it counts as empty and
            ' validation passes without a query.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim tbl_Tab_Contabil As New ADODB.Recordset
                Dim Sql As String

                With tbl_Tab_Contabil
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                      "WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " " &
                      "AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2) "

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbl_Tab_Contabil, Sql)

                Sql = String.Empty

                If tbl_Tab_Contabil.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the text box until a valid code or non-numeric
                    ' text is entered.
                    e.Cancel = True
                Else
                    lbl_TabelaContabil.Text = tbl_Tab_Contabil.Fields("DS_TABELA_CONTABIL").Value
                    ' An empty message clears any error icon left by an earlier failed attempt.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                End If

                tbl_Tab_Contabil.Close()
                tbl_Tab_Contabil = Nothing

            Else
                lbl_TabelaContabil.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filtro is a SQL condition over settlement rows and is used both to list the currencies and
    ''' in each UPDATE, so both work on the same rows. When one currency fails, a message is shown
    ''' and the loop moves on, so the other currencies are still updated.
    ''' </summary>
    Private Sub AtualizarCotacaoMoedasContasAReceber(Filtro As String)
        Dim repositorio = RepositorioBaseEmpresarial.ObterInstancia
        Dim moedasTitulos = CType(RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(RetornaSqlPesquisaMoedasTitulosAReceber(Filtro)), IEnumerable)
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação das Moedas"
        Application.DoEvents()
        ' Each item is read late-bound; CD_MOEDA and DS_MOEDA are the two columns returned by the
        ' currency listing query.
        For Each moeda In moedasTitulos
            Try
                repositorio.ExecutarComando(RetornarSqlAtualizacaoCotacaoMoedaTitulosAReceber(Filtro, moeda.CD_MOEDA, BuscarCotacaoMoeda(moeda.CD_MOEDA)))
            Catch ex As Exception
                Call MsgBox($"Não foi possível atualizar a cotação da moeda {moeda.DS_MOEDA}, verifique cadastro da moeda.", MsgBoxStyle.Information, "Atenção")
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Prefers a quotation stored today in the quotation view. When none is found, it asks the
    ''' currency service and uses its selling value.
    ''' </summary>
    Private Function BuscarCotacaoMoeda(codigoMoeda As Object) As Decimal
        Dim resultadoBusca = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaCotacaoBase(codigoMoeda))

        Try
            If IsNothing(resultadoBusca) = False Then
                Return CDec(resultadoBusca.VL_COTACAO)
            Else
                Dim financeiroMoedaServico = New FinanceiroMoeda(Variaveis.Codigo_Usuario)
                Call financeiroMoedaServico.BuscarCotacaoMoeda(codigoMoeda, "")

                Return CDec(financeiroMoedaServico.CotacaoMoeda.ValorVenda)
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' DT_CADASTRO is cast to DATE and compared with the current date formatted yyyy-MM-dd, so a
    ''' rate saved at any time today matches, for example one saved at 14:30.
    ''' </summary>
    Public Function RetornarSqlPesquisaCotacaoBase(codigoMoeda As Object) As String
        Dim queryPadrao As New StringBuilder
        queryPadrao.AppendLine("SELECT VL_COTACAO ")
        queryPadrao.AppendLine("FROM SEL_FINANCEIRO_MOEDAS_COTACAO ")
        queryPadrao.AppendLine($"WHERE CAST(DT_CADASTRO AS DATE) = '{Date.Now.ToString("yyyy-MM-dd")}' AND CD_MOEDA = {codigoMoeda}")
        Return queryPadrao.ToString
    End Function

    ''' <summary>
    ''' Lists each currency once among the settlement rows matching Filtro. The join and the
    ''' CD_MOEDA_BANCO_CENTRAL IS NOT NULL test keep only currencies with a central bank code, and
    ''' GROUP BY removes duplicates. Filtro is wrapped in parentheses so an OR inside it cannot
    ''' bypass the AND conditions.
    ''' </summary>
    Public Function RetornaSqlPesquisaMoedasTitulosAReceber(Filtro As String) As String
        Dim queryPadrao As New StringBuilder
        queryPadrao.AppendLine("SELECT SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.CD_MOEDA, SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.DS_MOEDA")
        queryPadrao.AppendLine("FROM SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS ")
        queryPadrao.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.CD_MOEDA ")
        queryPadrao.AppendLine($"WHERE ({Filtro}) AND SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.CD_MOEDA IS NOT NULL AND TBL_FINANCEIRO_MOEDAS.CD_MOEDA_BANCO_CENTRAL IS NOT NULL")
        queryPadrao.AppendLine("GROUP BY SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.CD_MOEDA, SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS.DS_MOEDA")
        Return queryPadrao.ToString
    End Function

    ''' <summary>
    ''' VL_VARIACAO becomes the payment divided by the quotation, rounded to 2 places. For example,
    ''' VL_PAGAMENTO 500 with a quotation of 5,25 gives ROUND(500 / 5.25, 2) = 95.24. VL_COTACAO
    ''' itself is stored rounded, so 5.2567 becomes 5.26.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoCotacaoMoedaTitulosAReceber(Filtro As String, codigoMoeda As Integer, cotacaoMoeda As Decimal) As String
        Dim query As New StringBuilder
        query.AppendLine("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ")
        ' Commas become dots because under a comma-decimal culture the Decimal would print as
        ' 5,25, which SQL would read as two separate values.
        query.AppendLine($"SET VL_VARIACAO = ROUND((VL_PAGAMENTO / {cotacaoMoeda.ToString.Replace(",", ".")}),2), VL_COTACAO = ROUND({cotacaoMoeda.ToString.Replace(",", ".")},2) ")
        query.AppendLine($"WHERE {Filtro} AND CD_MOEDA = {codigoMoeda}")
        Return query.ToString
    End Function

    ''' <summary>
    ''' For numeric input the secondary lookup runs first and may rewrite the text box. The label is
    ''' then replaced by the register's description from the repository, or cleared if the box ended
    ''' up empty.
    ''' </summary>
    Private Sub txtCaixa_Validating(sender As Object, e As CancelEventArgs) Handles txtCaixa.Validating
        If IsNumeric(txtCaixa.Text) Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCaixa.Text, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO",
                                        "", True, False)
            lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        Else
            lblCaixa.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' CInt throws on non-numeric text; txtCaixa_Validating calls this only after an IsNumeric
    ''' check.
    ''' </summary>
    Private Function ObterDescricaoCaixa(codigoCaixa As String) As String
        Dim financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Return financeiroRepositorio.ObterCaixaPessoaSelecionado(CInt(codigoCaixa)).Descricao
    End Function

    ''' <summary>
    ''' The search dialog returns the chosen code through Variaveis.Codigo_Pesquisado. It is reset
    ''' to 0 first, so a cancelled search cannot reuse an earlier selection.
    ''' </summary>
    Private Sub btnCaixa_Click(sender As Object, e As EventArgs) Handles btnCaixa.Click
        ' Records this form's name in shared state before the dialog opens.
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa

        With parametros
            .tituloFormulario = "Pesquisa de Caixa"
            .AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Operador", "DS_USUARIO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Abertura", "DT_ABERTURA", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Fechamento", "DT_FECHAMENTO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .tabelaPesquisa = "TBL_FINANCEIRO_HISTORICO_CAIXA"
            .sqlPesquisa =
                "SELECT CAIXA.CD_CODIGO, USUARIO.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO " +
                "FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA " +
                "LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO"
        End With

        Dim formularioPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        formularioPesquisa.ShowDialog()

        ' The lookup writes the CD_USUARIO value into the label. When that label text is numeric,
        ' it is replaced by the register's description.
        If Variaveis.Codigo_Pesquisado > 0 Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa,
                                        "CD_USUARIO", "CD_CODIGO", "", True, False)

            If IsNumeric(lblCaixa.Text) Then
                lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
            End If
        End If
    End Sub

    Private Sub txtCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCaixa.KeyDown
        Try
            ' The configured search key opens the same search as clicking the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnCaixa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaixa.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Numeros returns for its code, so
        ' the box receives only what that routine lets through.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up commission rows by grouped launch, installment, sale and received value, limited to
    ''' the current company and branch. When any row matches, the fields of the recordset's current
    ''' row, the first after opening, are copied into one Comissao added to comissaoPesquisa, and
    ''' that collection is returned.
    ''' </summary>
    Private Function BuscaComissaoPesquisa(codigoLancamentoAgrupado As Integer, numeroParcela As Integer, codigoVenda As Integer,
                                   valorLancamento As Decimal)
        Dim TB_COMISSAO As New ADODB.Recordset
        Dim Sql As String


        With TB_COMISSAO
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        Dim query = New StringBuilder
        query.AppendLine("SELECT * ")
        query.AppendLine(" FROM dbo.TBL_COMISSAO ")
        query.AppendLine($" WHERE CD_LANCAMENTO_AGRUPADO = {codigoLancamentoAgrupado} ")
        query.AppendLine($" AND NR_PARCELA = {numeroParcela} ")
        query.AppendLine($" AND CD_VENDA = {codigoVenda} ")
        ' The decimal comma is swapped for a dot so the value compares as a SQL number; 150,75
        ' becomes 150.75.
        query.AppendLine($" AND VL_RECEBIMENTO = {valorLancamento.ToString().Replace(",", ".")} ")
        query.AppendLine($"AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial} ")

        Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TB_COMISSAO, query.ToString)

        Sql = String.Empty

        If TB_COMISSAO.RecordCount > 0 Then
            Dim comissao = New Comissao

            comissao.Codigo = TB_COMISSAO.Fields("CD_ID").Value
            comissao.CodigoEmpresa = TB_COMISSAO.Fields("CD_EMPRESA").Value
            comissao.CodigoFilial = TB_COMISSAO.Fields("CD_FILIAL").Value
            comissao.CodigoUsuario = TB_COMISSAO.Fields("CD_USUARIO").Value
            comissao.CodigoVenda = TB_COMISSAO.Fields("CD_VENDA").Value
            comissao.CodigoLancamento = TB_COMISSAO.Fields("CD_LANCAMENTO_AGRUPADO").Value
            comissao.CodigoVendedor = TB_COMISSAO.Fields("CD_VENDEDOR").Value

            comissao.PercentualComissao = TB_COMISSAO.Fields("PR_COMISSAO").Value
            comissao.ValorRecebimento = TB_COMISSAO.Fields("VL_RECEBIMENTO").Value

            comissao.CodigoCliente = TB_COMISSAO.Fields("CD_ENTIDADE").Value

            comissao.DataLancamento = TB_COMISSAO.Fields("DT_LANCAMENTO").Value
            comissao.DataBaixa = TB_COMISSAO.Fields("DT_BAIXA").Value
            comissao.DataVencimento = TB_COMISSAO.Fields("DT_VENCIMENTO").Value

            comissao.NumeroParcela = TB_COMISSAO.Fields("NR_PARCELA").Value
            comissao.NumeroDocumento = TB_COMISSAO.Fields("NR_DOCUMENTO").Value
            comissao.Observacao = TB_COMISSAO.Fields("DS_OBS").Value

            comissaoPesquisa.Add(comissao)
        End If

        TB_COMISSAO.Close()

        Return comissaoPesquisa
    End Function

    ''' <summary>
    ''' Fills the accounting table field from the payment method's PDV accounting table, only when
    ''' that table exists and is flagged ContabilizarApenasBaixa; otherwise the field keeps its
    ''' current value. CInt throws if the payment method text is not numeric.
    ''' </summary>
    Private Sub CarregarTabelaContabil()
        If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
            Dim codigoFormaPagamento = CInt(txt_FrPagto.Text)
            Dim codigoTabelaContabil = _contextoIoC.BuscarTodosRegistros(Of FinanceiroFormasPagamento)(Function(x) x.cdFormaPagamento = codigoFormaPagamento).Select(Function(x) x.cdTabelaContabilPdv).FirstOrDefault()
            Dim tabelaContabil = _contextoIoC.BuscarTodosRegistros(Of TabelaContabil)(Function(x) x.Codigo = codigoTabelaContabil).FirstOrDefault

            ' codigoTabelaContabil is Nothing when no payment method matches, and
            ' IsNullOrWhiteSpace stops the assignment in that case.
            If Not String.IsNullOrWhiteSpace(codigoTabelaContabil) AndAlso tabelaContabil IsNot Nothing AndAlso tabelaContabil.ContabilizarApenasBaixa Then
                txt_TabelaContabil.Text = codigoTabelaContabil
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM_PARCELA from 1 for the current launch and installment's split costs with
    ''' origin 10, in Codigo order. For example, rows with ids 40, 12 and 33 get 12→1, 33→2 and
    ''' 40→3, which closes gaps left by removed rows.
    ''' </summary>
    Private Sub AtualizaItemParcelaDesdobramento()
        Try
            Dim itemParcela As Integer = 1
            Dim custosDesdobrados = _contextoIoC.BuscarTodosRegistros(Of CustosDesdobrados)(Function(x) x.CodigoLancamento = ed_Lancamento.Text AndAlso x.NumeroParcela = ed_NrParcela.Text AndAlso x.CodigoOrigem = 10).OrderBy(Function(x) x.Codigo).ToList()
            For Each custoDesdobrado As Mivorio.Empresarial.BD.Tabelas.CustosDesdobrados In custosDesdobrados
                ' One UPDATE is sent per row. An exception stops the loop, leaving earlier rows
                ' renumbered and later ones unchanged, and the error goes to Trata_Erros.
                _contextoIoC.ExecutarComando($"UPDATE TBL_CUSTOS_DESDOBRADOS SET CD_ITEM_PARCELA = {itemParcela} WHERE CD_ID = {custoDesdobrado.Codigo}")
                itemParcela += 1
            Next
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
