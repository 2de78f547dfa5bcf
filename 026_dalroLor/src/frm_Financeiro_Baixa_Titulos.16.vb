' Searches receivable titles and received cheques for the current company and shows them in
' dgv_Contas_AReceber. Contas_AReceber first checks the user's permission and the form's fields.
' It then turns the filter controls into a SQL WHERE clause and picks one of six SELECT
' statements, chosen by whether an interest or fine percentage was typed and by whether titles,
' cheques or both are wanted. The result is bound through Ds_Contas_AReceber and
' Bs_Contas_AReceber, and the user's rows in TMP_FINANCEIRO_TITULOS_ABAIXAR are then rebuilt from
' both views. Two private helpers validate every numeric text pasted into the SQL, throwing
' FormatException, which the method's Catch passes to Trata_Erros.
Imports System.Reflection
Imports ADODB
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits Form

#Region "CONTAS A RECEBER"

    ''' <summary>
    ''' Runs one full search and rereads every filter control each time, so calling it again repeats
    ''' the search with the current values. It exits without touching the grid when the user lacks
    ''' permission, when a field is still flagged on the error provider, or when
    ''' ValidarCamposFiltroBusca rejects the filters. On a successful run it replaces
    ''' Ds_Contas_AReceber, Filtro_Cobranca, the selection-total labels and the user's temporary
    ''' rows.
    ''' </summary>
    Public Sub Contas_AReceber()
        ' Every failure inside lands in the single Catch at the end and stops the search at that
        ' point. This includes the FormatException raised by Valor_Numerico_Sql and the conversion
        ' errors from CDate or CDbl on malformed text.
        Try

            ' DoEvents lets the status bar repaint before the database lookup blocks the UI
            ' thread; the same pair appears before each slow step below.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()

            ' Reads the X_PESQUISA_TITULOS_CR column of the current user's TBL_USUARIOS row
            ' through Busca_Campo_Tabela and converts it with CBool. A value that converts to
            ' False ends the method with a warning before any filter is read.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Receber!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Sets an empty error message on the currency, write-off account, history and
            ' receipt-date fields, none of which is read by the filter built below. This happens
            ' before the Verifica_ErrorProvider check further down, so a mark left on these fields
            ' does not block the search.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "", ErrorIconAlignment.MiddleLeft)

            ' When ValidarCamposFiltroBusca returns False, the whole search is skipped and the
            ' Else branch at the end asks for at least one filter.
            If ValidarCamposFiltroBusca() Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
                Application.DoEvents()

                'Valor Multa e Juros Retornado da Scalar
                lbl_VlJuros_Selecionado.Text = 0
                ' The totals for selected rows are zeroed because the new result set starts with
                ' every row unmarked: each SELECT below returns the constant 0 as X_BAIXAR.
                lbl_VlMulta_Selecionado.Text = 0
                lbl_VlSaldo_Selecionado.Text = 0
                lbl_VlSaldo_Total_Selecionado.Text = 0
                lbl_VlBaixado.Text = 0

                ' Formata_Campos runs here, before the error check and before the filters are read
                ' into SQL, and once more after the grid is bound.
                Formata_Campos()

                ' Any control still flagged on the shared ErrorProvider blocks the search, and
                ' Seta_Foco_Erro moves focus to a flagged control so it can be corrected.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                ' The interest base date feeds every DATEDIFF below. When it is blank or not a
                ' date it is filled from the server clock, so the CDate calls in the queries
                ' receive a valid value.
                If Not IsDate(txt_DtBase_Juros.Text) Then
                    txt_DtBase_Juros.Text = Busca_DataHora_Servidor(1)
                End If

                ' Every later filter is appended with a leading AND, so this base clause must stay
                ' non-empty. Rows with CD_LANCAMENTO of 0 or less are never returned, whatever
                ' else is filtered.
                Dim Sql As String = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0)" 'Remover Títulos que são Boleto Agrupado

                ' Sql_NSU receives a copy of Sql once the common filters are built, then gains the
                ' launch-date and NSU clauses. Only the titles view is queried with it; the cheque
                ' view and both temporary-table inserts use Sql.
                Dim Sql_NSU As String = String.Empty

                'Status
                'A vencer
                If X_AVencer.Checked = True Then
                    ' The status radio buttons compare DT_VENCIMENTO with the server date,
                    ' formatted yyyy-MM-dd so the time is dropped. Only the first checked button
                    ' in this chain applies, and when none is checked no status clause is added.
                    Sql = Sql & " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
                    'Vencidos
                ElseIf X_Vencidos.Checked = True Then
                    ' Overdue means due strictly before the server date, so a title due today
                    ' falls under the previous branch, not this one.
                    Sql = Sql & " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102))  AND VL_SALDO > 0"
                    'Livre
                ElseIf X_EmAberto.Checked = True Then
                    ' The two date conditions together cover every non-null due date, so this
                    ' option keeps every title with a positive balance and a DT_VENCIMENTO set. A
                    ' null due date makes both comparisons unknown and the row is excluded.
                    Sql = Sql & " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO > CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
                    'Baixados
                ElseIf X_Baixados.Checked = True Then
                    ' Settled titles are those with a zero balance, with no date condition. For
                    ' this option the value-range filter below switches to VL_PARCELA, since
                    ' VL_SALDO would always be 0.
                    Sql = Sql & " AND (VL_SALDO = 0)"
                End If

                ' Index 0 adds no clause, so every situation is listed; indexes 1 to 14 and 16 to
                ' 17 each require one flag to be 1. The mapping follows the item order of
                ' cmb_Situacao_Filtro, so reordering its items changes which flag each index
                ' filters.
                Select Case cmb_Situacao_Filtro.SelectedIndex
                    Case 1 'Descontado
                        Sql = Sql & " AND X_DESCONTADO = 1"
                    Case 2 'Endosso
                        Sql = Sql & " AND X_ENDOSSO    = 1"
                    Case 3 'Sem Lucro
                        Sql = Sql & " AND X_SEM_LUCRO  = 1"
                    Case 4 'Cartório
                        Sql = Sql & " AND X_CARTORIO   = 1"
                    Case 5 'Protestado
                        Sql = Sql & " AND X_PROTESTADO = 1"
                    Case 6 'SPC
                        Sql = Sql & " AND X_SPC = 1"
                    Case 7 'Serasa
                        Sql = Sql & " AND X_SERASA = 1"
                    Case 8 'Sustado
                        Sql = Sql & " AND X_SUSTADO = 1"
                    Case 9 'Cancelado
                        Sql = Sql & " AND X_CANCELADO = 1"
                    Case 10 'Cheque Devolvido
                        Sql = Sql & " AND X_CHEQUE_DEVOLVIDO = 1"
                    Case 11 'Baixado
                        Sql = Sql & " AND X_BAIXADO = 1"
                    Case 12 'Procedimento de Cobrança
                        Sql = Sql & " AND X_PROCEDIMENTO_COBRANCA = 1"
                    Case 13 'Primeira Carta
                        Sql = Sql & " AND X_PRIMEIRA_CARTA = 1"
                    Case 14 'Segunda Carta
                        Sql = Sql & " AND X_SEGUNDA_CARTA = 1"
                    Case 15 'Em Aberto
                        ' A title counts as open here only when none of these fourteen flags is
                        ' set; X_BAIXADO and X_LIQUIDACAO_DESCONTO are not among them. A new
                        ' situation flag stays included in this option unless a matching "= 0"
                        ' term is added here.
                        Sql = Sql & " AND X_PROCEDIMENTO_COBRANCA = 0 " & " AND X_EM_EXECUCAO = 0" & " AND X_CANCELADO = 0" & " AND X_CHEQUE_DEVOLVIDO = 0" &
                                    " AND X_SPC = 0" & " AND X_SERASA = 0" & " AND X_DESCONTADO = 0" & " AND X_ENDOSSO = 0" & " AND X_SEM_LUCRO = 0" &
                                    " AND X_CARTORIO = 0" & " AND X_SUSTADO = 0" & " AND X_PROTESTADO = 0" & " AND X_PRIMEIRA_CARTA = 0" &
                                    " AND X_SEGUNDA_CARTA = 0"

                    Case 16 'EM Execução
                        Sql = Sql & " AND X_EM_EXECUCAO = 1"
                    Case 17 'Liquidação Desconto
                        Sql = Sql & " AND X_LIQUIDACAO_DESCONTO = 1"
                End Select

                ' Each date range is switched on by its final date alone, but the initial date is
                ' also passed to CDate. A valid final date with an empty or invalid initial date
                ' therefore raises a conversion error that the Catch reports. Both ends are
                ' inclusive.
                If IsDate(txt_DtFinal.Text) Then
                    Sql = Sql & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' Emission-date range, with the same rule: enabled by the final date, and the
                ' initial date must also be a valid date.
                If IsDate(txt_DtEmissao_Final.Text) Then
                    Sql = Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' Payment-date range, built the same way as the two ranges above.
                If IsDate(txt_DtBaixa_Final.Text) Then
                    Sql = Sql & " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtBaixa_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtBaixa_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' The value range applies only when the final value converts to more than 0. CDbl
                ' produces a number whose string form follows the current culture, and Replace
                ' swaps a decimal comma for the dot SQL expects. Under a comma-decimal culture,
                ' the text 10,5 converts to 10.5, prints back as 10,5 and is written into the SQL
                ' as 10.5.
                If X_Baixados.Checked = True Then
                    If CDbl(txt_VlFinal.Text) > 0 Then
                        Sql = Sql & " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                    End If
                Else
                    If CDbl(txt_VlFinal.Text) > 0 Then
                        Sql = Sql & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                    End If
                End If

                ' Document numbers are compared as quoted text, with any single quote doubled so
                ' it stays inside the literal. Text comparison goes character by character, so the
                ' range '1' to '2' also matches '15' and '100'. A blank initial value is used as
                ' the empty string.
                If Trim(txt_NrDocumento_Final.Text) <> "" Then
                    Sql = Sql & " AND (NR_DOCUMENTO BETWEEN '" & Replace(txt_NrDocumento_Inicial.Text, "'", "''") & "' AND '" & Replace(txt_NrDocumento_Final.Text, "'", "''") & "')"
                End If

                If Trim(txt_Nosso_Numero_Final.Text) <> "" Then
                    ' NR_NOSSO_NUMERO is compared numerically, so both ends go through
                    ' Valor_Numerico_Sql. It throws for anything that is not an optionally signed
                    ' integer, including a blank initial field.
                    Sql = Sql & " AND (NR_NOSSO_NUMERO BETWEEN " & Valor_Numerico_Sql(txt_Nosso_Numero_Inicial.Text) & " AND " & Valor_Numerico_Sql(txt_Nosso_Numero_Final.Text) & ")"
                End If

                If Trim(txtNrNfseFinal.Text) <> "" Then
                    ' The NR_NUMERO_NFSE range follows the same numeric rule as the range above.
                    Sql = Sql & " AND (NR_NUMERO_NFSE BETWEEN " & Valor_Numerico_Sql(txtNrNfseInicial.Text) & " AND " & Valor_Numerico_Sql(txtNrNfseFinal.Text) & ")"
                End If

                ' The company filter is always added, so results never mix companies, whichever
                ' other filters are filled.
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                ' Filter fields accept several codes separated by semicolons, and
                ' Lista_Numerica_Sql expands them into an OR chain inside these parentheses. For
                ' example, 1;3 in txt_Filial becomes (CD_FILIAL = 1 OR CD_FILIAL = 3). The
                ' customer, account, group, payment-form, portfolio and agreement fields below
                ' work the same way.
                If Trim(txt_Filial.Text) <> "" Then
                    Sql = Sql & " AND (CD_FILIAL = " & Lista_Numerica_Sql(txt_Filial.Text, "CD_FILIAL") & ")"
                End If

                If Trim(txt_Entidade.Text) <> "" Then
                    Sql = Sql & " AND (CD_CLIENTE = " & Lista_Numerica_Sql(txt_Entidade.Text, "CD_CLIENTE") & ")"
                End If

                If Trim(txt_Conta_Corrente.Text) <> "" Then
                    Sql = Sql & " AND (CD_CONTA_CORRENTE = " & Lista_Numerica_Sql(txt_Conta_Corrente.Text, "CD_CONTA_CORRENTE") & ")"
                End If

                If Trim(txt_Grupo.Text) <> "" Then
                    Sql = Sql & " AND (CD_GRUPO = " & Lista_Numerica_Sql(txt_Grupo.Text, "CD_GRUPO") & ")"
                End If

                If Trim(txt_FrPagto.Text) <> "" Then
                    Sql = Sql & " AND (CD_FORMA_PAGAMENTO = " & Lista_Numerica_Sql(txt_FrPagto.Text, "CD_FORMA_PAGAMENTO") & ")"
                End If

                If Trim(txt_Carteira.Text) <> "" Then
                    Sql = Sql & " AND (CD_CARTEIRA = " & Lista_Numerica_Sql(txt_Carteira.Text, "CD_CARTEIRA") & ")"
                End If

                ' CD_CARTEIRA_PARCELA is filtered separately from CD_CARTEIRA. The select lists
                ' show DS_ABREVIACAO_CARTEIRA_PARCELA instead of the portfolio abbreviation
                ' whenever CD_CARTEIRA_PARCELA is not null.
                If Trim(txtCarteiraParcela.Text) <> String.Empty Then
                    Sql = Sql & " AND (CD_CARTEIRA_PARCELA = " & Lista_Numerica_Sql(txtCarteiraParcela.Text, "CD_CARTEIRA_PARCELA") & ")"
                End If

                If Trim(txt_Convenio.Text) <> "" Then
                    Sql = Sql & " AND (CD_CONVENIO = " & Lista_Numerica_Sql(txt_Convenio.Text, "CD_CONVENIO") & ")"
                End If

                ' txt_Convenio_Empresa filters the CD_CONVENIO_LANCAMENTO column, while
                ' txt_Convenio above filters CD_CONVENIO.
                If Trim(txt_Convenio_Empresa.Text) <> "" Then
                    Sql = Sql & " AND (CD_CONVENIO_LANCAMENTO = " & Lista_Numerica_Sql(txt_Convenio_Empresa.Text, "CD_CONVENIO_LANCAMENTO") & ")"
                End If

                ' From here the two clauses diverge: Sql holds every filter shared by both views,
                ' and Sql_NSU adds the ones applied only to the titles view.
                Sql_NSU = Sql

                ' The launch-date range goes only into Sql_NSU. Cheque rows in the combined search
                ' get NULL AS DT_LANCAMENTO and are not limited by this range.
                If IsDate(txtDtLancamentoFinal.Text) Then
                    Sql_NSU = Sql_NSU & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txtDtLancamentoInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txtDtLancamentoFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' A blank initial NSU is replaced by the final one and written back to the
                ' textbox, so a single value searches exactly that NSU. For example, final 123
                ' with a blank initial gives DS_NSU BETWEEN 123 AND 123. A non-blank final NSU
                ' also drops the cheque UNION in both combined queries below.
                If txtNumeroNSUFinal.Text <> String.Empty Then
                    txtNumeroNSUInicial.Text = If(txtNumeroNSUInicial.Text = String.Empty, txtNumeroNSUFinal.Text, txtNumeroNSUInicial.Text)

                    ' Both NSU ends pass through Valor_Numerico_Sql, so they must be plain
                    ' integers and are compared as numbers.
                    Sql_NSU &= String.Format(" AND (DS_NSU BETWEEN {0} AND {1})", Valor_Numerico_Sql(txtNumeroNSUInicial.Text), Valor_Numerico_Sql(txtNumeroNSUFinal.Text))

                End If

                ' Filtro_Cobranca is a class-level field. It receives the common clause without
                ' the launch-date and NSU conditions.
                Filtro_Cobranca = Sql

                ' The return value is discarded: the call only checks that the tolerance-days text
                ' is an optionally signed integer and throws otherwise. That text is then pasted
                ' unchanged into every DATEDIFF expression below.
                Valor_Numerico_Sql(txt_NrDias_Tolerancia.Text)

                Dim Rst As New Recordset
                Dim Sql_Pesquisa As String = ""

                ' Loading_Inicia here and Loading_Fim after the column-visibility checks bracket
                ' the query and the grid binding.
                Loading_Inicia(False)

                ' The old DataSet is cleared and replaced with a new empty one, so the query below
                ' fills a fresh table. The binding source is pointed at this new instance further
                ' down.
                Ds_Contas_AReceber.Clear()
                Ds_Contas_AReceber = Nothing
                Ds_Contas_AReceber = New DataSet

                ' There are two families of queries. With a positive interest or fine percentage,
                ' overdue charges are computed in SQL; otherwise the stored
                ' VL_JUROS_CALCULADO_BAIXA_TITULOS and VL_MULTA_CALCULADO_BAIXA_TITULOS are shown
                ' as they are. A blank percentage makes CDbl throw. Within each family, X_Ambos,
                ' X_Titulos_AReceber or X_Cheques chooses the views; when none is checked,
                ' Sql_Pesquisa stays empty.
                If CDbl(txt_PrJuros_Mensal.Text) > 0 Or CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                    ' The combined search queries titles from the titles view with Sql_NSU, then
                    ' appends cheques from the cheque view with Sql using UNION. UNION matches
                    ' columns by position and takes names from the first SELECT, so both SELECTs
                    ' must keep the same column count and order. UNION also drops rows that are
                    ' identical in every column.
                    If X_Ambos.Checked = True Then

                        ' Let d = DATEDIFF(DAY, DT_VENCIMENTO + tolerance days, base date); adding
                        ' an integer to a datetime adds days. When d > 0, interest is (monthly % /
                        ' 30) × d × VL_SALDO / 100 and the fine is a flat % × VL_SALDO / 100, both
                        ' cast to 2 decimals, plus the stored calculated values. Example: 3%
                        ' interest, 2% fine, d = 10 and VL_SALDO 1000 give 10.00 and 20.00.
                        ' VL_SALDO_JUROS is then 10.00 + 20.00 + 1000 = 1030.00, without the
                        ' stored values.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2))  + VL_JUROS_CALCULADO_BAIXA_TITULOS ELSE 0 + VL_JUROS_CALCULADO_BAIXA_TITULOS END AS VL_JUROS_MENSAL, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) +  VL_MULTA_CALCULADO_BAIXA_TITULOS ELSE 0 +  VL_MULTA_CALCULADO_BAIXA_TITULOS END AS VL_MULTA_MENSAL, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_PAGAMENTO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0) " _
                            & "- ISNULL(VL_OUTRAS_DEDUCOES_CR, 0) " _
                            & "+ ISNULL(VL_OUTROS_ACRESCIMOS_CR, 0) " _
                            & "+ ISNULL(VL_MULTA, 0)" _
                        & ") " _
                        & "AS VL_RECEBIDO, " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 " _
                        & " THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) " _
                        & "+ (((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) " _
                        & "AS DECIMAL(18,2)) " _
                        & "ELSE " _
                            & "VL_SALDO " _
                        & "END AS VL_SALDO_JUROS, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & "WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & " WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "CD_ID_BAIXA,     " _
                        & " CD_NOTA_EMITIDA,     " _
                        & " DS_CODIGO_BARRA_LINHA_DIGITAVEL,      " _
                        & " VL_OUTROS_ACRESCIMOS_CR,      " _
                        & "VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, VL_MULTA, VL_ACRESCIMO, " _
                        & "0 AS DS_NSU      " _
                        & "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS  " _
                        & "WHERE (" & Sql_NSU & ")"

                        ' A given NSU range leaves the cheque part out, so the combined option
                        ' then returns titles only; the cheque SELECT itself has no NSU condition.
                        If txtNumeroNSUFinal.Text = String.Empty Then
                            ' Cheque rows get 0 for the stored calculated charges, NULL for
                            ' DT_LANCAMENTO, and 0 or '' for the title-only columns at the end,
                            ' which keeps every position aligned with the first SELECT. Their
                            ' VL_RECEBIDO is received value plus interest minus discount only.
                            ' Charges follow the same d-based formulas, without stored values.
                            Sql_Pesquisa &= "UNION " _
                        & "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "0 AS VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "0 AS VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_JUROS_MENSAL, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END AS VL_MULTA_MENSAL, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "NULL AS DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_RECEBIDO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0)" _
                        & ") " _
                        & "AS VL_RECEBIDO, " _
                        & "" _
                        & "                                                                 VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 " _
                        & " THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) " _
                        & "+ (((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) " _
                        & "AS DECIMAL(18,2)) " _
                        & "ELSE " _
                            & "VL_SALDO " _
                        & "END AS VL_SALDO_JUROS, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & "WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & "  WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "0 AS CD_ID_BAIXA, " _
                        & "0 AS CD_NOTA_EMITIDA, " _
                        & "'' AS DS_CODIGO_BARRA_LINHA_DIGITAVEL, " _
                        & "0 AS VL_OUTROS_ACRESCIMOS_CR, " _
                        & "0 AS VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "0 AS VL_MULTA, " _
                        & "0 AS VL_ACRESCIMO, " _
                        & "0 AS DS_NSU " _
                        & "FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA " _
                        & "WHERE (" & Sql & ")"
                        End If

                    ElseIf X_Titulos_AReceber.Checked = True Then

                        ' Titles only, filtered by Sql_NSU, so the launch-date and NSU filters
                        ' apply. Charges use the same formulas as the combined query. Here
                        ' VL_RECEBIDO starts from the view's VL_RECEBIDO column, while the
                        ' combined query starts from VL_PAGAMENTO.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) + VL_JUROS_CALCULADO_BAIXA_TITULOS ELSE 0 + VL_JUROS_CALCULADO_BAIXA_TITULOS END AS VL_JUROS_MENSAL, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) + VL_MULTA_CALCULADO_BAIXA_TITULOS ELSE 0 + VL_MULTA_CALCULADO_BAIXA_TITULOS END AS VL_MULTA_MENSAL, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_RECEBIDO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0) " _
                            & "- ISNULL(VL_OUTRAS_DEDUCOES_CR, 0) " _
                            & "+ ISNULL(VL_OUTROS_ACRESCIMOS_CR, 0) " _
                            & "+ ISNULL(VL_MULTA, 0)" _
                        & ") " _
                        & "AS VL_RECEBIDO, " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 " _
                        & " THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) " _
                        & "+ (((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) " _
                        & "AS DECIMAL(18,2)) " _
                        & "ELSE " _
                            & "VL_SALDO " _
                        & "END AS VL_SALDO_JUROS, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & "WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & "  WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "CD_ID_BAIXA, " _
                        & "CD_NOTA_EMITIDA, " _
                        & "DS_CODIGO_BARRA_LINHA_DIGITAVEL, " _
                        & "VL_OUTROS_ACRESCIMOS_CR, " _
                        & "VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "VL_MULTA, " _
                        & "VL_ACRESCIMO, " _
                        & "0 AS DS_NSU " _
                        & "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS  " _
                        & "WHERE (" & Sql_NSU & ")"

                    ElseIf X_Cheques.Checked = True Then

                        ' Cheques only, filtered by Sql. This list omits DT_LANCAMENTO,
                        ' CD_NOTA_EMITIDA, DS_CODIGO_BARRA_LINHA_DIGITAVEL, VL_ACRESCIMO and
                        ' DS_NSU, which the title queries return. Its DS_SITUACAO CASE has no PC
                        ' or SC branch, so a cheque flagged only with X_PRIMEIRA_CARTA or
                        ' X_SEGUNDA_CARTA gets NULL.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "0 AS VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "0 AS VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & " NR_NOSSO_NUMERO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 " _
                        & "THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) " _
                        & "ELSE 0 END AS VL_JUROS_MENSAL, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) " _
                        & "ELSE 0 END AS VL_MULTA_MENSAL, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(ISNULL(VL_RECEBIDO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0)) AS VL_RECEBIDO, " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 " _
                        & " THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) " _
                        & "+ (((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) AS DECIMAL(18,2)) " _
                        & "ELSE VL_SALDO " _
                        & "END AS VL_SALDO_JUROS, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & "WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & " WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "0 AS CD_ID_BAIXA, " _
                        & "0 AS VL_OUTROS_ACRESCIMOS_CR, " _
                        & "0 AS VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "0 AS VL_MULTA " _
                        & "FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA " _
                        & "WHERE (" & Sql & ")"

                    End If

                Else

                    ' With no percentage, nothing is computed: VL_JUROS_MENSAL and VL_MULTA_MENSAL
                    ' are the stored calculated values. VL_SALDO_JUROS is stored interest + stored
                    ' fine + VL_SALDO, for example 5.00 + 2.00 + 1000 = 1007.00.
                    If X_Ambos.Checked = True Then

                        ' In this family the DS_SITUACAO CASE checks X_EM_EXECUCAO right after
                        ' X_CARTORIO, while the computed-charge family checks it after
                        ' X_PROCEDIMENTO_COBRANCA. CASE returns the first true branch, so a title
                        ' with both X_PROTESTADO and X_EM_EXECUCAO shows EXEC here and PT there.
                        ' VL_SALDO_JUROS sits near the end of this list, and the UNION below
                        ' mirrors that position.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & " VL_JUROS_CALCULADO_BAIXA_TITULOS AS VL_JUROS_MENSAL, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS AS VL_MULTA_MENSAL, " _
                        & "VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_PAGAMENTO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0) " _
                            & "- ISNULL(VL_OUTRAS_DEDUCOES_CR, 0) " _
                            & "+ ISNULL(VL_OUTROS_ACRESCIMOS_CR, 0) " _
                            & "+ ISNULL(VL_MULTA, 0)" _
                        & ") AS VL_RECEBIDO, " _
                        & "" _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & "  WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & "WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "CD_ID_BAIXA,     " _
                        & " CD_NOTA_EMITIDA,     " _
                        & " DS_CODIGO_BARRA_LINHA_DIGITAVEL,      " _
                        & " VL_OUTROS_ACRESCIMOS_CR,      " _
                        & "VL_OUTRAS_DEDUCOES_CR,      " _
                        & "DS_OBS_BAIXA, VL_MULTA, VL_ACRESCIMO, (VL_JUROS_CALCULADO_BAIXA_TITULOS + VL_MULTA_CALCULADO_BAIXA_TITULOS + VL_SALDO) AS VL_SALDO_JUROS, " _
                        & "0 AS DS_NSU      " _
                        & "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS  " _
                        & "WHERE (" & Sql_NSU & ")"

                        ' Same NSU rule as in the computed-charge family: an NSU range keeps
                        ' cheques out of the combined result.
                        If txtNumeroNSUFinal.Text = String.Empty Then

                            ' The cheque part puts plain VL_SALDO where the first SELECT has
                            ' VL_SALDO_JUROS. Because UNION takes names from the first SELECT,
                            ' cheque rows show a VL_SALDO_JUROS equal to their balance, and all
                            ' their charge columns are 0.
                            Sql_Pesquisa &= "UNION " _
                        & "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "0 AS VL_JUROS_MENSAL, " _
                        & "0 AS VL_MULTA_MENSAL, " _
                        & "0 AS VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & " 0 AS VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "NULL AS DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_RECEBIDO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0)" _
                        & ") AS VL_RECEBIDO, " _
                        & "" _
                        & "                                                                 VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & "  WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & "WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "0 AS CD_ID_BAIXA, " _
                        & "0 AS CD_NOTA_EMITIDA, " _
                        & "'' AS DS_CODIGO_BARRA_LINHA_DIGITAVEL, " _
                        & "0 AS VL_OUTROS_ACRESCIMOS_CR, " _
                        & "0 AS VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "0 AS VL_MULTA, " _
                        & "0 AS VL_ACRESCIMO, " _
                        & "VL_SALDO, " _
                        & "0 AS DS_NSU " _
                        & "FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA " _
                        & "WHERE (" & Sql & ")"
                        End If

                    ElseIf X_Titulos_AReceber.Checked = True Then

                        ' Titles only without percentages, filtered by Sql_NSU. Charges are the
                        ' stored calculated values, and VL_SALDO_JUROS is their sum with VL_SALDO.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & " VL_JUROS_CALCULADO_BAIXA_TITULOS AS VL_JUROS_MENSAL, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS AS VL_MULTA_MENSAL, " _
                        & "VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "DT_LANCAMENTO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(" _
                            & "ISNULL(VL_PAGAMENTO, 0) " _
                            & "+ ISNULL(VL_JURO, 0) " _
                            & "- ISNULL(VL_DESCONTO, 0) " _
                            & "- ISNULL(VL_OUTRAS_DEDUCOES_CR, 0) " _
                            & "+ ISNULL(VL_OUTROS_ACRESCIMOS_CR, 0) " _
                            & "+ ISNULL(VL_MULTA, 0)" _
                        & ") AS VL_RECEBIDO, " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & " WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & "WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " _
                        & "WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " _
                        & "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "CD_ID_BAIXA, " _
                        & "CD_NOTA_EMITIDA, " _
                        & "DS_CODIGO_BARRA_LINHA_DIGITAVEL, " _
                        & "VL_OUTROS_ACRESCIMOS_CR, " _
                        & "VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "VL_MULTA, " _
                        & "VL_ACRESCIMO, " _
                        & "(VL_JUROS_CALCULADO_BAIXA_TITULOS + VL_MULTA_CALCULADO_BAIXA_TITULOS + VL_SALDO) AS VL_SALDO_JUROS, " _
                        & "0 AS DS_NSU " _
                        & "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS  " _
                        & "WHERE (" & Sql_NSU & ")"

                    ElseIf X_Cheques.Checked = True Then

                        ' Cheques only without percentages. All charge columns are 0, and the
                        ' select list lacks the same title-only columns as the other cheque-only
                        ' query. Its DS_SITUACAO CASE also has no PC or SC branch.
                        Sql_Pesquisa = "SELECT 0 AS X_BAIXAR, " _
                        & "CD_LANCAMENTO, " _
                        & "DS_REFERENTE, " _
                        & "CD_FILIAL, " _
                        & "CD_EMPRESA, " _
                        & "CD_ITEM, " _
                        & "CD_CONVENIO, " _
                        & "CD_CONVENIO_LANCAMENTO, " _
                        & "PR_DESCONTO_CONVENIO_ENTIDADE, " _
                        & "CD_MOEDA, " _
                        & "DS_CARTEIRA, " _
                        & "DS_CARTEIRA_PARCELA, " _
                        & "X_AUTORIZADO_EXTENSO, " _
                        & "DS_PORTADOR, " _
                        & "DS_FANTASIA, " _
                        & "VL_COTACAO, " _
                        & "0 AS VL_JUROS_MENSAL, " _
                        & "0 AS VL_MULTA_MENSAL, " _
                        & "0 AS VL_JUROS_CALCULADO_BAIXA_TITULOS, " _
                        & "0 AS VL_MULTA_CALCULADO_BAIXA_TITULOS, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_ATRASO, " _
                        & "CASE WHEN CD_CARTEIRA_PARCELA IS NULL THEN DS_ABREVIACAO_CARTEIRA ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " _
                        & "CD_NOTA_FATURAMENTO, " _
                        & "CD_CONTA_CORRENTE, " _
                        & "CD_CARTEIRA, " _
                        & "CD_FORMA_PAGAMENTO, " _
                        & "DS_FORMA_PAGAMENTO, " _
                        & "CD_PORTADOR, " _
                        & "DT_PAGAMENTO, " _
                        & "DT_EMISSAO, " _
                        & "NR_DOCUMENTO, " _
                        & "DS_ESPECIE, " _
                        & "NR_PARCELAS, " _
                        & "NR_PARCELA, " _
                        & "DT_VENCIMENTO, " _
                        & "VL_PARCELA, " _
                        & "CD_CLIENTE, " _
                        & "DS_CLIENTE, " _
                        & "(ISNULL(VL_RECEBIDO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0)) AS VL_RECEBIDO, " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "VL_SALDO, " _
                        & "X_MOVIMENTA_LIMITE_CREDITO, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D' " _
                        & "WHEN X_ENDOSSO = 1 THEN 'E' " _
                        & "WHEN X_SEM_LUCRO = 1 THEN 'LP' " _
                        & "WHEN X_CARTORIO = 1 THEN 'CT' " _
                        & "WHEN X_PROTESTADO = 1 THEN 'PT' " _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " _
                        & " WHEN X_SPC = 1 THEN 'SP' " _
                        & "WHEN X_SERASA = 1 THEN 'SR' " _
                        & "WHEN X_SUSTADO = 1 THEN 'SD' " _
                        & "WHEN X_BAIXADO = 1 THEN 'BX' " _
                        & "WHEN X_CANCELADO = 1 THEN 'CD' " _
                        & "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " _
                        & "WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END AS DS_SITUACAO, " _
                        & "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " _
                        & "X_CHEQUE, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS, " _
                        & "0 AS CD_ID_BAIXA, " _
                        & "0 AS VL_OUTROS_ACRESCIMOS_CR, " _
                        & "0 AS VL_OUTRAS_DEDUCOES_CR, " _
                        & "DS_OBS_BAIXA, " _
                        & "0 AS VL_MULTA " _
                        & "FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA " _
                        & "WHERE (" & Sql & ")"

                    End If

                End If

                ' Set_Data_Pesquisa receives the chosen statement, the fresh DataSet and a table
                ' name. The DataMember below looks the table up by that same name, even for the
                ' cheque-only options, so the two names must match.
                Set_Data_Pesquisa(Sql_Pesquisa, Ds_Contas_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS", 0)

                ' One binding source feeds both the navigator and the grid, so moving the position
                ' in one moves the other.
                Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
                Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS").TableName

                nav_Bar.BindingSource = Bs_Contas_AReceber
                dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber

                ' Applied after every binding, so each column keeps a width floor of 10 whatever
                ' the result.
                For Each column As DataGridViewColumn In dgv_Contas_AReceber.Columns
                    column.MinimumWidth = 10
                Next

                dgv_Contas_AReceber.SummaryRowVisible = False

                ' A positive interest percentage always shows the interest column. At 0% the rows
                ' are scanned and the column shows only if some row has a stored
                ' VL_JUROS_CALCULADO_BAIXA_TITULOS above 0; the scan stops at the first hit.
                ' Example: 0% typed and one row holding 5.00 of stored interest keeps the column
                ' visible.
                If CDbl(txt_PrJuros_Mensal.Text) > 0 Then
                    dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = True
                Else
                    'Se percentual for igual a zero, verificar se algum lançamento da primeira grid possuí juros
                    Dim X_Juros As Boolean = False
                    For X As Integer = 0 To dgv_Contas_AReceber.RowCount - 1 Step 1
                        If dgv_Contas_AReceber.Rows(X).Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value > 0 Then
                            X_Juros = True
                            Exit For
                        End If
                    Next
                    dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = X_Juros
                End If


                ' The fine column follows the same rule using VL_MULTA_CALCULADO_BAIXA_TITULOS.
                ' Its grid name has no leading underscore, unlike _VL_JUROS_MENSAL and
                ' _VL_SALDO_JUROS, so lookups must use the names exactly as written.
                If CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                    dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = True
                Else
                    'Se percentual for igual a zero, verificar se algum lançamento da primeira grid possuí Multa
                    Dim X_Multa As Boolean = False
                    For X As Integer = 0 To dgv_Contas_AReceber.RowCount - 1 Step 1
                        If dgv_Contas_AReceber.Rows(X).Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value > 0 Then
                            X_Multa = True
                            Exit For
                        End If
                    Next
                    dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = X_Multa
                End If

                ' The total-with-charges column shows when either percentage is positive, or
                ' otherwise when any row has a stored interest or fine above 0.
                If CDbl(txt_PrJuros_Mensal.Text) > 0 OrElse CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                    dgv_Contas_AReceber.Columns("_VL_SALDO_JUROS").Visible = True
                Else
                    'Se percentuais de Multa e Juros forem iguais a zero, verificar se algum lançamento da primeira grid possuí Juros ou Multa
                    Dim X_Juros_Multa As Boolean = False
                    For X As Integer = 0 To dgv_Contas_AReceber.RowCount - 1 Step 1
                        If CBool(dgv_Contas_AReceber.Rows(X).Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value > 0) _
                        OrElse CBool(dgv_Contas_AReceber.Rows(X).Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value > 0) Then
                            X_Juros_Multa = True
                            Exit For
                        End If
                    Next
                    dgv_Contas_AReceber.Columns("_VL_SALDO_JUROS").Visible = X_Juros_Multa
                End If

                ' Closes the loading indicator. The temporary-table work that follows reports
                ' progress only through the status bar.
                Loading_Fim(False)

                ' Runs the field formatting again now that the grid has been rebound.
                Formata_Campos()

                'Tabela Temporária
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária CR."
                Application.DoEvents()

                ' Removes only this user's rows with X_CONTAS_CP = 0, so the mirror is rebuilt on
                ' every search without touching other users' rows or rows with X_CONTAS_CP set.
                CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR WHERE X_CONTAS_CP = 0 AND CD_USUARIO = " & Codigo_Usuario)

                frm_Principal.st_Status.Text = "Aguarde... Gravando Espelho Títulos - CR."
                Application.DoEvents()

                ' Repeats the integer check on the tolerance-days text, which the INSERT below
                ' pastes into its DATEDIFF expressions.
                Valor_Numerico_Sql(txt_NrDias_Tolerancia.Text)

                ' Mirrors titles with NR_ORIGEM 0, filtered by Sql, so the launch-date and NSU
                ' filters do not limit it. It runs whichever of titles, cheques or both was
                ' chosen. Interest and fine use the grid's day-count formulas without stored
                ' values and give 0 when both percentages are 0. A null NR_DOCUMENTO becomes 0.
                ' Values pair with the column list by position, so both lists must change
                ' together.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR (" _
                        & "CD_USUARIO, " _
                        & "        CD_LANCAMENTO, " _
                        & "NR_ORIGEM, " _
                        & "NR_PARCELA, " _
                        & "CD_EMPRESA, " _
                        & "CD_FILIAL, " _
                        & "CD_ENTIDADE, " _
                        & "DS_PORTADOR, " _
                        & "DS_SITUACAO, " _
                        & "DS_ENTIDADE, " _
                        & "DT_EMISSAO, " _
                        & "DT_VENCIMENTO, " _
                        & "DS_OBS, " _
                        & "NR_DOCUMENTO, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_PARCELAS, " _
                        & "VL_PARCELA, " _
                        & "VL_PAGAMENTO,           VL_DESCONTO, " _
                        & "VL_JURO, VL_JUROS_MENSAL,                                                                                                                                                                                                                                                                                                                                                                                                                                                  VL_MULTA_MENSAL,                                                                                                                                                                                                                                                                                          VL_TITULO, " _
                        & "VL_SALDO, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS_BAIXA, " _
                        & "CD_ID_BAIXA)" _
                        & "SELECT                                      " & Codigo_Usuario & ", " _
                        & "CD_LANCAMENTO, " _
                        & "0," _
                        & "         NR_PARCELA, " _
                        & "CD_EMPRESA, " _
                        & "CD_FILIAL, " _
                        & "CD_CLIENTE,  " _
                        & "DS_PORTADOR, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D'" _
                        & " WHEN X_ENDOSSO = 1 THEN 'E'" _
                        & " WHEN X_SEM_LUCRO = 1 THEN 'LP'" _
                        & " WHEN X_CARTORIO = 1 THEN 'CT'" _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC'" _
                        & " WHEN X_PROTESTADO = 1 THEN 'PT'" _
                        & " WHEN X_SPC = 1 THEN 'SP'" _
                        & " WHEN X_SERASA = 1 THEN 'SR'" _
                        & " WHEN X_SUSTADO = 1 THEN 'SD'" _
                        & " WHEN X_BAIXADO = 1 THEN 'BX'" _
                        & " WHEN X_CANCELADO = 1 THEN 'CD'" _
                        & " WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC'" _
                        & " WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE'" _
                        & " WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC'" _
                        & " WHEN X_SEGUNDA_CARTA = 1 THEN 'SC'" _
                        & " WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END, " _
                        & "DS_CLIENTE,  " _
                        & "DT_EMISSAO, " _
                        & "DT_VENCIMENTO, " _
                        & "DS_OBS, " _
                        & "ISNULL(NR_DOCUMENTO,0), " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_PARCELAS, " _
                        & "VL_PARCELA, " _
                        & "ISNULL(VL_RECEBIDO, 0), " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, " _
                        & "VL_TITULO, " _
                        & "VL_SALDO, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS_BAIXA, " _
                        & "CD_ID_BAIXA " _
                        & "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS " _
                        & "WHERE " & Sql)

                frm_Principal.st_Status.Text = "Aguarde... Gravando Espelho Títulos - Cheques."
                Application.DoEvents()

                Valor_Numerico_Sql(txt_NrDias_Tolerancia.Text)

                ' Cheques are always mirrored with NR_ORIGEM 1, even when the search was limited
                ' to titles. VL_SALDO fills both VL_TITULO and VL_SALDO, and CD_ID_BAIXA is not
                ' written. NR_DOCUMENTO is copied without the null-to-0 replacement used for
                ' titles.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR (" _
                        & "CD_USUARIO, " _
                        & "        CD_LANCAMENTO, " _
                        & "NR_ORIGEM, " _
                        & "NR_PARCELA, " _
                        & "CD_EMPRESA, " _
                        & "CD_FILIAL, " _
                        & "CD_ENTIDADE, " _
                        & "DS_PORTADOR, " _
                        & "DS_SITUACAO, " _
                        & "DS_ENTIDADE, " _
                        & "DT_EMISSAO, " _
                        & "DT_VENCIMENTO, " _
                        & "DS_OBS, " _
                        & "NR_DOCUMENTO, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_PARCELAS, " _
                        & "VL_PARCELA, " _
                        & "VL_PAGAMENTO,           VL_DESCONTO, " _
                        & "VL_JURO, VL_JUROS_MENSAL,                                                                                                                                                                                                                                                                                                                                                                                                                                                  VL_MULTA_MENSAL,                                                                                                                                                                                                                                                                                                                                                                                                                                                     VL_TITULO, " _
                        & "VL_SALDO, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS_BAIXA)" _
                        & "SELECT                                      " & Codigo_Usuario & ", " _
                        & "CD_LANCAMENTO, " _
                        & "1," _
                        & "         NR_PARCELA, " _
                        & "CD_EMPRESA, " _
                        & "CD_FILIAL, " _
                        & "CD_CLIENTE,  " _
                        & "DS_PORTADOR, " _
                        & "CASE WHEN X_DESCONTADO = 1 THEN 'D'" _
                        & " WHEN X_ENDOSSO = 1 THEN 'E'" _
                        & " WHEN X_SEM_LUCRO = 1 THEN 'LP'" _
                        & " WHEN X_CARTORIO = 1 THEN 'CT'" _
                        & " WHEN X_EM_EXECUCAO = 1 THEN 'EXEC'" _
                        & " WHEN X_PROTESTADO = 1 THEN 'PT'" _
                        & " WHEN X_SPC = 1 THEN 'SP'" _
                        & " WHEN X_SERASA = 1 THEN 'SR'" _
                        & " WHEN X_SUSTADO = 1 THEN 'SD'" _
                        & " WHEN X_BAIXADO = 1 THEN 'BX'" _
                        & " WHEN X_CANCELADO = 1 THEN 'CD'" _
                        & " WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC'" _
                        & " WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE'" _
                        & " WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC'" _
                        & " WHEN X_SEGUNDA_CARTA = 1 THEN 'SC'" _
                        & " WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LD' END, " _
                        & "DS_CLIENTE,  " _
                        & "DT_EMISSAO, " _
                        & "DT_VENCIMENTO, " _
                        & "DS_OBS, " _
                        & "NR_DOCUMENTO, " _
                        & "NR_NOSSO_NUMERO, " _
                        & "CD_CONVENIO, " _
                        & "NR_PARCELAS, " _
                        & "VL_PARCELA, " _
                        & "ISNULL(VL_RECEBIDO, 0), " _
                        & "VL_DESCONTO, " _
                        & "VL_JURO, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text / 30), ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, " _
                        & "CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & txt_NrDias_Tolerancia.Text & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text / 1), ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE 0 END, " _
                        & "VL_SALDO, " _
                        & " VL_SALDO, " _
                        & "NR_NUMERO_NFSE, " _
                        & "DS_OBS_BAIXA " _
                        & "FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA " _
                        & "WHERE " & Sql)

                ' btn_Todos is enabled only once a search has passed every step above; a failure
                ' earlier leaves its current state as it was.
                btn_Todos.Enabled = True

                'Zeramento da Variável para não haver erro de duplicação de union
                Sql_Pesquisa = String.Empty

                frm_Principal.st_Status.Text = "Pronto."

            Else
                ' Nothing is queried on this path, so the grid and the temporary table keep their
                ' previous contents.
                Mensagem_Padrao("Por gentileza utilize ao menos um dos filtros para prosseguir com sua pesquisa.", 1)
                Exit Sub
            End If

        Catch ex As Exception
            ' The message includes the current method's name. Work done before the failure is not
            ' undone; for example, a failure after the DELETE leaves this user's mirror rows
            ' removed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that Valor, once trimmed, is an optionally signed integer in invariant format, and
    ''' returns the trimmed text itself rather than a reformatted number.
    ''' NumberStyles.AllowLeadingSign alone rejects decimal points, thousands separators and empty
    ''' text. So " 42 " returns "42", "007" stays "007", "-7" passes, and "4.5" or "" throw
    ''' FormatException to the caller's Catch.
    ''' </summary>
    Private Function Valor_Numerico_Sql(ByVal Valor As String) As String
        Dim Texto As String = Trim(Valor)
        Dim Numero As Decimal
        ' Numero only receives the parse result and is not used afterwards; the parse serves
        ' purely as the validity test.
        If Not Decimal.TryParse(Texto, Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture, Numero) Then
            Throw New FormatException("Valor numérico inválido: " & Texto)
        End If
        Return Texto
    End Function

    ''' <summary>
    ''' Splits Valor on semicolons, validates each piece with Valor_Numerico_Sql and joins them with
    ''' " OR Campo = ". The caller supplies the opening "Campo =" and the parentheses. For example,
    ''' "5;8;13" with CD_CLIENTE gives "5 OR CD_CLIENTE = 8 OR CD_CLIENTE = 13". A trailing or
    ''' doubled semicolon creates an empty piece, which throws FormatException.
    ''' </summary>
    Private Function Lista_Numerica_Sql(ByVal Valor As String, ByVal Campo As String) As String
        Dim Itens As String() = Valor.Split(";"c)
        For I As Integer = 0 To Itens.Length - 1
            Itens(I) = Valor_Numerico_Sql(Itens(I))
        Next
        ' String.Join puts the separator only between items, so a single code comes back alone
        ' with no OR added.
        Return String.Join(" OR " & Campo & " = ", Itens)
    End Function

#End Region

End Class
