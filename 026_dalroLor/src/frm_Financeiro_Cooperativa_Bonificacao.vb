' Lets the user search issued notes for the current branch, tick some of them in a grid, and turn
' each entity's ticked notes into one payable or receivable title with installments and, if
' enabled, accounting entries. The pesquisa user controls hosted in the form raise events that run
' obterLancamentosPeriodo, which builds the SQL and binds dgvLancamentos. Grid checkbox changes
' keep lLancamentosSelecionados in step through adicionarLancamento and removerLancamento.
' cadastrarContas then reads that list, groups it by entity, prices each group with
' calcularTotalLancamento and writes the header, the installments and the accounting inside one
' transaction per entity. The Load handler must wire the WithEvents fields before any
' search-control event reaches this form.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports jalneMex.Contabilizacao

Public Class frm_Financeiro_Cooperativa_Bonificacao

    ''' <summary>
    ''' These WithEvents fields stay Nothing until the Load handler assigns them from the Child of
    ''' each host control, so none of the handlers below fire for a control before that assignment.
    ''' </summary>
    Public WithEvents ucPesqEntidadeEvent As dalroLor.ucPesquisaEntidade
    Public WithEvents ucPesRegiaoEvent As dalroLor.ucPesquisaRegiao
    Public WithEvents ucPesqFormaPagamentoEvent As dalroLor.ucPesquisaFormaPagamento
    Public WithEvents ucPesqCarteiraEvent As dalroLor.ucPesquisaCarteira
    Public WithEvents ucPesqDocumentoEvent As dalroLor.ucPesquisaDocumento

    ''' <summary>
    ''' Notes currently ticked in the grid, at most one entry per codNota. It is emptied at the
    ''' start of every search and replaced by a new list on clear, and cadastrarContas reads it to
    ''' build the titles.
    ''' </summary>
    Dim lLancamentosSelecionados As New List(Of CooperativaBonificacao)
    Dim cdTipoDocumento As New List(Of Long)
    ''' <summary>
    ''' Comma-separated codes of document types with X_CONTRA_NOTA_PRODUTOR = 1, used as the IN list
    ''' that limits the search when no document type was picked.
    ''' </summary>
    Dim Documentos As String = ""

    ''' <summary>
    ''' Any of the hosted search controls raising Enter sends a TAB, so the Enter key moves focus on
    ''' to the next field.
    ''' </summary>
    Public Sub uc_PressEnter() Handles ucPesqEntidadeEvent.Enter, ucPesRegiaoEvent.Enter, ucPesqFormaPagamentoEvent.Enter, ucPesqCarteiraEvent.Enter, ucPesqDocumentoEvent.Enter
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Handles a close request raised by a hosted search control. When notes are ticked, the style
    ''' flags add up to 3 in the button bits, the YesNoCancel value, so the dialog offers Yes, No
    ''' and Cancel with Cancel as default. Yes and Cancel keep the form open and only No clears the
    ''' error icons and disposes it. With nothing ticked the form is disposed at once.
    ''' </summary>
    Public Sub ucCloseForm() Handles ucPesqEntidadeEvent.CloseForm, ucPesRegiaoEvent.CloseForm, ucPesqDocumentoEvent.CloseForm
        If lLancamentosSelecionados.Count > 0 Then
            Select Case MsgBox("Existem lançamentos marcados, deseja continuar a operação?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                Case MsgBoxResult.Cancel
                    Exit Sub

                Case MsgBoxResult.Yes
                    Exit Sub

                Case MsgBoxResult.No
                    frm_Principal.ErrorProvider.Clear()
                    MyBase.Dispose()
            End Select
        Else
            frm_Principal.ErrorProvider.Clear()
            MyBase.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' A search request from the entity, region or document control reruns the same query that the
    ''' Pesquisar button runs.
    ''' </summary>
    Public Sub ucLocalizar() Handles ucPesqEntidadeEvent.BuscaLancamentos, ucPesRegiaoEvent.BuscaLancamentos, ucPesqDocumentoEvent.BuscaLancamentos
        obterLancamentosPeriodo()
    End Sub

    ''' <summary>
    ''' Builds Documentos by joining the first column of every returned row with commas, so rows 3
    ''' and 7 give "3,7". Any failure is swallowed and Documentos keeps its previous text.
    ''' </summary>
    Private Sub obterCdTipoDocumento()
        Try
            If cdTipoDocumento.Count = 0 Then
                Dim sql As String = "select CD_TIPODOCUMENTO from TBL_TIPO_DOCUMENTOS where X_CONTRA_NOTA_PRODUTOR = 1"

                Dim ds As New DataSet
                Dim bd As New BindingSource

                Dim da As New OleDbDataAdapter(sql.ToString, CnBanco.ConnectionString)

                ' The table name given here is only a label; the loop below reads Tables(0).
                da.Fill(ds, "SEL_NOTAS_EMITIDAS_ITENS")
                ' The counter keeps the first code free of a leading comma; each later code is
                ' appended after one.
                Dim element As Integer = 0
                For Each item As DataRow In ds.Tables(0).Rows
                    If element = 0 Then
                        Documentos = item.Item(0)
                    Else
                        Documentos = Documentos & "," & item.Item(0)
                    End If
                    element += 1
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebinds dgvLancamentos to the notes that match the filters. The selection is cleared first
    ''' because the grid is rebuilt and its old ticks are lost with it.
    ''' </summary>
    Private Sub obterLancamentosPeriodo()

        Try
            If lLancamentosSelecionados.Count > 0 Then
                lLancamentosSelecionados.Clear()
            End If

            obterCdTipoDocumento()

            ' Each search control keeps its chosen codes in its Tag, separated by ";". A Tag of
            ' "5;9" in the entity control turns into " AND (notas.CD_Entidade = 5 OR
            ' notas.CD_Entidade = 9)" below.
            Dim cdEntidade As Object = CType(ehtEntidade.Child, ucPesquisaEntidade).Tag
            Dim cdRegiao As Object = CType(ehtRegiao.Child, ucPesquisaRegiao).Tag
            Dim cdDocumento As Object = CType(ehtDocumento.Child, ucPesquisaDocumento).Tag

            Dim notas As New List(Of CooperativaBonificacao)
            Dim wEntidade As String = ""
            Dim wRegiao As String = ""
            Dim wDocumento As String = ""

            ' The OR clause is only built when the Tag holds non-blank text; otherwise the w
            ' variable stays empty.
            If Trim(cdEntidade) <> "" Then
                wEntidade = wEntidade + " AND (notas.CD_Entidade = " + Replace(cdEntidade, ";", " OR notas.CD_Entidade = ") + ")"
            End If

            If Trim(cdRegiao) <> "" Then
                wRegiao = wRegiao + " AND (notas.CD_Regiao = " + Replace(cdRegiao, ";", " OR notas.CD_Regiao = ") + ")"
            End If

            If Trim(cdDocumento) <> "" Then
                wDocumento = wDocumento + " AND (notas.CD_TIPODOCUMENTO = " + Replace(cdDocumento, ";", " OR notas.CD_TIPODOCUMENTO = ") + ")"
            End If

            Dim sql As New StringBuilder
            ' X_BAIXAR is a constant 0 column. Quantities are summed from the item view, so each
            ' note appears once with its total quantity.
            sql.Append("SELECT 0 as X_BAIXAR, notas.NR_DOCUMENTO, notas.CD_NOTA, notas.VL_TOTAL, SUM(itens.NR_QUANTIDADE) AS NR_QUANTIDADE_TOTAL, " &
                            "notas.CD_ENTIDADE, entidades.DS_ENTIDADE, Convert(varchar, notas.DT_EMISSAO, 103) as DT_EMISSAO ")
            sql.Append("FROM SEL_NOTAS_EMITIDAS AS notas ")
            sql.Append("LEFT JOIN TBL_ENTIDADES AS entidades ON (entidades.CD_ENTIDADE = notas.CD_ENTIDADE) ")
            sql.Append("LEFT JOIN SEL_NOTAS_EMITIDAS_ITENS AS itens ON (itens.CD_NOTA = notas.CD_NOTA) ")
            ' Every search is fixed to operation 1, status 2 and the logged-in branch, whatever
            ' the other filters say.
            sql.Append($"WHERE notas.CD_OPERACAO = 1 AND notas.CD_STATUS = 2 AND notas.CD_FILIAL={Codigo_Filial} ")

            ' The date range is applied only when both boxes are filled. Each date is rewritten as
            ' a yyyyMMdd literal for the BETWEEN, so the text boxes can keep the dd/MM/yyyy form.
            If Not String.IsNullOrWhiteSpace(txt_DtInicial.Text) AndAlso Not String.IsNullOrWhiteSpace(txt_DtFinal.Text) Then
                sql.Append($" AND notas.DT_EMISSAO BETWEEN '{Format(CDate(txt_DtInicial.Text), "yyyyMMdd")}' AND '{Format(CDate(txt_DtFinal.Text), "yyyyMMdd")}' ")
            End If

            ' IIf builds both texts before choosing one, which is harmless here since they are
            ' plain strings. A Nothing Tag adds no entity clause; a blank Tag adds the empty
            ' wEntidade.
            sql.Append(IIf(IsNothing(cdEntidade), "", $" {wEntidade} "))
            sql.Append(IIf(IsNothing(cdRegiao), "", $" {wRegiao}"))
            ' With no document Tag the search is limited to the types in Documentos. A Tag that is
            ' blank but not Nothing adds the empty wDocumento, which leaves the document type
            ' unrestricted.
            sql.Append(IIf(IsNothing(cdDocumento), $" AND (notas.CD_TIPODOCUMENTO in( {Documentos} )) ", $" {wDocumento}"))
            ' The GROUP BY must list every non-aggregated column in the SELECT so that SUM can
            ' collapse the item rows. Because of the LEFT JOIN, a note with no items gets a NULL
            ' total quantity, and adicionarLancamento skips such rows.
            sql.Append(" GROUP BY notas.CD_NOTA, notas.NR_DOCUMENTO, notas.VL_TOTAL, notas.CD_ENTIDADE, entidades.DS_ENTIDADE, notas.DT_EMISSAO ")
            sql.Append("ORDER BY notas.DT_EMISSAO")

            Dim ds As New DataSet
            Dim bd As New BindingSource

            Dim da As New OleDbDataAdapter(sql.ToString, CnBanco.ConnectionString)

            da.Fill(ds, "SEL_NOTAS_EMITIDAS")
            bd.DataSource = ds
            bd.DataMember = ds.Tables("SEL_NOTAS_EMITIDAS").TableName

            ' AutoGenerateColumns is off, so only the designer columns show and their names must
            ' match the SQL aliases read in adicionarLancamento.
            dgvLancamentos.DataSource = bd

            ' With no rows only a message appears. With rows, the execute and mark/unmark buttons
            ' are enabled for the new result.
            If ds.Tables(0).Rows.Count <= 0 Then
                MessageBox.Show("Nenhum registro encontrado. Por gentileza, verifique seus critérios de pesquisa.")
            Else
                btn_Executar.Enabled = True
                btn_Todos.Enabled = True
                btn_Nenhum.Enabled = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento:  " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one title per entity among the ticked notes. Combo index 0 writes payables and any
    ''' other index writes receivables. Nothing happens unless verificarValidacoes passes, and each
    ''' entity gets its own transaction.
    ''' </summary>
    Private Sub cadastrarContas()
        If verificarValidacoes() Then
            Dim operacao As Integer = cmb_Operacao.SelectedIndex
            If lLancamentosSelecionados.Count > 0 Then
                ' The bonus value is converted from the text box under the current culture;
                ' verificarValidacoes has already required it to be above zero.
                Dim valorBonificacao As Decimal = txtValorUnitario.Text

                ' Grouping by codEntidade and keeping the first note of each group gives one
                ' representative per entity. Only its codEntidade is used below, to gather that
                ' entity's notes.
                Dim lLancamentosEntidade As List(Of CooperativaBonificacao) = lLancamentosSelecionados.GroupBy(Function(config) config.codEntidade).Select(Function(config) config.First).ToList

                ' The bonus date becomes DT_LANCAMENTO and the base for installment due dates,
                ' while today's date fills emission, registration and update.
                Dim txtDataB As String = Format(CDate(txtDataBonificacao.Text), "yyyyMMdd")
                Dim dataAtual As String = Format(Date.Now, "yyyyMMdd")
                Dim listaIdContas As New List(Of String)

                ' The text stored in DS_REFERENTE records how the value was meant: "R$ 10,00" for
                ' an amount, "10,00%" for a percentage.
                Dim valorTxt As New StringBuilder
                If cmb_CalculoEm.SelectedItem = "Valor" Then
                    valorTxt.Append($"R$ {txtValorUnitario.Text}")
                Else
                    valorTxt.Append($"{txtValorUnitario.Text}%")
                End If

                Dim codCarteira As Long
                Dim codFormaPagamento As Long
                If operacao = 0 Then
                    ' Both the carteira code and the forma de pagamento code must parse as Long
                    ' before any title is written. Because And is used, both TryParse calls always
                    ' run and both output variables get set.
                    If Long.TryParse(CType(ehtCarteira.Child, ucPesquisaCarteira).txtCodCarteira.Text, codCarteira) And Long.TryParse(CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, codFormaPagamento) Then
                        ' Each pass handles one entity and runs in its own transaction, so a
                        ' failure rolls back that entity's writes on CnBanco, logs the error and
                        ' moves on to the next entity.
                        For Each ent In lLancamentosEntidade
                            Dim lItensLancamentos As List(Of CooperativaBonificacao) = lLancamentosSelecionados.Where(Function(l) l.codEntidade = ent.codEntidade).ToList
                            ' Document numbers go into the description text, while internal note
                            ' codes go into the IN list that calcularTotalLancamento queries.
                            ' Notes 101 and 102 give "101, 102".
                            Dim descCodNotas As String = String.Join(", ", lItensLancamentos.Select(Function(config) config.nrNota).ToList)
                            Dim codigoNotas As String = String.Join(", ", lItensLancamentos.Select(Function(config) config.codNota).ToList)
                            Dim descLancamento As String = $"Lançamento de acréscimo referente as notas: {descCodNotas}"

                            Dim ds As New ADODB.Recordset
                            Try
                                ds.ActiveConnection = CnBanco
                                ds.CursorLocation = CursorLocationEnum.adUseClient
                                CnBanco.BeginTrans()
                                ' The total is computed inside the transaction.
                                ' calcularTotalLancamento rethrows its errors, so a failed price
                                ' rolls this entity back.
                                Dim valorTotal As Decimal = calcularTotalLancamento(codigoNotas, valorBonificacao, lItensLancamentos)

                                Dim Strsql As New StringBuilder
                                Dim CodGerado As Long
                                Strsql.Append("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, " &
                                              "CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, ")
                                Strsql.Append("DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, DS_ESPECIE, NR_DOCUMENTO, NR_PARCELAS, VL_TITULO, " &
                                              "CD_ORIGEM_DADOS, VL_TITULO_ORIGINAL, DS_REFERENTE, CD_TABELA_CONTABIL) ")
                                Strsql.Append($"VALUES({Codigo_Empresa}, {Codigo_Filial}, {ent.codEntidade}, {codCarteira}, {codFormaPagamento}, ")
                                ' Decimal.ToString follows the current culture, so a comma
                                ' separator is replaced with a dot for SQL; 1234,5 is written as
                                ' 1234.5. The same amount fills both VL_TITULO and
                                ' VL_TITULO_ORIGINAL.
                                Strsql.Append($"{Codigo_Usuario}, {Codigo_Usuario}, '{dataAtual}', '{txtDataB}', '{dataAtual}', " &
                                              $"'{dataAtual}', '{descLancamento}', 'BON', 0, 0, {valorTotal.ToString.Replace(",", ".")}, 47, {valorTotal.ToString.Replace(",", ".")}, '{valorTxt.ToString}', ")

                                ' The accounting table code is optional; blank or non-numeric text
                                ' is stored as NULL.
                                If String.IsNullOrWhiteSpace(txtTabelaContabil.Text) OrElse Not IsNumeric(txtTabelaContabil.Text) Then
                                    Strsql.Append($"null )")
                                Else
                                    Strsql.Append($"{CLng(txtTabelaContabil.Text)} ) ")
                                End If

                                CnBanco.Execute(Strsql.ToString)
                                ' The generated title code is read back right after the insert,
                                ' because the installments and the accounting both need it as
                                ' their key.
                                CodGerado = Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

                                ' Installments are split from valorTotal using the day rows of the
                                ' chosen forma de pagamento.
                                GerarPacelaContasAPagar(CodGerado, valorTotal, ent.codEntidade)
                                listaIdContas.Add(CodGerado)

                                ' Accounting runs after the installments so that it sees the
                                ' complete title.
                                GerarContabilizacao(CodGerado, OrigemContabilizacao.TITULOS_APAGAR)

                                ds = Nothing
                                ' Committing only here keeps the header, installments and
                                ' accounting of one entity together.
                                CnBanco.CommitTrans()
                            Catch ex As Exception
                                ds = Nothing
                                CnBanco.RollbackTrans()
                                Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
                            End Try
                        Next
                        ' The message lists every code that was added to listaIdContas during the
                        ' loop.
                        MessageBox.Show($"Lançamentos de contas a pagar efetuados com sucesso. Confira os códigos gerados: {String.Join(", ", listaIdContas)}")
                    Else
                        ' The defaults mentioned here are the ones loaded into the carteira and
                        ' forma de pagamento controls by obterConfiguracoesFinanceiro.
                        MessageBox.Show("Você parece não ter configurado os dados padrão de carteira e/ou forma de pagamento para o lançamento de contas a pagar. Por gentileza, configure estas informações em: Financeiro/Configurações.")
                    End If
                Else
                    'lançamento de contas a receber
                    If Long.TryParse(CType(ehtCarteira.Child, ucPesquisaCarteira).txtCodCarteira.Text, codCarteira) And Long.TryParse(CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, codFormaPagamento) Then
                        ' Mirrors the payable loop, with the same per-entity transaction and
                        ' pricing but writing to the receivable tables.
                        For Each ent In lLancamentosEntidade
                            Dim lItensLancamentos As List(Of CooperativaBonificacao) = lLancamentosSelecionados.Where(Function(l) l.codEntidade = ent.codEntidade).ToList
                            Dim descCodNotas As String = String.Join(", ", lItensLancamentos.Select(Function(config) config.nrNota).ToList)
                            Dim codigoNotas As String = String.Join(", ", lItensLancamentos.Select(Function(config) config.codNota).ToList)
                            ' The wording differs from the payable branch: this description speaks
                            ' of a discount, the other of an addition.
                            Dim descLancamento As String = $"Lançamento de desconto referente as notas: {descCodNotas}"

                            Dim ds As New ADODB.Recordset
                            Try
                                ds.ActiveConnection = CnBanco
                                ds.CursorLocation = CursorLocationEnum.adUseClient

                                CnBanco.BeginTrans()
                                Dim valorTotal As Decimal = calcularTotalLancamento(codigoNotas, valorBonificacao, lItensLancamentos)
                                Dim Strsql As New StringBuilder

                                Strsql.Append("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, " &
                                              "CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, ")
                                Strsql.Append("DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, DS_ESPECIE, NR_DOCUMENTO, NR_PARCELAS, VL_TITULO, " &
                                              "CD_ORIGEM_DADOS, VL_TITULO_ORIGINAL, DS_REFERENTE, CD_TABELA_CONTABIL) ")
                                Strsql.Append($"VALUES({Codigo_Empresa}, {Codigo_Filial}, {ent.codEntidade}, {codCarteira}, {codFormaPagamento}, ")
                                Strsql.Append($"{Codigo_Usuario}, {Codigo_Usuario}, '{dataAtual}', '{txtDataB}', '{dataAtual}', " &
                                              $"'{dataAtual}', '{descLancamento}', 'BON', 0, 0, {valorTotal.ToString.Replace(",", ".")}, 47, {valorTotal.ToString.Replace(",", ".")}, '{valorTxt.ToString}', ")
                                If String.IsNullOrWhiteSpace(txtTabelaContabil.Text) OrElse Not IsNumeric(txtTabelaContabil.Text) Then
                                    Strsql.Append($"null )")
                                Else
                                    Strsql.Append($"{CLng(txtTabelaContabil.Text)} ) ")
                                End If

                                CnBanco.Execute(Strsql.ToString)

                                ' The generated receivable code feeds the installments and the
                                ' accounting, exactly as in the payable branch.
                                Dim id As Long = Busca_Identity("TBL_FINANCEIRO_TITULOS_ARECEBER")

                                GerarPacelaContasAReceber(id, valorTotal, ent.codEntidade)
                                listaIdContas.Add(id)

                                GerarContabilizacao(id, OrigemContabilizacao.TITULOS_ARECEBER)

                                ds = Nothing
                                CnBanco.CommitTrans()
                            Catch ex As Exception
                                ds = Nothing
                                CnBanco.RollbackTrans()
                                Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
                            End Try
                        Next
                        ' The message lists every code that was added to listaIdContas during the
                        ' loop.
                        MessageBox.Show($"Lançamentos de contas a receber efetuados com sucesso. Confira os códigos gerados {String.Join(", ", listaIdContas)}")
                    Else
                        MessageBox.Show("Você parece não ter informado informação nos campos de carteira e/ou forma de pagamento para o lançamento de contas a receber. Por gentileza, informe os mesmos na tela.")
                    End If
                End If
            Else
                MessageBox.Show("Selecione pelo menos um registro para gerar o lançamento.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the global X_Contabilizar is True. DoEvents lets the status text repaint
    ''' before the Contabilizacao object processes the title on the shared connection.
    ''' </summary>
    Private Sub GerarContabilizacao(ByVal CodigoLancamento As Integer, ByVal Origem As OrigemContabilizacao)
        If X_Contabilizar = True Then
            frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."

            System.Windows.Forms.Application.DoEvents()
            Dim ctb = New Contabilizacao(CnBanco, Origem, CodigoLancamento, False, Codigo_Usuario)
            ctb.ProcessarLancamento()
        End If
    End Sub


    ''' <summary>
    ''' Prices one entity's title from the two calculation combos. Sobre 1 with Em 0 returns the
    ''' value unchanged. Sobre 1 with Em 1 applies a percentage to the notes' value. Every other mix
    ''' multiplies the value by item quantities in SQL. Errors are logged and rethrown so the caller
    ''' can roll back.
    ''' </summary>
    Public Function calcularTotalLancamento(ByVal descCodNotas As String, ByVal valorBonificacao As Decimal, ByVal codNotas As List(Of CooperativaBonificacao)) As Decimal
        Try
            Dim total As Decimal = 0
            Dim ds As New ADODB.Recordset
            With ds
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' A fixed amount per entity: the same value is returned no matter how many notes
                ' the entity has.
                If cmb_Calculo_Sobre.SelectedIndex = 1 AndAlso cmb_CalculoEm.SelectedIndex = 0 Then
                    Return valorBonificacao
                ElseIf cmb_Calculo_Sobre.SelectedIndex = 1 AndAlso cmb_CalculoEm.SelectedIndex = 1 Then
                    Dim v As Decimal = 0
                    ' Adds valorTotal for each selected note that is also in codNotas.
                    ' adicionarLancamento keeps codNota unique, so each note counts once. Notes of
                    ' 1000 and 500 at 2 give 1500 × 0.02 = 30.
                    For Each n In lLancamentosSelecionados
                        For Each c In codNotas
                            If n.codNota = c.codNota Then
                                v += n.valorTotal
                            End If
                        Next
                    Next
                    Return v * (valorBonificacao / 100)
                Else
                    ' A percentage over quantity is turned into a fraction first, so 2 becomes
                    ' 0.02 per unit. With Sobre at any index other than 0 or 1, the value is used
                    ' as given.
                    If cmb_Calculo_Sobre.SelectedIndex = 0 AndAlso cmb_CalculoEm.SelectedIndex = 1 Then
                        valorBonificacao = valorBonificacao / 100
                    End If
                    Dim strSql As New StringBuilder
                    ' The rate is written with a dot separator and multiplied by each item's
                    ' NR_QUANTIDADE in SQL. A rate of 0,50 over items of 100 and 40 gives 50 + 20
                    ' = 70.
                    strSql.Append($"select {valorBonificacao.ToString.Replace(",", ".")} * NR_QUANTIDADE as vlTotal from SEL_NOTAS_EMITIDAS_ITENS ")
                    ' descCodNotas holds internal note codes here, not document numbers, so the IN
                    ' list matches CD_NOTA.
                    strSql.Append($"where CD_NOTA in({descCodNotas})")

                    Dim dsInt As New DataSet
                    Dim bdInt As New BindingSource

                    Dim daInt As New OleDbDataAdapter(strSql.ToString, CnBanco.ConnectionString)

                    daInt.Fill(dsInt, "SEL_NOTAS_EMITIDAS_ITENS")

                    For Each linha As DataRow In dsInt.Tables(0).Rows
                        total += CDec(linha.Item(0))
                    Next
                    Return total
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads the company/branch defaults for carteira and forma de pagamento into the two search
    ''' controls, with descriptions looked up by code. It runs on Load and after every search, so
    ''' any codes the user typed there are replaced by these defaults whenever they exist.
    ''' </summary>
    Private Sub obterConfiguracoesFinanceiro()
        Try
            Dim rstBanco As New Recordset
            With rstBanco
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim sql As String = $"SELECT CD_CARTEIRA_GERA_CONTAS_APAGAR, CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR " &
                                    $"FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {Codigo_Empresa} And CD_FILIAL = {Codigo_Filial}"

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rstBanco, sql)
                ' A missing configuration row, or a blank column, leaves the matching control as
                ' it was.
                If .RecordCount > 0 Then
                    If Not String.IsNullOrWhiteSpace(rstBanco.Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value.ToString) Then
                        CType(ehtCarteira.Child, ucPesquisaCarteira).txtCodCarteira.Text = .Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value
                        CType(ehtCarteira.Child, ucPesquisaCarteira).txbDescCarteira.Text = retornarValorConsulta(Of String)("SELECT DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & .Fields("CD_CARTEIRA_GERA_CONTAS_APAGAR").Value, Nothing, False)
                    End If
                    If Not String.IsNullOrWhiteSpace(rstBanco.Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value.ToString) Then
                        CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text = .Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value
                        CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txbDescFormaPagamento.Text = retornarValorConsulta(Of String)("SELECT DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & .Fields("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").Value, Nothing, False)
                    End If
                End If
                .Close()
                rstBanco = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza Do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each bad field through the shared ErrorProvider and returns False if any fails. All
    ''' checks run, so every problem is shown in one pass. The date only needs to be non-blank and
    ''' contain "/", and the value must be above zero; the "0,00" set by clear does not pass.
    ''' </summary>
    Public Function verificarValidacoes() As Boolean
        Dim resultado As Boolean = True
        If String.IsNullOrWhiteSpace(txtDataBonificacao.Text) Or txtDataBonificacao.Text.Contains("/") = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtDataBonificacao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
            resultado = False
        End If
        If String.IsNullOrWhiteSpace(txtValorUnitario.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtValorUnitario, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
            resultado = False
        ElseIf CDec(txtValorUnitario.Text) <= 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtValorUnitario, "O valor deve ser maior do que 0", ErrorIconAlignment.MiddleLeft)
            resultado = False
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Button icons are taken by position from frm_Principal.img_Menus, so reordering that list
    ''' changes these images.
    ''' </summary>
    Public Sub Carrega_Imagens()
        btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
        btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
        btn_Executar.Image = frm_Principal.img_Menus.Images(20)
        btn_info.Image = frm_Principal.img_Menus.Images(8)
        btn_Todos.Image = frm_Principal.img_Menus.Images(58)
        btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
    End Sub

    ''' <summary>
    ''' Copies one grid row into the selection list. Rows with a blank total quantity, which are
    ''' notes without items, are skipped. A codNota already in the list is not added again.
    ''' Conversion errors are swallowed, so such a row is simply left out. CInt rounds a fractional
    ''' quantity to a whole number.
    ''' </summary>
    Public Sub adicionarLancamento(ByVal data As DataGridViewRow)
        Try
            If Not String.IsNullOrWhiteSpace(data.Cells("nr_quantidade_total").Value.ToString) Then
                Dim lancamento As New CooperativaBonificacao
                lancamento.codNota = CInt(data.Cells("CD_Nota").Value)
                lancamento.nrNota = CInt(data.Cells("NR_DOCUMENTO").Value)
                lancamento.codEntidade = CInt(data.Cells("CD_Entidade").Value)
                lancamento.descEntidade = CStr(data.Cells("ds_Entidade").Value)
                lancamento.qtdTotal = CInt(data.Cells("nr_quantidade_total").Value)
                lancamento.valorTotal = CDec(data.Cells("vl_total").Value)

                If lLancamentosSelecionados.Where(Function(l) l.codNota = lancamento.codNota).Select(Function(l) l).Count <= 0 Then
                    lLancamentosSelecionados.Add(lancamento)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list without that note; an absent code leaves the contents unchanged. Together
    ''' with the duplicate check in adicionarLancamento, this makes repeated add/remove calls for
    ''' the same row harmless.
    ''' </summary>
    Public Sub removerLancamento(ByVal codNota As Integer)
        lLancamentosSelecionados = lLancamentosSelecionados.Where(Function(l) Not l.codNota = codNota).Select(Function(l) l).ToList
    End Sub

    ''' <summary>
    ''' Writes one receivable installment per row of TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS for the
    ''' chosen forma de pagamento, using CD_ITEM as the installment number and NR_DIAS as days after
    ''' the bonus date. Rounding cents are spread over the first installments. Errors are logged and
    ''' rethrown so that cadastrarContas rolls back the entity.
    ''' </summary>
    Private Function GerarPacelaContasAReceber(ByVal idLancamento As Long, ByVal valorTotal As Decimal, ByVal idEntidade As Integer) As String
        Dim codLancamento As String = CStr(idLancamento)
        Dim strSql As String
        Dim metodoFimSemana As String
        Dim rstParcelas As ADODB.Recordset
        Dim valorParcela As Double, diferenca As Double, ajuste As Double
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Receber."
            System.Windows.Forms.Application.DoEvents()

            Dim rstTitulo As New ADODB.Recordset
            rstTitulo.CursorLocation = CursorLocationEnum.adUseClient
            rstTitulo.ActiveConnection = CnBanco

            strSql = ""
            ' Long.Parse assumes the code already passed the TryParse check in cadastrarContas.
            Dim codFormaPagamento As Long = Long.Parse(CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text)
            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            System.Windows.Forms.Application.DoEvents()
            metodoFimSemana = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & codFormaPagamento, "", "")
            ' A missing or non-numeric weekend method falls back to "0" before it is passed to
            ' Calcula_Vencimento_Titulo_Fim_Semana.
            If Not IsNumeric(metodoFimSemana) Then metodoFimSemana = "0"

            frm_Principal.st_Status.Text = "Aguarde... Lançando parcelas."
            System.Windows.Forms.Application.DoEvents()

            rstParcelas = New ADODB.Recordset
            With rstParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                strSql = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & codFormaPagamento & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rstParcelas, strSql)
                strSql = String.Empty

                If .RecordCount > 0 Then
                    If valorTotal > 0 Then
                        ' The installment is the total divided by the row count, rounded to two
                        ' decimals. The next line trims its text to two digits after the comma.
                        ' Then the leftover is computed in whole cents.
                        valorParcela = CDbl(Format(valorTotal / rstParcelas.RecordCount, "0.00"))
                        valorParcela = CDbl(Strings.Left(CStr(valorParcela), InStr(1, Format(valorParcela, "Standard"), ",") + 2))
                        diferenca = CDbl(Format(CDbl(valorTotal) - valorParcela * rstParcelas.RecordCount, "0.00"))
                        ' Worked example: 100 over 3 rows gives 33.33 and a leftover of 1 cent, so
                        ' installment 1 is 33.34. 200 over 3 gives 66.67 and −1 cent, so
                        ' installment 1 is 66.66.
                        diferenca = Int(diferenca * 100)
                    End If

                    ' A zero or negative total leaves valorParcela at 0, so no installment is
                    ' written and only the message appears; the header inserted earlier remains in
                    ' the transaction.
                    If valorParcela > 0 Then
                        ' The entity's preferred day is formatted as two digits. A value of 0
                        ' keeps the due dates exactly NR_DIAS after the bonus date.
                        Dim melhorDia As String = Format(CDbl(Calcula_Melhor_Dia(CLng(idEntidade.ToString))), "00")
                        Do While Not .EOF
                            If diferenca > 0 Then
                                ' AbsolutePosition counts from 1, so the first |diferenca|
                                ' installments each get one cent up or down and the rest stay at
                                ' the base value.
                                If diferenca >= .AbsolutePosition Then
                                    ajuste = 0.01
                                Else
                                    ajuste = 0
                                End If
                            ElseIf diferenca < 0 Then
                                If diferenca * -1 >= .AbsolutePosition Then
                                    ajuste = -0.01
                                Else
                                    ajuste = 0
                                End If
                            End If

                            ' The base due date is the bonus date plus this row's NR_DIAS, kept as
                            ' culture-formatted text.
                            Dim vencimento As String = CStr(CDate(Format(CDate(txtDataBonificacao.Text), "yyyy-MM-dd")).AddDays(CDbl(.Fields("Nr_Dias").Value)))

                            Dim dia, mes, ano, diasMes As String
                            If IsNumeric(melhorDia) Then
                                If CDbl(melhorDia) > 0 Then
                                    dia = melhorDia
                                    ' Moves the due date to the preferred day within the same
                                    ' month and year. The day is capped at the month's length, so
                                    ' day 31 in a 30-day month becomes 30. Both values are
                                    ' two-digit strings, so the text comparison orders them as
                                    ' numbers would.
                                    mes = CStr(DatePart(DateInterval.Month, CDate(vencimento), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                    ano = CStr(DatePart(DateInterval.Year, CDate(vencimento), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                    diasMes = CStr(Date.DaysInMonth(CInt(ano), CInt(mes)))
                                    If dia > diasMes Then dia = diasMes
                                    vencimento = dia & "/" & mes & "/" & ano

                                    ' Every branch calls Calcula_Vencimento_Titulo_Fim_Semana with
                                    ' the weekend method and the date just before inserting. The
                                    ' branches differ only in whether the day was replaced.
                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                    ' Style 102 in CONVERT reads the year-first date text. The
                                    ' amount has any comma replaced with a dot, and each row's
                                    ' CD_ITEM becomes NR_PARCELA.
                                    CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                                Else
                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                    CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                                End If
                            Else
                                Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                            End If
                            .MoveNext()
                        Loop
                    Else
                        MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                    ' These values are reset so no amount carries over once the recordset is
                    ' closed.
                    valorParcela = 0
                    diferenca = 0
                    ajuste = 0
                End If
                .Close()
                rstParcelas = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Rethrowing lets the caller's Catch roll back the transaction after the error is
            ' logged here.
            Throw
        End Try
        Return codLancamento
    End Function

    ''' <summary>
    ''' Same split, cent adjustment and due-date rules as GerarPacelaContasAReceber, but the rows go
    ''' to the payable installment table.
    ''' </summary>
    Private Function GerarPacelaContasAPagar(ByVal idLancamento As Long, ByVal valorTotal As Decimal, ByVal idEntidade As Integer) As String
        Dim codLancamento As String = CStr(idLancamento)
        Dim strSql As String
        Dim metodoFimSemana As String
        Dim rstParcelas As ADODB.Recordset
        Dim valorParcela As Double, diferenca As Double, ajuste As Double
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            System.Windows.Forms.Application.DoEvents()

            Dim rstTitulo As New ADODB.Recordset
            rstTitulo.CursorLocation = CursorLocationEnum.adUseClient
            rstTitulo.ActiveConnection = CnBanco

            strSql = ""
            Dim codFormaPagamento As Long = Long.Parse(CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text)
            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            System.Windows.Forms.Application.DoEvents()
            metodoFimSemana = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & codFormaPagamento, "", "")
            If Not IsNumeric(metodoFimSemana) Then metodoFimSemana = "0"

            frm_Principal.st_Status.Text = "Aguarde... Lançando parcelas."
            System.Windows.Forms.Application.DoEvents()

            rstParcelas = New ADODB.Recordset
            With rstParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                strSql = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & codFormaPagamento & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rstParcelas, strSql)
                strSql = String.Empty

                If .RecordCount > 0 Then
                    If valorTotal > 0 Then
                        ' Same rounding as the receivable path: base value to two decimals, then
                        ' the whole-cent leftover that decides the adjustments.
                        valorParcela = CDbl(Format(valorTotal / rstParcelas.RecordCount, "0.00"))
                        valorParcela = CDbl(Strings.Left(CStr(valorParcela), InStr(1, Format(valorParcela, "Standard"), ",") + 2))
                        diferenca = CDbl(Format(CDbl(valorTotal) - valorParcela * rstParcelas.RecordCount, "0.00"))
                        diferenca = Int(diferenca * 100)
                    End If

                    If valorParcela > 0 Then
                        Dim melhorDia As String = Format(CDbl(Calcula_Melhor_Dia(CLng(idEntidade.ToString))), "00")
                        Do While Not .EOF
                            If diferenca > 0 Then
                                ' The first |diferenca| installments, counted from position 1,
                                ' take the extra or missing cent.
                                If diferenca >= .AbsolutePosition Then
                                    ajuste = 0.01
                                Else
                                    ajuste = 0
                                End If
                            ElseIf diferenca < 0 Then
                                If diferenca * -1 >= .AbsolutePosition Then
                                    ajuste = -0.01
                                Else
                                    ajuste = 0
                                End If
                            End If

                            Dim vencimento As String = CStr(CDate(Format(CDate(txtDataBonificacao.Text), "yyyy-MM-dd")).AddDays(CDbl(.Fields("Nr_Dias").Value)))

                            Dim dia, mes, ano, diasMes As String
                            If IsNumeric(melhorDia) Then
                                ' The preferred day replaces the day of the computed date and is
                                ' capped at that month's number of days, as in the receivable
                                ' path.
                                If CDbl(melhorDia) > 0 Then
                                    dia = melhorDia
                                    mes = CStr(DatePart(DateInterval.Month, CDate(vencimento), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                    ano = CStr(DatePart(DateInterval.Year, CDate(vencimento), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                    diasMes = CStr(Date.DaysInMonth(CInt(ano), CInt(mes)))
                                    If dia > diasMes Then dia = diasMes
                                    vencimento = dia & "/" & mes & "/" & ano

                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                    ' Each installment row is keyed by the payable code returned
                                    ' after the header insert.
                                    CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                                Else
                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                    CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                                End If
                            Else
                                Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoFimSemana, CType(ehtFormaPagamento.Child, ucPesquisaFormaPagamento).txtCodFormaPagamento.Text, vencimento)
                                CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                VL_PARCELA) VALUES                                             (" & codLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & .Fields("Cd_Item").Value & ", CONVERT(DATETIME, '" & Format(CDate(vencimento), "yyyy/MM/dd") & "',102), " & Replace(CStr(valorParcela + ajuste), ",", ".") & ")")
                            End If
                            .MoveNext()
                        Loop
                    Else
                        MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                    valorParcela = 0
                    diferenca = 0
                    ajuste = 0
                End If
                .Close()
                rstParcelas = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Rethrowing keeps the payable header and its installments inside the rollback done by
            ' cadastrarContas.
            Throw
        End Try
        Return codLancamento
    End Function

    ''' <summary>
    ''' The order of steps matters: saved form settings load before the grid is set to designer-only
    ''' columns, defaults fill the carteira and payment controls, and the WithEvents fields are
    ''' wired to the hosted controls before clear resets the form.
    ''' </summary>
    Private Sub frm_Financeiro_Cooperativa_Bonificacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '--- TAB ORDER DA TELA PARA ENTER
        Dim _tabMenager As New nMivorio.TabOrder.TabOrderManager(Me)
        _tabMenager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

        Call Dicas_BarraMenu(Me, nav_Bar)
        Call Carrega_Imagens()
        'Recupera as configurações do formulário
        Call Carrega_Configuracoes_Formulario(Me)
        ' Turning off generated columns keeps the grid to its designer columns, whose names the
        ' handlers rely on.
        dgvLancamentos.AutoGenerateColumns = False

        obterConfiguracoesFinanceiro()

        ' Assigning these fields attaches the Handles clauses above to the hosted controls; before
        ' this no search-control event reaches the form.
        ucPesqEntidadeEvent = ehtEntidade.Child
        ucPesRegiaoEvent = ehtRegiao.Child
        ucPesqFormaPagamentoEvent = ehtFormaPagamento.Child
        ucPesqCarteiraEvent = ehtCarteira.Child
        ucPesqDocumentoEvent = ehtDocumento.Child

        ' Running the clear handler gives a new form the same start state as the Limpar button.
        btn_Limpar_Click(Nothing, Nothing)

        btn_Todos.Enabled = False
        btn_Nenhum.Enabled = False
    End Sub

    ''' <summary>
    ''' Same Yes/No/Cancel dialog as ucCloseForm. Yes and Cancel set e.Cancel to keep the form open.
    ''' No, or an empty selection, lets the close go on, and the form is disposed here only when the
    ''' MDI parent is closing.
    ''' </summary>
    Private Sub frm_Financeiro_Cooperativa_Bonificacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If lLancamentosSelecionados.Count > 0 Then
            Select Case MsgBox("Existem lançamentos marcados, deseja continuar a operação?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub

                Case MsgBoxResult.Yes
                    e.Cancel = True
                    Exit Sub

                Case MsgBoxResult.No
                    frm_Principal.ErrorProvider.Clear()
                    If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    Exit Sub
            End Select
        Else
            frm_Principal.ErrorProvider.Clear()
            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
        End If
    End Sub

    Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Shifted keys are ignored so that shortcut codes only react to plain key presses.
            If e.Shift = True Then Exit Sub

            Select Case e.KeyCode
                ' The shortcut codes are shared globals. Save runs cadastrarContas directly, the
                ' same as the Executar button.
                Case Cd_InfoTab : e.Handled = False : Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_APAGAR", "") : Exit Sub
                Case Cd_Sair : e.Handled = False : Me.Close() : Exit Sub
                Case Cd_Pesquisar : Call btn_Pesquisar_Click(Nothing, Nothing) : Exit Sub
                Case Cd_Novo : Call btn_Limpar_Click(Nothing, Nothing) : Exit Sub
                Case Cd_Salvar : cadastrarContas()
            End Select
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub OnFOrmKeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Enter_Tab handles Enter navigation for the whole form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three date boxes. Non-blank text is normalised by Format_Data. An empty end
    ''' date copies the start date. A blank bonus date gets an error icon, but validation is never
    ''' cancelled.
    ''' </summary>
    Private Sub txtData_Validating(sender As Object, e As CancelEventArgs) Handles txtDataBonificacao.Validating, txt_DtFinal.Validating, txt_DtInicial.Validating
        Try
            Dim Conteudo As String = CType(sender, TextBox).Text

            If Not String.IsNullOrWhiteSpace(Conteudo) Then
                Format_Data(sender, Conteudo)
            End If

            ' The sender is matched by control name, so renaming these boxes in the designer would
            ' silently stop these two rules.
            If (sender.name = "txt_DtInicial" AndAlso String.IsNullOrWhiteSpace(txt_DtFinal.Text)) Then
                txt_DtFinal.Text = txt_DtInicial.Text
            ElseIf (sender.name = "txtDataBonificacao") AndAlso String.IsNullOrWhiteSpace(sender.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, sender, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtData_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataBonificacao.KeyPress, txt_DtFinal.KeyPress, txt_DtInicial.KeyPress
        ' Numeros decides which character reaches the box for every key typed in a date field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtData_GotFocus(sender As Object, e As EventArgs) Handles txtDataBonificacao.GotFocus, txt_DtFinal.GotFocus, txt_DtInicial.GotFocus
        Call ComFocus(Me, sender, "", 0)
    End Sub

    Private Sub txtData_LostFocus(sender As Object, e As EventArgs) Handles txtDataBonificacao.LostFocus, txt_DtFinal.LostFocus, txt_DtInicial.LostFocus
        Call SemFocus(Me, sender, 1)
    End Sub

    ''' <summary>
    ''' A search also reloads the configured defaults, so carteira and forma de pagamento return to
    ''' them after each query.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        obterLancamentosPeriodo()
        obterConfiguracoesFinanceiro()
    End Sub

    ''' <summary>
    ''' Resets inputs to their start values: today's date, "0,00" for the value, empty date range,
    ''' and cleared entity and region searches. The selection list and grid binding are dropped, and
    ''' the action buttons are disabled until a search returns rows.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            txtDataBonificacao.Text = DateTime.Now.ToString("dd/MM/yyyy")
            ehtEntidade.Tag = String.Empty
            txtValorUnitario.Text = "0,00"
            txt_DtInicial.Text = String.Empty
            txt_DtFinal.Text = String.Empty
            btn_Executar.Enabled = False

            btn_Todos.Enabled = False
            btn_Nenhum.Enabled = False

            CType(ehtEntidade.Child, ucPesquisaEntidade).limpar()
            CType(ehtRegiao.Child, ucPesquisaRegiao).limpar()

            lLancamentosSelecionados = New List(Of CooperativaBonificacao)
            dgvLancamentos.DataSource = Nothing
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        cadastrarContas()
    End Sub

    ''' <summary>
    ''' Setting each "selecionar" cell raises CellValueChanged, so removerLancamento runs for every
    ''' row and the selection list ends up empty in step with the grid.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."

            System.Windows.Forms.Application.DoEvents()

            For _LinhaDGV = 0 To dgvLancamentos.RowCount - 1
                dgvLancamentos.Rows(_LinhaDGV).Cells("selecionar").Value = 0
                dgvLancamentos.EndEdit()
            Next

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

            Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setting each cell to 1 raises CellValueChanged, which calls adicionarLancamento per row;
    ''' rows without item quantity stay out of the selection even though they are ticked.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Títulos."

            System.Windows.Forms.Application.DoEvents()

            For _LinhaDGV = 0 To dgvLancamentos.RowCount - 1
                dgvLancamentos.Rows(_LinhaDGV).Cells("selecionar").Value = 1
                dgvLancamentos.EndEdit()
            Next

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

            Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorUnitario.KeyPress
        ' NumerosD gets both the key and the current text of the active control, so it can judge
        ' the key against what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Marks a blank value as required and clears the mark otherwise. It then rewrites the text in
    ''' "Standard" form, two decimals with group separators, which cadastrarContas later converts
    ''' back to Decimal.
    ''' </summary>
    Private Sub txtValor_Validating(sender As Object, e As CancelEventArgs) Handles txtValorUnitario.Validating
        Try
            Format(sender.Text, ("Standard"))

            If String.IsNullOrWhiteSpace(sender.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, sender, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, sender, "", ErrorIconAlignment.MiddleLeft)
            End If

            sender.Text = Format(sender.Text, ("Standard"))

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox edit is otherwise committed only when the cell loses focus; ending the edit here
    ''' makes CellValueChanged fire on the click itself.
    ''' </summary>
    Private Sub dgvLancamentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLancamentos.CellContentClick
        Try
            If dgvLancamentos.IsCurrentCellDirty = True Then dgvLancamentos.EndEdit()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only checkbox cells count. A ticked cell adds its row to the selection and an unticked one
    ''' removes the row's note by CD_NOTA.
    ''' </summary>
    Private Sub dgvLancamentos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLancamentos.CellValueChanged
        If dgvLancamentos.Rows.Count > 0 Then
            If dgvLancamentos(e.ColumnIndex, e.RowIndex).GetType Is GetType(DataGridViewCheckBoxCell) Then
                If dgvLancamentos(e.ColumnIndex, e.RowIndex).FormattedValue Then
                    adicionarLancamento(dgvLancamentos.Rows(e.RowIndex))
                Else
                    removerLancamento(dgvLancamentos.Rows(e.RowIndex).Cells("CD_NOTA").Value)
                End If
            End If
        End If
    End Sub

    Private Sub dgvLancamentos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLancamentos.CellEndEdit
        ' Running the value-change logic again after an edit is harmless, since adding ignores
        ' duplicates and removing an absent note changes nothing.
        dgvLancamentos_CellValueChanged(sender, e)
    End Sub

    Private Sub lkbTabelaContabil_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbTabelaContabil.LinkClicked
        ' The accounting table form is opened in registration mode, with the current code passed
        ' through the globals frm_Nome and Codigo_Pesquisado.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txtTabelaContabil.Text) Then Codigo_Pesquisado = txtTabelaContabil.Text
        Call CentraMDIFilho(frm_Principal, frm_Tabela_Contabil, 0)
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        Try
            ' The shared search key opens the same lookup as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then Call btnTabelaContabil_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txtTabelaContabil.GotFocus
        Call ComFocus(Me, txtTabelaContabil, "Código da Tabela Contábil.", 0)
    End Sub

    Private Sub txtTabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txtTabelaContabil.LostFocus
        Call SemFocus(Me, txtTabelaContabil, 1)
    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try
            ' frm_Nome tells the lookup form which form called it before Centra_Pesquisa shows it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, NameOf(frm_Financeiro_Cooperativa_Bonificacao), False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code must match a row in TBL_CONTABIL_TABELA_CONTABIL, otherwise focus is held
    ''' with an error. Non-numeric text clears the label and the error, and cadastrarContas then
    ''' stores NULL for it. Text equal to the global txt_DescCampo skips the check entirely.
    ''' </summary>
    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            If (txtTabelaContabil.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txtTabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                System.Windows.Forms.Application.DoEvents()

                Dim _NomeTabela As String
                ' ISNULL turns a missing description into empty text, so a code with no
                ' description is rejected the same way as a code with no row.
                _NomeTabela = Trim(retornarValorConsulta(Of String)($"SELECT ISNULL(DS_TABELA_CONTABIL, '') FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = {txtTabelaContabil.Text}", "", False))

                If String.IsNullOrWhiteSpace(_NomeTabela) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblTabelaContabil.Text = _NomeTabela
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lblTabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub
End Class
