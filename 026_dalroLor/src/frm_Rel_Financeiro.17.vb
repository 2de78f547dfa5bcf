' Builds the accounts-payable position report for the current user from the screen filters.
' Contas_APagar_Posicao checks the date fields, turns the filter fields into one SQL condition and
' passes it with the position date to montaSqlInsertRelPosicaoCP, which returns a SELECT that is
' inserted into a temporary table keyed by the user's code. Optional financial projections are
' copied into the same table, and the report opens only when that user has rows there.
' montaSqlInserRelPosicaoCr builds the same kind of SELECT for receivable titles, adding seller,
' interest and discount columns.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Collections.Generic
Imports ADODB

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as a fixed sequence: validate, build filter, clear this user's temporary rows, insert
    ''' titles, add or clear projections, then show the report if rows exist. Any exception goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Contas_APagar_Posicao()

        Try

            ' DoEvents handles pending window messages so the status label repaints while this
            ' method keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each check marks its own control and does not return, so one pass flags every bad
            ' field before the single gate below.
            If Not IsDate(Me.txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(Me.txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(Me.txtDataPosicao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataPosicao, "Informe a Data de Posição.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The range check runs only when both texts are dates, since CDate on non-date text
            ' would throw. A reversed range is flagged on the initial-date field.
            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then
                If CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The method stops here when Verifica_ErrorProvider reports any flagged field. Focus
            ' then moves to the first error and nothing is read from or written to the database.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Paired with Loading_Fim(False) below, which runs after the temporary tables are
            ' filled.
            Call Loading_Inicia(False)

            ' This seed condition lets every filter below be appended with a leading " AND ". For
            ' example, with only a due-date filter the text becomes "(...CD_LANCAMENTO > 0) AND
            ' (...DT_VENCIMENTO BETWEEN a AND b)".
            Dim query As String = "(TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO > 0)"

            ' The selected index picks the date column for the range. Indexes 0 and 1 use header
            ' dates, index 2 uses the parcel due date, and any other index adds no date
            ' restriction.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    '*** EMISSAO
                    query = query + $" AND (TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO             BETWEEN {FormatStandardDateTime(txt_DtInicial.Text)} AND {FormatStandardDateTime(txt_DtFinal.Text)})"
                Case 1
                    '*** DIGITACAO
                    query = query + $" AND (TBL_FINANCEIRO_TITULOS_APAGAR.DT_LANCAMENTO          BETWEEN {FormatStandardDateTime(txt_DtInicial.Text)} AND {FormatStandardDateTime(txt_DtFinal.Text)})"
                Case 2
                    '*** VENCIMENTO
                    query = query + $" AND (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO BETWEEN {FormatStandardDateTime(txt_DtInicial.Text)} AND {FormatStandardDateTime(txt_DtFinal.Text)})"
            End Select

            ' Blank or whitespace-only fields add no clause. Whatever ListaCodigos returns is
            ' placed verbatim inside IN (...).
            If Trim(ed_Empresa.Text) <> "" Then
                '*** Empresas
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA IN (" + ListaCodigos(ed_Empresa.Text) + ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                '*** Filiais
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL IN (" + ListaCodigos(ed_Filial.Text) + ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                '*** Entidades
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR IN (" + ListaCodigos(txt_Entidade.Text) + ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                '*** Carteira
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA IN (" + ListaCodigos(txt_Carteira.Text) + ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                '*** Forma de Pagamento
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORMA_PAGAMENTO IN (" + ListaCodigos(txt_FrPagto.Text) + ")"
            End If

            ' Type and group filter on TBL_ENTIDADES columns. This works only because the builder
            ' joins entities on CD_FORNECEDOR.
            If Trim(txt_Tipo.Text) <> "" Then
                '*** Tipo de Entidade
                query = query + " AND TBL_ENTIDADES.CD_TIPO IN (" + ListaCodigos(txt_Tipo.Text) + ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                '*** Grupo
                query = query + " AND TBL_ENTIDADES.CD_GRUPO IN (" + ListaCodigos(txt_Grupo.Text) + ")"
            End If

            If Trim(txt_Portador.Text) <> "" Then
                '*** Portador
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_PORTADOR IN (" + ListaCodigos(txt_Portador.Text) + ")"
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                '*** Moeda
                query = query + " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_MOEDA IN (" + ListaCodigos(txt_Moeda.Text) + ")"
            End If

            ' Only index 1 restricts the report, to titles with CD_ENTRADA_COMPRA above zero.
            If cmb_Titulos_Exibir.SelectedIndex = 1 Then
                '*** Somente Compra e Serviço
                query = query + " AND (TBL_FINANCEIRO_TITULOS_APAGAR.CD_ENTRADA_COMPRA > 0)"
            End If

            ' Stays empty when the field is blank, which makes the builder write an empty
            ' DT_POSICAO and skip the date limit in the payments join.
            Dim dataPosicao As String = String.Empty

            '*** Filtra a data de posição
            If Not txtDataPosicao.Text = "" Then
                dataPosicao = Me.txtDataPosicao.Text
            End If

            ' Holds the SELECT for the title insert and is reused below for the projection INSERT.
            Dim sql As String
            '*** Monta Dataset com Filtros
            sql = montaSqlInsertRelPosicaoCP(query, dataPosicao)

            ' The temporary table holds rows for all users, separated by CD_USUARIO. Deleting only
            ' this user's rows before inserting keeps a rerun from duplicating data and leaves
            ' other users' rows untouched.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            '*** Limpa tabela temporária
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' The INSERT maps columns by position. Its 17 listed columns must stay in the same
            ' order as the 17 columns the builder selects, from CD_USUARIO to VL_SALDO.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
            Application.DoEvents()

            '*** Inclui Dados na Tabela Temporária Contendo Todos os Titulos
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO(CD_USUARIO, CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_REGIAO, DT_EMISSAO, DT_VENCIMENTO, DT_POSICAO,   DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO_POSICAO, VL_SALDO) " & String.Format("{0}", sql))

            '*** Projeções Financeiras
            If pnlExibirProjecoesFinanceiras.Visible And cmbExibirProjecoesFinanceiras.SelectedIndex = 1 Then

                '*** Gera Projeções Financeiras
                Projecoes(True)

                ' Copies this user's type-1 rows that Projecoes(True) left in
                ' TMP_FINANCEIRO_PROJECOES, 17 columns matched in order. CD_ENTIDADE fills
                ' CD_FORNECEDOR, NR_PARCELA also fills NR_DOCUMENTO, DT_POSICAO is NULL and origin
                ' is 'PJÇ'. All real amounts are 0, and the parcel value goes only into
                ' VL_PROJECAO_PAGAR, so projections never change paid or balance totals.
                sql = " INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO(CD_USUARIO              , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_EMISSAO, DT_VENCIMENTO, DT_POSICAO,   DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO_POSICAO, VL_SALDO, VL_PROJECAO_PAGAR ) " &
                      " SELECT " & vbTab & "                            " & vbTab & vbTab & "        " & Codigo_Usuario & " , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DT_EMISSAO, DT_VENCIMENTO, NULL      ,   DS_REFERENTE,  'PJÇ'   , NR_PARCELA  ,  0          , 0        , 0                   , 0       , VL_PARCELA" &
                      " FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO = 1"

                '*** Inclui Dados na Tabela Temporária Contendo Todos os Titulos
                ConexaoBd.CnBanco.Execute(sql)

            Else

                ' Without projections, this user's rows in the projections table are cleared.
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                '*** Limpa tabela temporária de projeções de contas a pagar e receber
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            End If

            '*** Libera Memoria
            query = String.Empty

            ' Ends the loading state before the record count and report, whether or not rows were
            ' produced.
            Call Loading_Fim(False)

            ' The report opens only when Busca_RecordCount is true for this user's rows. Otherwise
            ' the method ends without opening anything.
            If Busca_RecordCount("TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO", "CD_USUARIO = " & Variaveis.Codigo_Usuario) Then

                Call Relatorio()

                '*** Status
                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            ' The message sent to Trata_Erros carries the current method's name, taken by
            ' reflection.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a SELECT with one row per payable parcel, grouped by launch and parcel number.
    ''' Payments joined up to the position date are summed into VL_PAGAMENTO_POSICAO and VL_SALDO.
    ''' </summary>
    Private Function montaSqlInsertRelPosicaoCP(filtroTela As String, dataPosicao As String) As String

        Dim sql As New StringBuilder

        sql.Append("SELECT ")
        ' The user's code is embedded as a literal column, so every inserted row is tagged with
        ' the caller.
        sql.Append(String.Format("{0} AS CD_USUARIO, ", Variaveis.Codigo_Usuario))
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL,  ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR, ")
        sql.Append("TBL_ENTIDADES.CD_REGIAO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, ")

        '*** Filtra a data de posição
        If Not String.IsNullOrEmpty(dataPosicao) Then
            ' With a position date, every row carries that date as DT_POSICAO.
            sql.Append(String.Format(" {0} AS DT_POSICAO, ", FormatStandardDateTime(dataPosicao)))
        Else
            ' Without a position date, DT_POSICAO gets an empty-string literal.
            sql.Append(" '' AS DT_POSICAO, ")
        End If

        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.DS_REFERENTE, ")
        ' The constant 'CP' marks rows from payable titles, separate from the 'PJÇ' projection
        ' rows.
        sql.Append("'CP' AS DS_ORIGEM, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.NR_DOCUMENTO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.NR_PARCELAS, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA, ")
        ' ISNULL turns a parcel with no joined payments into 0. For example, a 1000 parcel with
        ' payments of 300 and 200 gives 500 paid and 500 balance.
        sql.Append("ISNULL(SUM(TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0) AS VL_PAGAMENTO_POSICAO, ")

        '*** VL_SALDO DO VALOR DA PARCELA - A TOTALIZAÇÃO DOS VALORES DE VL_PAGAMENTO_POSICAO
        sql.Append("(TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA - ISNULL(SUM(TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0)) AS VL_SALDO ")

        ' The inner joins keep only parcels that have both a title header and a matching supplier
        ' row in TBL_ENTIDADES.
        sql.Append("FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ")
        sql.Append("INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR WITH (NOLOCK) ON TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO ")
        sql.Append("INNER JOIN TBL_ENTIDADES WITH (NOLOCK) ON TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR = TBL_ENTIDADES.CD_ENTIDADE ")

        ' The left join keeps parcels that have no payments. Matching on both launch and parcel
        ' number ties each payment to one parcel.
        sql.Append("LEFT OUTER JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WITH (NOLOCK) ON TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO ")
        sql.Append("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA ")

        '*** SE A DATA DE POSIÇÃO FOI INFORMADA, CONSIDERA SOMENTE AS BAIXAS ATÉ A DATA DE POSIÇÃO NO JOIN COM AS BAIXAS A PAGAR
        If dataPosicao <> "" Then
            ' The date limit sits in the ON clause, so later payments are simply not joined and do
            ' not enter the sums.
            sql.Append(String.Format("AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.DT_PAGAMENTO <= {0} ", FormatStandardDateTime(dataPosicao)))
        End If

        ' filtroTela is inserted verbatim and must name columns of the tables joined here.
        sql.Append(String.Format("WHERE {0} ", filtroTela))

        '*** CONSIDERA SOMENTE AS BAIXAS ATÉ A DATA DE POSIÇÃO NO WHERE
        sql.Append(String.Format("AND (TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.DT_PAGAMENTO  <= {0} OR ISNULL(( SELECT SUM(TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO) AS VL_PAGAMENTO ", FormatStandardDateTime(dataPosicao)))
        ' Together with the line above, a row passes when its joined payment is dated on or before
        ' the position date, or when the correlated sum of payments up to that date is zero. A
        ' parcel with no payments joins NULLs, so the date comparison is not true and the row is
        ' kept by the zero-sum branch.
        sql.Append("FROM TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WITH (NOLOCK) WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO ")
        sql.Append(String.Format("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.DT_PAGAMENTO <= {0} ), 0) = 0) ", FormatStandardDateTime(dataPosicao)))

        ' Every selected column that is not aggregated appears in this list. A new column added to
        ' the SELECT must be added here too.
        sql.Append("GROUP BY TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO, TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA, TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL, TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR, TBL_ENTIDADES.CD_REGIAO,  ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.DS_REFERENTE, TBL_FINANCEIRO_TITULOS_APAGAR.NR_DOCUMENTO, TBL_FINANCEIRO_TITULOS_APAGAR.NR_PARCELAS, TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO, TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO")

        ' Index 1 drops fully settled parcels. For example, 1000 minus 1000 paid is 0, so that
        ' parcel is excluded.
        If cmbTitulosSaldoZerado.SelectedIndex = 1 Then
            '*** EXIBIR SOMENTE TITULOS COM SALDO DIFERENTE DE ZERO
            sql.Append(" HAVING (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA - ISNULL(SUM(TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0)) <> 0 ")
        End If

        Return sql.ToString

    End Function
    ''' <summary>
    ''' Builds the receivable counterpart of the payable SELECT, one row per receivable parcel.
    ''' Entities are joined on CD_CLIENTE, and it adds seller, interest and discount columns, giving
    ''' 20 columns in order for any INSERT that uses it.
    ''' </summary>
    Private Function montaSqlInserRelPosicaoCr(filtroTela As String, dataPosicao As String) As String

        Dim sql As New StringBuilder

        sql.Append("SELECT ")
        sql.Append(String.Format("{0} AS CD_USUARIO, ", Variaveis.Codigo_Usuario))
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, ")
        ' CD_VENDEDOR is also listed in the GROUP BY below, as every non-aggregated column must
        ' be.
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.CD_VENDEDOR, ")
        sql.Append("TBL_ENTIDADES.CD_REGIAO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, ")

        '*** Filtra a data de posição
        If Not String.IsNullOrEmpty(dataPosicao) Then
            sql.Append(String.Format(" {0} AS DT_POSICAO, ", FormatStandardDateTime(dataPosicao)))
        Else
            sql.Append(" '' AS DT_POSICAO, ")
        End If

        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.DS_REFERENTE, ")
        sql.Append("'CR' AS DS_ORIGEM, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.NR_PARCELAS, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA, ")
        ' Interest and discount are summed over the same joined payments but are not used in
        ' VL_SALDO.
        sql.Append("ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_JURO), 0) AS VL_JURO, ")
        sql.Append("ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_DESCONTO), 0) AS VL_DESCONTO, ")
        ' The balance subtracts only VL_PAGAMENTO. For example, a 1000 parcel with one 400 payment
        ' carrying 20 interest shows 400 received and 600 balance.
        sql.Append("ISNULL(SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0) AS VL_RECEBIMENTO_POSICAO, ")

        '*** VL_SALDO DO VALOR DA PARCELA - A TOTALIZAÇÃO DOS VALORES DE VL_RECEBIMENTO_POSICAO
        sql.Append("(TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA - ISNULL(SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0)) AS VL_SALDO ")

        ' Parcels without a header or a client entity row are dropped by the inner joins. The left
        ' join keeps parcels that have no payments.
        sql.Append("FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WITH (NOLOCK) INNER JOIN ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER WITH (NOLOCK) ON ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO INNER JOIN ")
        sql.Append("TBL_ENTIDADES WITH (NOLOCK) ON TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE LEFT OUTER JOIN ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WITH (NOLOCK) ON ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO AND ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA ")

        '*** SE A DATA DE POSIÇÃO FOI INFORMADA, CONSIDERA SOMENTE AS BAIXAS ATÉ A DATA DE POSIÇÃO NO JOIN COM AS BAIXAS A RECEBER
        If dataPosicao <> "" Then
            ' Receipts dated after the position date are left out of the join and so out of every
            ' sum.
            sql.Append(String.Format("AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO <= {0} ", FormatStandardDateTime(dataPosicao)))
        End If

        ' The caller must pass a filter written for the receivable tables, since the payable
        ' filter names TBL_FINANCEIRO_TITULOS_APAGAR columns.
        sql.Append(String.Format("WHERE {0} ", filtroTela))

        '*** CONSIDERA SOMENTE AS BAIXAS ATÉ A DATA DE POSIÇÃO NO WHERE
        sql.Append(String.Format("AND (TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO  <= {0} OR ", FormatStandardDateTime(dataPosicao)))
        ' The correlated subquery sums a parcel's receipts up to the position date. A zero or NULL
        ' total keeps parcels whose joined receipt columns are NULL.
        sql.Append("ISNULL(( SELECT SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO) AS VL_RECEBIMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WITH (NOLOCK) ")
        sql.Append("WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO AND ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA ")
        sql.Append(String.Format("AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO <= {0} ), 0) = 0) ", FormatStandardDateTime(dataPosicao)))

        ' The grouping keys match the non-aggregated SELECT columns one for one.
        sql.Append("GROUP BY ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO, TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL, TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, TBL_FINANCEIRO_TITULOS_ARECEBER.CD_VENDEDOR, TBL_ENTIDADES.CD_REGIAO, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER.DS_REFERENTE, TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, TBL_FINANCEIRO_TITULOS_ARECEBER.NR_PARCELAS, ")
        sql.Append("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA, TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO, TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO")

        ' Index 1 keeps only parcels whose value minus summed payments is not zero.
        If cmbTitulosSaldoZerado.SelectedIndex = 1 Then
            '*** EXIBIR SOMENTE TITULOS COM SALDO DIFERENTE DE ZERO
            sql.Append(" HAVING (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA - ISNULL(SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0)) <> 0 ")
        End If

        Return sql.ToString

    End Function

End Class
