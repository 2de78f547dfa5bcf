' Drives an NF-e import form: it handles keyboard and mouse selection in the search grid, creates
' a payable or receivable financial title from an issued note, and checks the accounting-table,
' management-account and cost-centre fields. Financial generation starts in
' GerarFinanceiroImportacaoOutrasNotas, which uses BuscarTipoDocumento to pick the payable or the
' receivable generator. Each generator first copies the note into a title header with
' INSERT…SELECT, then reads the new title code back by note number, then inserts the installments.
' If an installment insert fails, the installments and the header are deleted before the error is
' passed on. The methods read shared state from form controls (txt_TipoDoc, cmb_GerarFinanceiro,
' txt_FrPagto) and from the session values Codigo_Empresa, Codigo_Filial and Codigo_Usuario.
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Pesquisa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgv_Pesquisa.KeyPress
        ' The next-row index is taken before the checkbox changes, so the selection move below
        ' always goes to the row after the one the key was pressed on.
        Dim IndiceLinha, IndiceLinhaMais As Integer

        ' Without a current row, reading CurrentRow.Index would throw, so the handler leaves
        ' first.
        If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub

        IndiceLinha = dgv_Pesquisa.CurrentRow.Index
        IndiceLinhaMais = dgv_Pesquisa.CurrentRow.Index + 1

        Try
            If dgv_Pesquisa.RowCount > 0 Then
                ' Space toggles X_IMPORTAR on the current row. Unticking always works, but ticking
                ' happens only when xImportado reads exactly "NÃO".
                If e.KeyChar = Convert.ToChar(Keys.Space) Then
                    'Para selecionar um linha no grid
                    If CBool(dgv_Pesquisa.CurrentRow.Cells("X_IMPORTAR").Value) Then
                        dgv_Pesquisa.CurrentRow.Cells("X_IMPORTAR").Value = False
                    Else
                        'Não permitir que nota importada pelo sistema seja selecionada novamente para importação com Espaço
                        If dgv_Pesquisa.CurrentRow.Cells("xImportado").Value.Equals("NÃO") Then
                            dgv_Pesquisa.CurrentRow.Cells("X_IMPORTAR").Value = True
                        End If
                    End If
                    'TER O MOVIMENTO ABAIXO. ASSIM, NÃO VAI PRECISAR CLICAR COM O MOUSE NO GRID PARA DAR UM SELECT NELE
                    If IndiceLinhaMais < dgv_Pesquisa.RowCount Then
                        ' The current row is deselected and the next one selected, and X_IMPORTAR
                        ' becomes the current cell. A user can then tick many rows in a row by
                        ' pressing Space, without using the mouse.
                        dgv_Pesquisa.Rows(IndiceLinha).Selected = False
                        dgv_Pesquisa.Rows(IndiceLinhaMais).Selected = True
                        dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Rows(IndiceLinhaMais).Cells("X_IMPORTAR")
                    End If


                ElseIf e.KeyChar = Convert.ToChar(Keys.Home) OrElse e.KeyChar = Convert.ToChar(Keys.PageUp) Then
                    dgv_Pesquisa.Rows(0).Selected = True
                    dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Rows(0).Cells("X_IMPORTAR")

                ElseIf e.KeyChar = Convert.ToChar(Keys.End) OrElse e.KeyChar = Convert.ToChar(Keys.PageDown) Then
                    dgv_Pesquisa.Rows(dgv_Pesquisa.RowCount - 1).Selected = True
                    dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Rows(dgv_Pesquisa.RowCount - 1).Cells("X_IMPORTAR")
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.CellMouseClick
        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' Header and row-header clicks give an index of -1. They are ignored so that Rows(-1)
            ' and Columns(-1) are never read.
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
                Exit Sub
            End If

            ' The helper takes a DataGridViewCellEventArgs, so the mouse event's coordinates are
            ' repacked into one.
            Dim ea = New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex)

            ' The helper runs only when the clicked row is already selected. It gets True for
            ' combo-box columns and False for any other column.
            If dgv_Pesquisa.Rows(e.RowIndex).Selected Then


                If TypeOf dgv_Pesquisa.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                    Habilitar_DropDownCombo_DataGridView(ea, True)
                Else
                    Habilitar_DropDownCombo_DataGridView(ea, False)
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub GerarFinanceiroImportacaoOutrasNotas(ByVal codigoNota As String)
        Try
            ' CDbl throws on non-numeric text. The Catch below reports that, so a note code that
            ' is empty or zero never reaches the generators.
            If CDbl(codigoNota) < 1 Then Exit Sub

            ' txt_TipoDoc must hold an integer, or CType throws before any query runs.
            Select Case BuscarTipoDocumento(CType(txt_TipoDoc.Text, Integer))
                Case "Entrada"
                    GerarFinanceiroOutrasNotasContasAPagar(codigoNota)
                Case "Saída"
                    GerarFinanceiroOutrasNotasContasAReceber(codigoNota)
                Case Else
                    MsgBox("Nenhum título foi localizado. O financeiro não pôde ser gerado.", MsgBoxStyle.Information, My.Application.Info.Title)
            End Select

            ' The generators catch their own exceptions, so this status text is also set when they
            ' return early or have already reported an error.
            frm_Principal.st_Status.Text = "Pronto. Títulos Gerados com Sucesso."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the CD_OPERACAO of a document type to a direction. Only the value 1 gives "Entrada";
    ''' any other value, for example 2, gives "Saída".
    ''' </summary>
    Private Function BuscarTipoDocumento(ByVal codigoTipoDocumento As Integer) As String
        Dim tipoDocumento As Integer

        Dim sql = $"SELECT CD_OPERACAO FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {codigoTipoDocumento}"
        tipoDocumento = _repositorioBase.BuscarPorQuery(Of Integer)(sql)

        If tipoDocumento <> 1 Then
            Return "Saída"
        End If

        Return "Entrada"
    End Function

    ''' <summary>
    ''' Three guards make the method run at most once per note: the note code must be positive,
    ''' cmb_GerarFinanceiro must read "Sim", and no payable title may already point to the note.
    ''' </summary>
    Private Sub GerarFinanceiroOutrasNotasContasAPagar(ByVal codigoNota As String)
        Try
            If CDbl(codigoNota) <= 0 Then Exit Sub
            If Not cmb_GerarFinanceiro.Text = "Sim" Then Exit Sub
            If CDbl(BuscarCodigoTitulo(codigoNota, "TBL_FINANCEIRO_TITULOS_APAGAR")) > 0 Then Exit Sub

            Dim cn = ConexaoBd.CnBanco
            Dim sql As String
            Dim CodigoMaxTituloPagar As String
            Dim nrParcelaDto As NotasEmitidasParcelas
            Dim codigoPagarReceberParcelas As Integer

            ' The configuration is read and the note's installment is loaded before the header is
            ' written. A failure at this point therefore leaves nothing in the database.
            codigoPagarReceberParcelas = BuscarConfiguracaoDesconsiderarFinanceiroXml()
            nrParcelaDto = BuscarParcelasNotaEmitida(codigoNota)

            ' The header is copied from TBL_NOTAS_EMITIDAS, and CD_NOTA_EMITIDA is set to the note
            ' code. The next lookup relies on that column.
            sql = MontarQueryGerarFinanceiroInsertCabecalhoContasAPagar(codigoNota)
            cn.Execute(sql)

            ' The new title's code is found again through its note link. The guard at the top
            ' ensures only one title can match.
            CodigoMaxTituloPagar = BuscarCodigoTitulo(codigoNota, "TBL_FINANCEIRO_TITULOS_APAGAR")

            ' Compensating cleanup: installments are deleted before their header (child rows
            ' before the parent). The rethrow sends the error to the outer Catch, which reports
            ' it.
            Try
                If codigoPagarReceberParcelas = 1 Then
                    InserirMultiplasParcelas("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", CodigoMaxTituloPagar, nrParcelaDto)
                Else
                    InserirParcela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", CodigoMaxTituloPagar, nrParcelaDto.nrParcela, nrParcelaDto.dtVencimento, nrParcelaDto.vlParcela)
                End If
            Catch
                ' Val followed by CLng turns the string code into the Long parameter that the
                ' parameterised delete needs.
                Executar_Consulta("DELETE FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = ?", CLng(Val(CodigoMaxTituloPagar)))
                Executar_Consulta("DELETE FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = ?", CLng(Val(CodigoMaxTituloPagar)))
                Throw
            End Try

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub InserirMultiplasParcelas(ByVal nomeTabela As String, ByVal codigoLancamento As String, ByVal parcela As NotasEmitidasParcelas)
        Dim codigoFormaPagamento As Integer
        Dim intervalosPagamento As List(Of Mivorio.Empresarial.Entities.Faturamento.IntervaloFormaPagamento)

        ' Integer.Parse throws on empty or non-numeric text. The caller's inner Catch then deletes
        ' the header it just inserted.
        codigoFormaPagamento = Integer.Parse(txt_FrPagto.Text)
        intervalosPagamento = _repositorioFaturamento.ObterIntervalosFormaPagamento(codigoFormaPagamento)

        Dim quantidadeParcelas = intervalosPagamento.Count
        ' A payment form with no intervals falls back to one installment copied from the note.
        If quantidadeParcelas = 0 Then
            InserirParcela(nomeTabela, codigoLancamento, parcela.nrParcela, parcela.dtVencimento, parcela.vlParcela)
            Exit Sub
        End If
        ' Each installment gets the total divided by the interval count, rounded to 2 places. The
        ' cents lost to rounding are kept as resto. Example: 100.00 over 3 intervals gives 33.33
        ' each, with resto = 100.00 - 99.99 = 0.01.
        Dim valorParcelaDivisaoTitulo = Math.Round(parcela.vlParcela / quantidadeParcelas, 2)
        Dim resto = parcela.vlParcela - (valorParcelaDivisaoTitulo * quantidadeParcelas)

        ' The payment-form flag decides where resto goes: the installment whose Item is 1 when
        ' True, or the one whose Item equals the interval count when False.
        Dim gerarDiferencaPrimeiraParcela = _repositorioBase.BuscarPorQuery(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {codigoFormaPagamento}")

        For Each intervaloPagamento In intervalosPagamento
            Dim valorParcela = valorParcelaDivisaoTitulo

            ' In the 100.00 example, either the first or the last installment becomes 33.34, so
            ' the installments add up to the title total. Only an installment whose Item is
            ' exactly 1 or exactly the count can receive the remainder.
            If resto <> 0 Then
                If gerarDiferencaPrimeiraParcela AndAlso intervaloPagamento.Item = 1 Then
                    valorParcela += resto
                End If

                If Not gerarDiferencaPrimeiraParcela AndAlso intervaloPagamento.Item = quantidadeParcelas Then
                    valorParcela += resto
                End If
            End If

            ' The due date counts Dias from the current moment, time of day included, not from the
            ' note's dates. Item becomes the installment number.
            InserirParcela(nomeTabela, codigoLancamento, intervaloPagamento.Item, DateTime.Now.AddDays(intervaloPagamento.Dias), valorParcela)
        Next
    End Sub

    ''' <summary>
    ''' Inserts one installment row into the table it is given, so the same method serves both
    ''' payable and receivable installments.
    ''' </summary>
    Private Sub InserirParcela(ByVal nomeTabela As String, ByVal codigoLancamento As String, ByVal numeroParcela As Integer, dataVencimento As Date, ByVal valorParcela As Decimal)
        Dim cn As ADODB.Connection

        cn = ConexaoBd.CnBanco

        Dim sql As New System.Text.StringBuilder
        sql.AppendLine($"INSERT INTO dbo.{nomeTabela} (")
        sql.AppendLine($"	CD_LANCAMENTO,")
        sql.AppendLine($"	NR_PARCELA,")
        sql.AppendLine($"	CD_USUARIO,")
        sql.AppendLine($"	CD_USUARIOAT,")
        sql.AppendLine($"	DT_VENCIMENTO,")
        sql.AppendLine($"	VL_PARCELA")
        sql.AppendLine($")")
        sql.AppendLine("VALUES")
        sql.AppendLine("(")
        sql.AppendLine($"	{codigoLancamento},")
        sql.AppendLine($"	{numeroParcela},")
        ' The current user is written as both CD_USUARIO and CD_USUARIOAT.
        sql.AppendLine($"	{Codigo_Usuario},")
        sql.AppendLine($"	{Codigo_Usuario},")
        ' The "s" format gives yyyy-MM-ddTHH:mm:ss. SQL Server parses that the same way whatever
        ' the session's language or date format.
        sql.AppendLine($"	CONVERT(DATETIME, '{dataVencimento.ToString("s")}'),")
        ' CStr follows the current culture. A comma decimal separator is swapped for a dot so SQL
        ' reads a number, for example "33,34" becomes 33.34.
        sql.AppendLine($"	{Replace(CStr(valorParcela), ",", ".")}")
        sql.AppendLine(")")

        cn.Execute(sql.ToString())
    End Sub

    ''' <summary>
    ''' Mirror of the payable generator, working on the ARECEBER tables with the same guards, order
    ''' and cleanup on failure.
    ''' </summary>
    Private Sub GerarFinanceiroOutrasNotasContasAReceber(ByVal codigoNota As String)
        Try
            If CDbl(codigoNota) <= 0 Then Exit Sub
            If Not cmb_GerarFinanceiro.Text = "Sim" Then Exit Sub
            ' An existing receivable title linked to the note stops the run, so repeat calls do
            ' not create duplicates.
            If CDbl(BuscarCodigoTitulo(codigoNota, "TBL_FINANCEIRO_TITULOS_ARECEBER")) > 0 Then Exit Sub

            Dim cn = ConexaoBd.CnBanco
            Dim sql As String
            Dim CodigoMaxTituloReceber As String
            Dim nrParcelaDto As NotasEmitidasParcelas
            Dim codigoPagarReceberParcelas As Integer

            codigoPagarReceberParcelas = BuscarConfiguracaoDesconsiderarFinanceiroXml()
            nrParcelaDto = BuscarParcelasNotaEmitida(codigoNota)

            sql = MontarQueryGerarFinanceiroInsertCabecalhoContasAReceber(codigoNota)
            cn.Execute(sql)

            CodigoMaxTituloReceber = BuscarCodigoTitulo(codigoNota, "TBL_FINANCEIRO_TITULOS_ARECEBER")

            Try
                If codigoPagarReceberParcelas = 1 Then
                    InserirMultiplasParcelas("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", CodigoMaxTituloReceber, nrParcelaDto)
                Else
                    InserirParcela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", CodigoMaxTituloReceber, nrParcelaDto.nrParcela, nrParcelaDto.dtVencimento, nrParcelaDto.vlParcela)
                End If
            Catch
                Executar_Consulta("DELETE FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = ?", CLng(Val(CodigoMaxTituloReceber)))
                Executar_Consulta("DELETE FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = ?", CLng(Val(CodigoMaxTituloReceber)))
                Throw
            End Try
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the purchase setting for the current company and branch. Both generators treat 1 as
    ''' "split by payment-form intervals" and any other value as "one installment from the note".
    ''' </summary>
    Private Function BuscarConfiguracaoDesconsiderarFinanceiroXml() As Integer
        Dim lancamentoFinanceiro = _repositorioBase.BuscarPorQuery(Of Integer)($"SELECT X_DESCONSIDERAR_FINANCEIRO_XML_IMPORTACAO FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")
        Return lancamentoFinanceiro
    End Function

    Private Function BuscarCodigoTitulo(codigoNota As String, tabela As String) As String
        ' The table name is inserted into the SQL text, so one query serves both payable and
        ' receivable titles. It returns the CD_LANCAMENTO of the title linked to the note.
        Return retornarValorConsulta(Of String)($"SELECT ISNULL(CD_LANCAMENTO, 0) FROM {tabela} WHERE CD_NOTA_EMITIDA = {codigoNota}", Nothing, False)
    End Function

    ''' <summary>
    ''' Fills one NotasEmitidasParcelas from the recordset's current row, which is the first row
    ''' returned. Any further installment rows of the note are not read.
    ''' </summary>
    Private Function BuscarParcelasNotaEmitida(ByVal codigoNota As String) As NotasEmitidasParcelas
        Dim parcelaNota As New NotasEmitidasParcelas
        Dim rc As ADODB.Recordset
        Dim sqlBuscarParcelasAPagar As New System.Text.StringBuilder

        sqlBuscarParcelasAPagar.AppendLine("SELECT")
        sqlBuscarParcelasAPagar.AppendLine("	CD_NOTA,")
        sqlBuscarParcelasAPagar.AppendLine("	NR_PARCELA,")
        sqlBuscarParcelasAPagar.AppendLine("	DT_VENCIMENTO,")
        sqlBuscarParcelasAPagar.AppendLine("	VL_PARCELA")
        sqlBuscarParcelasAPagar.AppendLine("FROM TBL_NOTAS_EMITIDAS_PARCELAS")
        sqlBuscarParcelasAPagar.AppendLine($"WHERE CD_NOTA = {codigoNota}")

        rc = ConexaoBd.CnBanco.Execute(sqlBuscarParcelasAPagar.ToString())

        ' If the query returns no rows, reading the fields raises an error. The Finally still
        ' closes the recordset.
        Try
            parcelaNota.cdNota = rc.Fields("CD_NOTA").Value
            parcelaNota.nrParcela = rc.Fields("NR_PARCELA").Value
            parcelaNota.dtVencimento = rc.Fields("DT_VENCIMENTO").Value
            parcelaNota.vlParcela = rc.Fields("VL_PARCELA").Value
        Finally
            rc.Close()
        End Try

        Return parcelaNota
    End Function
    ''' <summary>
    ''' Same lookup as BuscarCodigoTitulo, with the payable table fixed and the code joined into the
    ''' SQL by concatenation.
    ''' </summary>
    Private Function BuscarCodigoTituloAPagar(ByVal CodigoNota As String) As String
        BuscarCodigoTituloAPagar = retornarValorConsulta(Of String)("SELECT ISNULL(CD_LANCAMENTO, 0) FROM TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_NOTA_EMITIDA = " & CodigoNota, Nothing, False)
    End Function
    ''' <summary>
    ''' Builds the payable header copy. CD_ENTIDADE goes to CD_FORNECEDOR, CD_NOTA to
    ''' CD_NOTA_EMITIDA and VL_TOTAL to VL_TITULO; CD_ORIGEM_DADOS is the constant 16 and both user
    ''' columns are 0.
    ''' </summary>
    Private Function MontarQueryGerarFinanceiroInsertCabecalhoContasAPagar(ByVal codigoNota As String) As String
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_EMITIDA, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE, CD_TABELA_CONTABIL)")
        sql.AppendLine("SELECT      CD_EMPRESA,")
        sql.AppendLine("            CD_FILIAL,")
        sql.AppendLine("            CD_ENTIDADE,")
        sql.AppendLine("            CD_CARTEIRA,")
        sql.AppendLine("            CD_FORMA_PAGAMENTO,")
        sql.AppendLine("            CD_NOTA,")
        sql.AppendLine("            16,")
        sql.AppendLine("            0,")
        sql.AppendLine("            0,")
        sql.AppendLine("            DT_EMISSAO,")
        sql.AppendLine("            DT_LANCAMENTO,")
        sql.AppendLine("            NR_PARCELAS,")
        sql.AppendLine("            DS_OBS,")
        sql.AppendLine("            NR_DOCUMENTO,")
        sql.AppendLine("            VL_TOTAL,")
        sql.AppendLine("            DS_ESPECIE,")
        sql.AppendLine("            CD_TABELA_CONTABIL")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        sql.AppendLine($"WHERE CD_NOTA = {codigoNota}")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Identical to the payable header query except for the target table and for CD_ENTIDADE going
    ''' to CD_CLIENTE.
    ''' </summary>
    Private Function MontarQueryGerarFinanceiroInsertCabecalhoContasAReceber(ByVal codigoNota As String) As String
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_EMITIDA, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE, CD_TABELA_CONTABIL)")
        sql.AppendLine("SELECT      CD_EMPRESA,")
        sql.AppendLine("            CD_FILIAL,")
        sql.AppendLine("            CD_ENTIDADE,")
        sql.AppendLine("            CD_CARTEIRA,")
        sql.AppendLine("            CD_FORMA_PAGAMENTO,")
        sql.AppendLine("            CD_NOTA,")
        sql.AppendLine("            16,")
        sql.AppendLine("            0,")
        sql.AppendLine("            0,")
        sql.AppendLine("            DT_EMISSAO,")
        sql.AppendLine("            DT_LANCAMENTO,")
        sql.AppendLine("            NR_PARCELAS,")
        sql.AppendLine("            DS_OBS,")
        sql.AppendLine("            NR_DOCUMENTO,")
        sql.AppendLine("            VL_TOTAL,")
        sql.AppendLine("            DS_ESPECIE,")
        sql.AppendLine("            CD_TABELA_CONTABIL")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        sql.AppendLine($"WHERE CD_NOTA = {codigoNota}")

        Return sql.ToString()
    End Function

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try

            Variaveis.frm_Nome = Name
            ' The search dialog returns its choice through the shared Codigo_Pesquisado. It is
            ' cleared first, so a value left over from an earlier search is not applied.
            Codigo_Pesquisado = Nothing
            Dim param As New ParametrosPesquisa()
            param.tituloFormulario = "Pesquisa Tabela Contábil"
            param.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            param.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            param.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            param.sqlPesquisa = $"SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {Codigo_Empresa} OR CD_EMPRESA IS  NULL"

            Dim frm As frmPesquisaPadraoPraticagem
            frm = New frmPesquisaPadraoPraticagem(param, 0)
            frm.ShowDialog()
            ' A value of 0 or less after the dialog closes means nothing was chosen, and the field
            ' keeps its contents.
            If Codigo_Pesquisado > 0 Then
                txtTabelaContabil.Text = Codigo_Pesquisado
                BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then
            btnTabelaContabil_Click(sender, e)
        End If
    End Sub

    Private Sub txtTabelaContabil_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        ' The typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        ' A blank code clears the error icon and the description label, and focus may leave the
        ' field.
        If txtTabelaContabil.Text.Trim = "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            lblTabelaContabil.Text = ""
        Else
            BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
        End If
    End Sub
    Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            ' Only numeric text is looked up. Other text passes validation without a query, and
            ' the labels are left as they were.
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                ' DoEvents lets the status bar repaint before the database call blocks the UI
                ' thread.
                Application.DoEvents()

                Dim ws_Sql As New ADODB.Recordset
                Dim Rst As ADODB.Recordset
                Dim Valida_wSql As String
                ' Rst and ws_Sql are the same object, so the recordset opened through ws_Sql is
                ' the one read below.
                Rst = ws_Sql
                Rst.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fill RecordCount. With a server-side forward-only
                ' cursor it would be -1, and the zero check below could never match.
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Valida_wSql = "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL " _
                            & "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ws_Sql, Valida_wSql)
                Valida_wSql = String.Empty
                Try
                    ' No active account for this code and company: an error icon is shown and
                    ' e.Cancel keeps focus in the field.
                    If Rst.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = Rst.Fields("DS_CONTA_GERENCIAL").Value

                        ' The cost centre code and description are copied only when present, so an
                        ' account without a cost centre leaves those fields as they were.
                        If IsNumeric(Rst.Fields("CD_CENTRO_CUSTO").Value) Then
                            txt_Centro_Custo.Text = Rst.Fields("CD_CENTRO_CUSTO").Value
                        End If

                        If Not IsDBNull(Rst.Fields("DS_CENTRO_CUSTO").Value) Then
                            lbl_Centro_Custo.Text = Rst.Fields("DS_CENTRO_CUSTO").Value
                        End If

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                Finally
                    ' The close is guarded by State because Abrir_RecordSet may have left the
                    ' recordset unopened.
                    If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()
                End Try
                ws_Sql = Nothing
                Rst = Nothing
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            Variaveis.frm_Nome = Name
            ' Variaveis.frm_Nome tells the search form which form opened it.
            Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        ' ComFocus and SemFocus run as a pair, on entering and on leaving the cost-centre field.
        Procedures.ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Procedures.SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            ' The same search key as the accounting-table field opens the cost-centre search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
