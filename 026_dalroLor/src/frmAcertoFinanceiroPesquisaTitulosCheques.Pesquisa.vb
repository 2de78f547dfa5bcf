' Lists the open receivable titles, payable instalments or cheques to redeem that are not yet in
' the loaded settlement, and inserts the ticked ones into it. CarregarFormulario must run first:
' it fills the settlement code, the client and the branch defaults that LimparDadosPesquisa copies
' into the filters and that PesquisarDados and Adicionar read. In every method, the movement type
' picks one grid, one source view and one target table, and GridAtual keeps the grid choice in one
' place. PesquisarDados builds a single SQL query whose computed columns carry days late,
' interest, fine and total, and Adicionar copies those columns into the new settlement rows.
Imports System.Text

Partial Public Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    ''' <summary>
    ''' Reads the settlement the search adds to (frmAcertoFinanceiro), the branch's default interest,
    ''' fine and tolerance, and shows the grid of the movement type: receivable or payable titles,
    ''' or cheques to redeem.
    ''' </summary>
    Private Sub CarregarFormulario()
        Try
            Cria_TxtFoco(Me)

            ' Both codes go through ToLong with 0 as the fallback. A 0 settlement code later makes
            ' Adicionar refuse to save, and a 0 client leaves the entity filter blank.
            _codigoAcertoFinanceiro = ToLong(frmAcertoFinanceiro.lbl_Cod.Text, 0)
            _codigoClienteAcertoFinanceiro = ToLong(frmAcertoFinanceiro.txtEntidade.Text, 0)

            ' Shared FROM/WHERE tail for the three default queries below. The branch is the
            ' settlement's own, with Codigo_Filial passed as ToLong's fallback.
            Dim Configuracoes As String = String.Format("FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", ToLong(frmAcertoFinanceiro.txtFilial.Text, Codigo_Filial), Codigo_Empresa)
            ' ISNULL turns a missing percentage into 0, so an unset configuration charges nothing.
            _percentualJurosPadrao = retornarValorConsulta(Of Double)("SELECT ISNULL(PR_JUROS_PADRAO, 0) " & Configuracoes, 0, False)
            _percentualMultaPadrao = retornarValorConsulta(Of Double)("SELECT ISNULL(PR_MULTA_PADRAO, 0) " & Configuracoes, 0, False)
            _numeroDiasToleranciaPadrao = retornarValorConsulta(Of Integer)("SELECT ISNULL(NR_DIAS_DATA_BASE_JUROS_MULTA, 0) " & Configuracoes, 0, False)
            _validarFiliaisCarteiraFormaPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' The server's clock, not the workstation's, gives the default base date.
            ' LimparDadosPesquisa writes it to txt_DtBase_Juros, and PesquisarDados falls back to
            ' it when that box holds no valid date.
            _dataBaseJuros = Busca_DataHora_Servidor(1)

            ' With AutoGenerateColumns off, only the grids' declared columns appear. Otherwise,
            ' each field of SELECT * and each computed column would add one.
            dgvTitulos.AutoGenerateColumns = False
            dgvTitulosPagar.AutoGenerateColumns = False
            dgvCheques.AutoGenerateColumns = False
            ' Each grid is shown only for its own movement type, matching the grid GridAtual
            ' returns.
            dgvTitulos.Visible = (tipoMovimentacao = TipoMovimentacao.TitulosReceber)
            dgvTitulosPagar.Visible = (tipoMovimentacao = TipoMovimentacao.TitulosPagar)
            dgvCheques.Visible = (tipoMovimentacao = TipoMovimentacao.ResgateCheques)
            Text = If(tipoMovimentacao = TipoMovimentacao.ResgateCheques, "Pesquisa de Cheques a Resgatar",
                      If(tipoMovimentacao = TipoMovimentacao.TitulosPagar, "Pesquisa de Títulos a Pagar", "Pesquisa de Títulos a Receber"))

            ' Must follow the loads above, since it copies the defaults just read into the filter
            ' boxes.
            LimparDadosPesquisa()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Shift combinations are ignored, so only the bare shortcut keys act.
        If Shift Then Exit Sub
        ' Cd_Salvar adds the ticked rows to the settlement. Cd_Sair closes without adding
        ' anything.
        Select Case KeyCode
            Case Variaveis.Cd_Pesquisar
                PesquisarDados()
            Case Variaveis.Cd_Salvar
                Adicionar()
            Case Variaveis.Cd_InfoTab
                Informacao()
            Case Variaveis.Cd_Sair
                Close()
        End Select
    End Sub

    Private Sub Informacao()
        ' Passes the same target table and source view pair that PesquisarDados and Adicionar use
        ' for the current movement type.
        Select Case tipoMovimentacao
            Case TipoMovimentacao.ResgateCheques
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES", "SEL_FINANCEIRO_CHEQUES_RECEBIDOS_ACERTO_FINANCEIRO")
            Case TipoMovimentacao.TitulosPagar
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", "SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
            Case Else
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", "SEL_FINANCEIRO_TITULOS_ARECEBER_ACERTO_FINANCEIRO")
        End Select
    End Sub

    ''' <summary>
    ''' Clears the filters back to the settlement's client and the default interest and fine, and
    ''' empties the grids.
    ''' </summary>
    Private Sub LimparDadosPesquisa()
        Type_Cast(Me)
        ' A blank code leaves the entity filter empty, and PesquisarDados then adds no client or
        ' supplier condition.
        txt_Entidade.Text = If(_codigoClienteAcertoFinanceiro > 0, CStr(_codigoClienteAcertoFinanceiro), "")
        lbl_Entidade.Text = If(_codigoClienteAcertoFinanceiro > 0, retornarValorConsulta(Of String)("SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = " & _codigoClienteAcertoFinanceiro, "", False), "")
        ' VB's "Standard" format gives two decimals in the current culture, e.g. 2 becomes 2.00
        ' (or 2,00).
        txt_PrJuros_Mensal.Text = Format(_percentualJurosPadrao, "Standard")
        txt_PrMulta_Mensal.Text = Format(_percentualMultaPadrao, "Standard")
        txt_NrDias_Tolerancia.Text = _numeroDiasToleranciaPadrao
        txt_DtBase_Juros.Text = Format(_dataBaseJuros, "dd/MM/yyyy")
        ' Dropping the sources also drops the previous result and all its ticks.
        dgvTitulos.DataSource = Nothing
        dgvTitulosPagar.DataSource = Nothing
        dgvCheques.DataSource = Nothing
        ' Clears the validation marks, since PesquisarDados stops while Verifica_ErrorProvider
        ' reports any.
        frm_Principal.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Case Else makes the receivable grid the fallback, matching the Case Else of Informacao and
    ''' PesquisarDados.
    ''' </summary>
    Private Function GridAtual() As DataGridView
        Select Case tipoMovimentacao
            Case TipoMovimentacao.ResgateCheques : Return dgvCheques
            Case TipoMovimentacao.TitulosPagar : Return dgvTitulosPagar
            Case Else : Return dgvTitulos
        End Select
    End Function

    ''' <summary>
    ''' Ticks (True) or unticks every row of the grid in use; the tick is the grid's first column.
    ''' </summary>
    Private Sub ControlarMarcacaoRegistros(ByVal marcar As Boolean)
        Dim grid = GridAtual()
        ' Commits a cell still in edit mode, so its pending value does not override what the loop
        ' writes.
        grid.EndEdit()
        For Each linha As DataGridViewRow In grid.Rows
            ' Cells(0) is the same tick Adicionar reads. The search starts every row at CAST(0 AS
            ' BIT).
            linha.Cells(0).Value = marcar
        Next
        grid.EndEdit()
    End Sub

#End Region

#Region "Pesquisa"

    ''' <summary>
    ''' A numeric range condition, or "" when the final value is not filled.
    ''' </summary>
    Private Function FiltroFaixa(campo As String, inicial As String, final As String) As String
        ' A missing start reuses the end, so "" to 50 becomes BETWEEN 50 AND 50, an exact match. A
        ' start with no end adds nothing.
        If Not IsNumeric(final) Then Return ""
        Return String.Format(" AND ({0} BETWEEN {1} AND {2})", campo, ValorNumericoSql(If(IsNumeric(inicial), inicial, final)), ValorNumericoSql(final))
    End Function

    ''' <summary>
    ''' A number as SQL text, with "." as the decimal separator whatever the regional settings.
    ''' </summary>
    Private Function ValorNumericoSql(valor As Object) As String
        ' CDbl parses in the current culture, so 1234,5 typed under a comma culture becomes
        ' 1234.5. Callers pass only IsNumeric-checked text or Doubles.
        Return CDbl(valor).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function FiltroData(campo As String, inicial As String, final As String) As String
        ' Same rule as FiltroFaixa: no valid end date means no condition, and a missing start
        ' means that single day. CONVERT(DATE, ...) drops the time so every moment of the end day
        ' matches.
        If Not IsDate(final) Then Return ""
        Return String.Format(" AND (CONVERT(DATE, {0}) BETWEEN '{1}' AND '{2}')", campo, Format(CDate(If(IsDate(inicial), inicial, final)), "yyyy-MM-dd"), Format(CDate(final), "yyyy-MM-dd"))
    End Function

    ''' <summary>
    ''' Lists the open titles (or cheques) matching the filters, with the interest and fine owed at
    ''' the base date: interest is the monthly percentage pro rata per day late and the fine a
    ''' percentage of the balance, both only when the days late exceed the tolerance.
    ''' </summary>
    Private Sub PesquisarDados()
        Try
            ' Validation marks left on the filter boxes stop the search before any query runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            ' An invalid base date falls back to the server date loaded at start-up instead of
            ' failing.
            Dim dataBase As String = Format(If(IsDate(txt_DtBase_Juros.Text), CDate(txt_DtBase_Juros.Text), _dataBaseJuros), "yyyy-MM-dd")
            Dim juros As String = ValorNumericoSql(ToDouble(txt_PrJuros_Mensal.Text, 0))
            Dim multa As String = ValorNumericoSql(ToDouble(txt_PrMulta_Mensal.Text, 0))
            Dim tolerancia As Integer = CInt(ToLong(txt_NrDias_Tolerancia.Text, 0))
            ' Cheques count lateness from DT_BOMPARA and are valued by VL_CHEQUE. Titles use
            ' DT_VENCIMENTO and VL_SALDO.
            Dim vencimento As String = If(tipoMovimentacao = TipoMovimentacao.ResgateCheques, "DT_BOMPARA", "DT_VENCIMENTO")
            Dim valor As String = If(tipoMovimentacao = TipoMovimentacao.ResgateCheques, "VL_CHEQUE", "VL_SALDO")
            ' Days late, floored at 0 for items not yet due. It is displayed, drives the red
            ' colouring, and is saved as NR_DIAS_ATRASO for titles.
            Dim atraso As String = String.Format("CASE WHEN DATEDIFF(DAY, {0}, '{1}') > 0 THEN DATEDIFF(DAY, {0}, '{1}') ELSE 0 END", vencimento, dataBase)
            ' The tolerance is a strict threshold. With 5 days of tolerance, 5 days late charges
            ' nothing, while 6 days late charges both interest and fine.
            Dim emAtraso As String = String.Format("DATEDIFF(DAY, {0}, '{1}') > {2}", vencimento, dataBase, tolerancia)
            ' Interest counts every day late, not just those past the tolerance, at the monthly
            ' rate over a 30-day month. For example, a balance of 1000 at 3% a month, 10 days late
            ' with tolerance 5, gives 1000*3/100/30*10 = 10.00.
            Dim jurosMensal As String = String.Format("CASE WHEN {0} THEN ROUND({1} * {2} / 100 / 30 * DATEDIFF(DAY, {3}, '{4}'), 2) ELSE 0 END", emAtraso, valor, juros, vencimento, dataBase)
            ' The fine is a flat percentage regardless of how many days are late: 1000 at 2% gives
            ' 20.00 once past the tolerance.
            Dim multaMensal As String = String.Format("CASE WHEN {0} THEN ROUND({1} * {2} / 100, 2) ELSE 0 END", emAtraso, valor, multa)

            Dim sql As New StringBuilder
            Dim tabela As String
            Select Case tipoMovimentacao
                Case TipoMovimentacao.ResgateCheques
                    tabela = "SEL_FINANCEIRO_CHEQUES_RECEBIDOS_ACERTO_FINANCEIRO"
                    sql.Append("SELECT CAST(0 AS BIT) AS X_ADICIONAR_CHEQUE, *, ")
                Case TipoMovimentacao.TitulosPagar
                    tabela = "SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS"
                    ' The payables view's key is CD_ID, aliased to CD_ID_PARCELA so that Adicionar
                    ' reads one column name for both title types.
                    sql.Append("SELECT CAST(0 AS BIT) AS X_ADICIONAR_TITULO, *, CD_ID AS CD_ID_PARCELA, ")
                Case Else
                    tabela = "SEL_FINANCEIRO_TITULOS_ARECEBER_ACERTO_FINANCEIRO"
                    sql.Append("SELECT CAST(0 AS BIT) AS X_ADICIONAR_TITULO, *, ")
            End Select
            sql.AppendFormat("{0} AS NR_DIAS_ATRASO_CALCULADO, {1} AS VL_JUROS_CALCULADO_BAIXA_TITULOS, {2} AS VL_MULTA_CALCULADO_BAIXA_TITULOS, ", atraso, jurosMensal, multaMensal)
            ' Total owed is value plus interest plus fine, e.g. 1000 + 10 + 20 = 1030. Cheques
            ' store it as VL_SALDO_TOTAL.
            sql.AppendFormat("{0} + {1} + {2} AS VL_SALDO_JUROS_CALCULADO ", valor, jurosMensal, multaMensal)
            ' Only items with a positive value (open balance or cheque amount) are listed.
            sql.AppendFormat("FROM {0} WITH (NOLOCK) WHERE ({1} > 0)", tabela, valor)

            If tipoMovimentacao = TipoMovimentacao.ResgateCheques Then
                ' Cheques with X_BAIXADO other than 0 are excluded. Titles are filtered by the
                ' positive balance alone.
                sql.Append(" AND (X_BAIXADO = 0)")
                sql.Append(FiltroData("DT_BOMPARA", txt_DtInicial.Text, txt_DtFinal.Text))
            Else
                sql.Append(FiltroData("DT_VENCIMENTO", txt_DtInicial.Text, txt_DtFinal.Text))
                sql.Append(FiltroFaixa("NR_NOSSO_NUMERO", txt_Nosso_Numero_Inicial.Text, txt_Nosso_Numero_Final.Text))
                If IsNumeric(txt_Convenio.Text) Then sql.AppendFormat(" AND (CD_CONVENIO = {0})", CLng(txt_Convenio.Text))
                If IsNumeric(txt_FrPagto.Text) Then sql.AppendFormat(" AND (CD_FORMA_PAGAMENTO = {0})", CLng(txt_FrPagto.Text))
            End If
            sql.Append(FiltroData("DT_EMISSAO", txt_DtEmissao_Inicial.Text, txt_DtEmissao_Final.Text))
            sql.Append(FiltroData("DT_LANCAMENTO", txtDtLancamentoInicial.Text, txtDtLancamentoFinal.Text))
            sql.Append(FiltroFaixa("NR_DOCUMENTO", txt_NrDocumento_Inicial.Text, txt_NrDocumento_Final.Text))
            ' The value range applies to VL_CHEQUE or VL_SALDO, whichever the type uses.
            sql.Append(FiltroFaixa(valor, txt_VlInicial.Text, txt_VlFinal.Text))
            ' Codes go in through CLng only when numeric, so a blank or text box adds no
            ' condition.
            If IsNumeric(txt_Filial.Text) Then sql.AppendFormat(" AND (CD_FILIAL = {0})", CLng(txt_Filial.Text))
            ' Matches suppliers for payables and clients otherwise. The box starts as the
            ' settlement's client, so clearing it widens the search.
            If IsNumeric(txt_Entidade.Text) Then sql.AppendFormat(" AND ({0} = {1})", If(tipoMovimentacao = TipoMovimentacao.TitulosPagar, "CD_FORNECEDOR", "CD_CLIENTE"), CLng(txt_Entidade.Text))
            If IsNumeric(txt_Carteira.Text) Then sql.AppendFormat(" AND (CD_CARTEIRA = {0})", CLng(txt_Carteira.Text))
            If IsNumeric(txt_Grupo.Text) Then sql.AppendFormat(" AND (CD_ENTIDADE_GRUPO = {0})", CLng(txt_Grupo.Text))
            If IsNumeric(txtVendedor.Text) Then sql.AppendFormat(" AND (CD_VENDEDOR = {0})", CLng(txtVendedor.Text))
            If IsNumeric(txtVendedorPrincipal.Text) Then sql.AppendFormat(" AND (CD_VENDEDOR_PRINCIPAL = {0})", CLng(txtVendedorPrincipal.Text))

            ' Titles or cheques already in this settlement are not offered again.
            If tipoMovimentacao = TipoMovimentacao.ResgateCheques Then
                sql.AppendFormat(" AND CD_LANCAMENTO NOT IN (SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES WHERE CD_ACERTO_FINANCEIRO = {0})", _codigoAcertoFinanceiro)
            Else
                ' Payables compare their raw CD_ID, because the alias from the SELECT list cannot
                ' be used in WHERE.
                sql.AppendFormat(" AND {0} NOT IN (SELECT CD_ID_PARCELA FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS WHERE CD_ACERTO_FINANCEIRO = {1})", If(tipoMovimentacao = TipoMovimentacao.TitulosPagar, "CD_ID", "CD_ID_PARCELA"), _codigoAcertoFinanceiro)
            End If
            ' Oldest date first, so the most overdue items head the list.
            sql.AppendFormat(" ORDER BY {0}", vencimento)

            Dim ds As New DataSet
            ' The DataTable is named after the view, and it is looked up by that same name on the
            ' next line.
            Set_Data_Pesquisa(sql.ToString, ds, tabela, 0)
            Dim tabelaDados As DataTable = ds.Tables(tabela)
            ' The computed values fill the interest, fine and total columns the grids show.
            For Each registro As DataRow In tabelaDados.Rows
                ' Each pair is view column and computed column. The copy happens only when the
                ' view returns that column and it is writable; otherwise, the view's own value
                ' stays.
                For Each par In {({"VL_JUROS_MENSAL", "VL_JUROS_CALCULADO_BAIXA_TITULOS"}), ({"VL_MULTA_MENSAL", "VL_MULTA_CALCULADO_BAIXA_TITULOS"}), ({"VL_SALDO_JUROS", "VL_SALDO_JUROS_CALCULADO"}), ({"NR_DIAS_ATRASO", "NR_DIAS_ATRASO_CALCULADO"})}
                    If tabelaDados.Columns.Contains(par(0)) AndAlso Not tabelaDados.Columns(par(0)).ReadOnly Then registro(par(0)) = registro(par(1))
                Next
            Next
            Dim grid = GridAtual()
            grid.DataSource = tabelaDados
            ' Must run after binding, because it walks the grid rows created from the new
            ' DataSource.
            DestacarAtrasados(grid)

            Loading_Fim(False)
            frm_Principal.st_Status.Text = If(tabelaDados.Rows.Count = 0, "Nenhum Registro Localizado.", "Pronto.")
        Catch ex As Exception
            ' Pairs the Loading_Inicia above even when the query fails.
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub DestacarAtrasados(grid As DataGridView)
        For Each linha As DataGridViewRow In grid.Rows
            ' Red marks any positive days late, including days within the tolerance that carry no
            ' charge. Rows with a null count stay uncoloured.
            If IsNumeric(linha.DataBoundItem("NR_DIAS_ATRASO_CALCULADO")) AndAlso CInt(linha.DataBoundItem("NR_DIAS_ATRASO_CALCULADO")) > 0 Then
                linha.DefaultCellStyle.ForeColor = Color.Red
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the ticked titles (or cheques) to the settlement with the interest and fine computed by
    ''' the search, then closes.
    ''' </summary>
    Private Sub Adicionar()
        Try
            ' No row can be inserted without a settlement code. 0 comes from a blank or
            ' non-numeric label on the settlement screen.
            If _codigoAcertoFinanceiro <= 0 Then
                MsgBox("Nenhum Acerto Financeiro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim grid = GridAtual()
            ' Commits a tick still being edited, so the last checkbox clicked is counted.
            grid.EndEdit()
            ' Null and DBNull ticks count as unticked.
            Dim selecionados = (From linha As DataGridViewRow In grid.Rows Where CBool(If(IsDBNull(linha.Cells(0).Value) OrElse linha.Cells(0).Value Is Nothing, False, linha.Cells(0).Value))).ToList()
            If selecionados.Count = 0 Then
                MsgBox("Nenhum Registro Selecionado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Registros ao Acerto."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The operation is optional, and a non-numeric box stores NULL. Only cheque rows
            ' receive it.
            Dim operacao As Object = If(IsNumeric(txtOperacao.Text), CType(CLng(txtOperacao.Text), Object), DBNull.Value)
            ' Rows are inserted one by one. If one fails, the rows already written stay in the
            ' settlement, the catch reports the error, and the form stays open.
            For Each linha As DataGridViewRow In selecionados
                Dim registro As DataRowView = CType(linha.DataBoundItem, DataRowView)
                Dim rst As New ADODB.Recordset
                If tipoMovimentacao = TipoMovimentacao.ResgateCheques Then
                    ' The CD_ID = 0 filter only opens the table's columns for AddNew. The new row
                    ' is written by Update below.
                    rst.Open("SELECT * FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES WHERE CD_ID = 0", ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    rst.AddNew()
                    rst.Fields("CD_LANCAMENTO").Value = registro("CD_LANCAMENTO")
                    rst.Fields("CD_OPERACAO").Value = operacao
                    ' Cheques store the total with interest and fine. Titles, below, store the
                    ' plain balance with zero deductions and additions, plus the days late.
                    rst.Fields("VL_SALDO_TOTAL").Value = registro("VL_SALDO_JUROS_CALCULADO")
                Else
                    rst.Open("SELECT * FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS WHERE CD_ID = 0", ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    rst.AddNew()
                    rst.Fields("CD_ID_PARCELA").Value = registro("CD_ID_PARCELA")
                    rst.Fields("VL_SALDO").Value = registro("VL_SALDO")
                    rst.Fields("VL_DESCONTO").Value = 0
                    rst.Fields("VL_OUTRAS_DEDUCOES").Value = 0
                    rst.Fields("VL_OUTROS_ACRESCIMOS").Value = 0
                    rst.Fields("NR_DIAS_ATRASO").Value = registro("NR_DIAS_ATRASO_CALCULADO")
                End If
                rst.Fields("CD_ACERTO_FINANCEIRO").Value = _codigoAcertoFinanceiro
                ' Both types store the interest and fine from the search's base date and rates;
                ' nothing is recomputed here.
                rst.Fields("VL_JUROS_MENSAL").Value = registro("VL_JUROS_CALCULADO_BAIXA_TITULOS")
                rst.Fields("VL_MULTA_MENSAL").Value = registro("VL_MULTA_CALCULADO_BAIXA_TITULOS")
                rst.Fields("CD_USUARIO").Value = Codigo_Usuario
                rst.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' The timestamp comes from the server clock, like the base date.
                rst.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                rst.Update()
                rst.Close()
            Next

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            ' Reached only after every insert succeeds. Closing returns to the settlement screen.
            Close()
        Catch ex As Exception
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisas dos Filtros"

    Private Sub PesquisarCarteira()
        ' Each filter sets frm_Nome to the form's name plus its own suffix before opening the
        ' shared search; the branch search uses the bare name.
        frm_Nome = Name & "Carteira"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        ' Only a confirmed selection touches the filter controls.
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lbl_Carteira, txt_Carteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
    End Sub

    Private Sub PesquisarConvenio()
        frm_Nome = Name & "Convenio"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Boletos_Convenios", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_BOLETOS_CONVENIOS", lbl_Convenio, txt_Convenio, "DS_CONVENIO", "CD_CONVENIO", "", True, False)
    End Sub

    Private Sub PesquisarConvenioEmpresa()
        frm_Nome = Name & "ConvenioEmpresa"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Convenios", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONVENIOS", lbl_Convenio_Empresa, txt_Convenio_Empresa, "DS_CONVENIO", "CD_CONVENIO", "", True, False)
    End Sub

    Private Sub PesquisarEntidade()
        frm_Nome = Name & "Entidade"
        Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lbl_Entidade, txt_Entidade, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
    End Sub

    Private Sub PesquisarFilial()
        frm_Nome = Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        ' The extra condition limits branches to the current company.
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_EMPRESAS_FILIAIS", lbl_Filial, txt_Filial, "DS_FILIAL", "CD_FILIAL", "CD_EMPRESA = " & Codigo_Empresa, True, False)
    End Sub

    Private Sub PesquisarFormaPagamento()
        frm_Nome = Name & "FormaPagamento"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lbl_FrPagto, txt_FrPagto, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
    End Sub

    Private Sub PesquisarGrupo()
        frm_Nome = Name & "Grupo"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES_GRUPO", lbl_Grupo, txt_Grupo, "DS_GRUPO", "CD_GRUPO", "", True, False)
    End Sub

    Private Sub PesquisarVendedor()
        frm_Nome = Name & "Vendedor"
        ' Vendors come from the entities search, retitled, with the condition X_VENDEDOR = 1
        ' passed for the code lookup.
        frm_PesqEntidades.Text = "Pesquisa Vendedores"
        Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblVendedor, txtVendedor, "DS_ENTIDADE", "CD_ENTIDADE", "X_VENDEDOR = 1", True, False)
    End Sub

    Private Sub PesquisarVendedorPrincipal()
        frm_Nome = Name & "VendedorPrincipal"
        ' Same search as PesquisarVendedor, feeding the CD_VENDEDOR_PRINCIPAL filter instead of
        ' CD_VENDEDOR.
        frm_PesqEntidades.Text = "Pesquisa Vendedores"
        Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblVendedorPrincipal, txtVendedorPrincipal, "DS_ENTIDADE", "CD_ENTIDADE", "X_VENDEDOR = 1", True, False)
    End Sub

#End Region

End Class
