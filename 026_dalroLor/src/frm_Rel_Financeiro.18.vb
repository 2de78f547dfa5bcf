' Builds the data behind the payments report. Pagamentos checks the date range and turns the
' form's filter fields into two SQL WHERE fragments. It then deletes the current user's rows from
' temporary tables, refills them with INSERT ... SELECT statements over the database views, and
' shows the report. QueryFiltro filters the payable-title sources and QueryFiltroBaixas filters
' the daily-launch sources; both get the same optional pieces, but the latter is also limited by
' payment date whenever a date column is chosen. MontaFiltroCodigos turns a semicolon-separated
' code field into an OR group of numeric equalities and throws on a bad entry, which the Catch in
' Pagamentos reports. Every temporary-table statement is scoped by CD_USUARIO = Codigo_Usuario,
' and the deletes run before the inserts so a rerun replaces the earlier rows instead of adding to
' them.
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Common
Imports ADODB

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Pagamentos"
    ''' <summary>
    ''' Turns a semicolon-separated list of codes typed by the user into an extra SQL condition on
    ''' Campo. Each entry must parse as a plain decimal number, so only digits, an optional leading
    ''' sign and a '.' point reach the SQL text. Anything else raises ArgumentException, which
    ''' Pagamentos catches and reports through Trata_Erros. Example: Campo "CD_EMPRESA" with Valores
    ''' "1; 007" gives " AND (CD_EMPRESA = 1 OR CD_EMPRESA = 7)".
    ''' </summary>
    Private Function MontaFiltroCodigos(ByVal Campo As String, ByVal Valores As String) As String
        ' An empty entry, as in "1;;2" or a trailing ";", stays in the array as an empty part and
        ' fails the parse below, so it raises the exception instead of being skipped.
        Dim Partes As String() = Valores.Split(";"c)
        For i As Integer = 0 To Partes.Length - 1
            Dim Codigo As Decimal
            ' Trim is needed because the number styles given here allow no surrounding spaces.
            ' InvariantCulture fixes '.' as the decimal point whatever the machine's regional
            ' settings, and thousands separators are not allowed, so "1,5" is rejected.
            If Not Decimal.TryParse(Trim(Partes(i)), Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, Codigo) Then
                ' The message names both the column and the raw entry, so the user can see which
                ' field and which value failed.
                Throw New ArgumentException("Código inválido no filtro de " & Campo & ": " & Partes(i))
            End If
            ' Each part is replaced by the parsed value written back in invariant form, so leading
            ' zeros drop out ("007" becomes "7") and the SQL receives the number rather than the
            ' raw text.
            Partes(i) = Codigo.ToString(Globalization.CultureInfo.InvariantCulture)
        Next
        ' String.Join places " OR Campo = " between the parts, and the first equality comes from
        ' the literal prefix; with a single part the result is just " AND (Campo = 5)". The
        ' leading " AND " means the result must always be appended to an existing condition.
        Return " AND (" & Campo & " = " & String.Join(" OR " & Campo & " = ", Partes) & ")"
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: validate the dates, build both filters, clear and then fill the
    ''' user's temporary tables for the chosen report and layout, and only then call Relatorio. Any
    ''' exception in these steps, including a bad code from MontaFiltroCodigos or a failing SQL
    ''' statement, goes to the Catch at the bottom, and every later step is skipped.
    ''' </summary>
    Private Sub Pagamentos()
        Try
            ' --------------------------------------------------------
            ' Avalia se os filtros estão corretos. Inicia a variável
            ' que irá conter o Status do Banco.
            ' --------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the blocking work that follows; the same
            ' pairing recurs before each long SQL step.
            Application.DoEvents()

            ' Each date box is checked on its own so each invalid box gets its own error icon;
            ' nothing stops here yet.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            ' The order check runs only when both texts are valid dates, because CDate would throw
            ' otherwise. The error is attached to the initial date box.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider decides whether any error set above is still pending on this
            ' form. If one is, the user is told, focus moves to the failing field and no table is
            ' touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' -----------------------------------------
            ' Status de EM Processamento de Dados...
            ' -----------------------------------------
            Call Loading_Inicia(False)
            ' Both filters start with a condition that holds for every launch code above zero, so
            ' each later piece can be appended with a leading " AND " without checking whether it
            ' is the first.
            Dim QueryFiltro As String = "(CD_LANCAMENTO > 0)"
            ' QueryFiltroBaixas filters the daily-launch views. It receives the same optional
            ' pieces as QueryFiltro, plus the payment-date range added below.
            Dim QueryFiltroBaixas As String = "(CD_LANCAMENTO > 0)"

            ' The selected index picks the date column the range applies to: 0 payment, 1 issue, 2
            ' due, 3 launch date. With nothing selected (-1), no date condition is added to either
            ' filter. Dates are written as yyyy-MM-dd text inside CONVERT(DATETIME, ..., 102), so
            ' the SQL text does not depend on the client's date format.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 ' D. Pagamento
                    QueryFiltro += " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                    ' For the daily-launch filter, the payment-date range is always added on top
                    ' of the chosen column, so those rows must also be paid within the period. In
                    ' this case the same range appears twice, which selects the same rows as once.
                    QueryFiltroBaixas += " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")" & " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 1 ' D. Emissão
                    QueryFiltro += " AND (DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                    ' With issue date chosen, titles are filtered by issue date only, while daily
                    ' launches need both issue date and payment date inside the range; due date
                    ' and launch date below follow the same pattern.
                    QueryFiltroBaixas += " AND (DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")" & " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 2 ' D. Vencimento
                    QueryFiltro += " AND (DT_VENCIMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                    QueryFiltroBaixas += " AND (DT_VENCIMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")" & " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 3 ' D. Lançamento
                    QueryFiltro += " AND (DT_LANCAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                    QueryFiltroBaixas += " AND (DT_LANCAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")" & " AND (DT_PAGAMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
            End Select

            ' ------------------------------------------------
            ' Filtro Opcional de Empresa
            ' ------------------------------------------------
            If Trim(ed_Empresa.Text) <> "" Then
                ' Each optional code field below follows the same pattern. A blank box means no
                ' restriction; otherwise MontaFiltroCodigos adds an OR group of the listed codes
                ' to both filters, and the groups of different fields combine with AND.
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Filial
            ' ------------------------------------------------
            If Trim(ed_Filial.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_FILIAL", ed_Filial.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_FILIAL", ed_Filial.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Entidade
            ' ------------------------------------------------
            If Trim(txt_Entidade.Text) <> "" Then
                ' The entity box filters on CD_FORNECEDOR; the inserts into the combined table
                ' later copy that column into CD_ENTIDADE.
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_FORNECEDOR", txt_Entidade.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_FORNECEDOR", txt_Entidade.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Conta Corrente
            ' ------------------------------------------------
            If Trim(txt_Conta_Corrente.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_CONTA_CORRENTE", txt_Conta_Corrente.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_CONTA_CORRENTE", txt_Conta_Corrente.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Conta Contábil
            ' ------------------------------------------------
            If Trim(txt_Conta_Contabil.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_CONTA_CONTABIL", txt_Conta_Contabil.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_CONTA_CONTABIL", txt_Conta_Contabil.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de CME
            ' ------------------------------------------------
            If Trim(txt_CME_DUF.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_CME", txt_CME_DUF.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_CME", txt_CME_DUF.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Carteira
            ' ------------------------------------------------
            If Trim(txt_Carteira.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_CARTEIRA", txt_Carteira.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_CARTEIRA", txt_Carteira.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Forma de Pagamento
            ' ------------------------------------------------
            If Trim(txt_FrPagto.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Moeda
            ' ------------------------------------------------
            If Trim(txt_Moeda.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_MOEDA", txt_Moeda.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_MOEDA", txt_Moeda.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Grupo
            ' ------------------------------------------------
            If Trim(txt_Grupo.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_GRUPO_ENTIDADE", txt_Grupo.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_GRUPO_ENTIDADE", txt_Grupo.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Tipo
            ' ------------------------------------------------
            If Trim(txt_Tipo.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_TIPO_ENTIDADE", txt_Tipo.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_TIPO_ENTIDADE", txt_Tipo.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Região
            ' ------------------------------------------------
            If Trim(txt_Regiao.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_REGIAO", txt_Regiao.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_REGIAO", txt_Regiao.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Nr. de Cheques
            ' ------------------------------------------------
            If Trim(txt_NrCheque.Text) <> "" Then
                ' Cheque numbers go through the same numeric parse, so a cheque number containing
                ' letters or separators raises the error instead of matching.
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("NR_CHEQUE", txt_NrCheque.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("NR_CHEQUE", txt_NrCheque.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Documento
            ' ------------------------------------------------
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                ' The document range is applied only when both ends are numeric. If either box is
                ' blank or not a number, the range is left out without any message.
                QueryFiltro = QueryFiltro & " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
                QueryFiltroBaixas = QueryFiltroBaixas & " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Tipo de Conta Corrente
            ' ------------------------------------------------
            If Trim(txt_Tipo_Conta_Corrente.Text) <> "" Then
                QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_TIPO_CONTA_CORRENTE", txt_Tipo_Conta_Corrente.Text)
                QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_TIPO_CONTA_CORRENTE", txt_Tipo_Conta_Corrente.Text)
            End If

            ' ------------------------------------------------
            ' Filtro Opcional de Entrada de Compra
            ' ------------------------------------------------
            If Me.cmb_Titulos_Exibir.SelectedIndex = 1 Then
                ' Index 1 of the titles combo limits both sources to rows with CD_ENTRADA_COMPRA >
                ' 0; any other index adds nothing.
                QueryFiltro = QueryFiltro & " AND (CD_ENTRADA_COMPRA > 0)"
            End If

            If Me.cmb_Titulos_Exibir.SelectedIndex = 1 Then
                QueryFiltroBaixas = QueryFiltroBaixas & " AND (CD_ENTRADA_COMPRA > 0)"
            End If

            ' The report combo's text picks the target table: "Pagamentos" fills
            ' TMP_FINANCEIRO_PAGAMENTOS, and every other text fills
            ' TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS. The match is on the exact display text, so
            ' renaming a combo item changes the branch taken.
            Select Case cmb_Relatorio.Text
                Case "Pagamentos"

                    ' The user's rows are deleted from both temporary tables before inserting, so
                    ' running the report twice does not pile up rows; the WHERE on CD_USUARIO
                    ' leaves other users' rows alone.
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()

                    ' ----------------------------------------------------
                    ' Apaga Tabela Temporária de Processamento do Usuário
                    ' ----------------------------------------------------
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PAGAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                    ' ----------------------------------------------------
                    ' Apaga Tabela Temporária de Custos Desdobrados
                    ' ----------------------------------------------------
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_REL_CUSTOS_DESDOBRADOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")


                    ' The payable titles come from the statement returned by
                    ' ObterSqlInsercaoPagamentosTitulosAPagar, which receives QueryFiltro.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                    Application.DoEvents()

                    ' ----------------------------------------------------
                    ' Insere os dados na Tabela Temporária do Usuário
                    ' ----------------------------------------------------
                    ConexaoBd.CnBanco.Execute(ObterSqlInsercaoPagamentosTitulosAPagar(QueryFiltro))

                    ' The insert does not read currency, portfolio or payment method from the
                    ' view; it fills them with 0 and 'CAIXA DIÁRIO'. Each row counts as a single
                    ' instalment (NR_PARCELA and NR_PARCELAS 1), with VL_PARCELA equal to
                    ' VL_PAGAMENTO, and DS_ORIGEM 'CD'. DISTINCT drops identical rows, and the
                    ' source is filtered with QueryFiltroBaixas.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                    Application.DoEvents()

                    ' ----------------------------------------------------
                    ' Insere os dados na Tabela Temporária do Usuário
                    ' ----------------------------------------------------
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS (CD_USUARIO, CD_LANCAMENTO, CD_ITEM, CD_MOEDA,       DS_MOEDA,  CD_CARTEIRA,   DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS,   VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA) SELECT              Distinct " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM,        0, 'CAIXA DIÁRIO',            0, 'CAIXA DIÁRIO',                   0,     'CAIXA DIÁRIO', CD_CONTA_CONTABIL,          1, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE,       'CD', NR_DOCUMENTO,           1, VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_CME WHERE (" & QueryFiltroBaixas & ")")


                ' Every other report text uses the combined table, where the supplier code goes
                ' into CD_ENTIDADE and the payment date into DT_PAGAMENTO_RECEBIMENTO.
                Case Else

                    ' The "Centro Custo" layout reads the cost-split views; every other layout
                    ' reads the plain title and daily-launch views.
                    If cmb_Layout.Text <> "Centro Custo" Then

                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Apaga Tabela Temporária de Processamento do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        ' ----------------------------------------------------
                        ' Apaga Tabela Temporária de Custos Desdobrados
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_REL_CUSTOS_DESDOBRADOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        ' Titles are tagged 'CP', and their value columns (discount, interest,
                        ' variation, other additions and deductions, fine) are copied as they are.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Insere os dados na Tabela Temporária do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, VL_DESCONTO, VL_JURO, VL_VARIACAO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_MULTA) SELECT 	                                        " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,             DS_REFERENTE, 'CP',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, VL_DESCONTO, VL_JURO, VL_VARIACAO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_MULTA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & QueryFiltro & ")")

                        ' Daily launches are added only when this combo's index is 1; otherwise
                        ' this layout holds titles only.
                        If cmbExibirLancamentosDiarios.SelectedIndex = 1 Then

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                            Application.DoEvents()

                            ' Uses the same fixed values as the 'CD' insert, but reads the view
                            ' without the _CME suffix, tags rows 'CDS' and applies no DISTINCT.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,    DS_MOEDA,      CD_CARTEIRA, DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA) SELECT 	                                        " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0,          'CAIXA DIÁRIO', 0,          'CAIXA DIÁRIO', 0,                 'CAIXA DIÁRIO',      CD_CONTA_CONTABIL, 1,          CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,             DS_REFERENTE, 'CDS',      NR_DOCUMENTO, 1,           VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS WHERE (" & QueryFiltroBaixas & ")")

                        End If


                    Else


                        ' The cost-center layout clears the same two tables. The cost-center
                        ' condition is appended only in this branch, so the other branches never
                        ' filter on it.
                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Apaga Tabela Temporária de Processamento do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        ' ----------------------------------------------------
                        ' Apaga Tabela Temporária de Custos Desdobrados
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_REL_CUSTOS_DESDOBRADOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        ' ----------------------------------------------------
                        ' Filtro Opcional de Centro de Custo
                        ' ----------------------------------------------------
                        If Trim(txt_Centro_Custo.Text) <> "" Then
                            ' Listed centers restrict both filters. A blank box still requires
                            ' some center (CD_CENTRO_CUSTO IS NOT NULL), which drops rows that
                            ' have none.
                            QueryFiltro = QueryFiltro & MontaFiltroCodigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
                            QueryFiltroBaixas = QueryFiltroBaixas & MontaFiltroCodigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
                        Else
                            QueryFiltro = QueryFiltro & " AND (CD_CENTRO_CUSTO IS NOT NULL)"
                            QueryFiltroBaixas = QueryFiltroBaixas & " AND (CD_CENTRO_CUSTO IS NOT NULL)"
                        End If

                        ' GROUP BY over every selected column collapses rows that are identical in
                        ' those columns into one, so each title row is stored once. Only rows with
                        ' CD_ORIGEM_CUSTO = 3 are taken. The CD_ID_BAIXA and origin kept here are
                        ' also written with the split rows in the next statement.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Insere os dados na Tabela Temporária do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, VL_DESCONTO, VL_JURO, VL_VARIACAO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_MULTA, CD_ID_BAIXA, CD_ORIGEM) SELECT 	                                        " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,             DS_REFERENTE, 'CP',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, VL_DESCONTO, VL_JURO, VL_VARIACAO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_MULTA,     CD_ID_BAIXA, CD_ORIGEM_CUSTO  FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR_CUSTOS_DESDOBRADOS WHERE (" & QueryFiltro & " AND CD_ORIGEM_CUSTO = 3) GROUP BY  CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,             DS_REFERENTE,       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, NR_CHEQUE, VL_DESCONTO, VL_JURO, VL_VARIACAO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CP, VL_OUTRAS_DEDUCOES_CP, VL_MULTA, CD_ID_BAIXA, CD_ORIGEM_CUSTO")

                        ' Writes the split rows for the same titles, using the same QueryFiltro
                        ' and origin 3, with the _CUSTO columns stored in the table's plain
                        ' columns and GROUP BY dropping duplicates. Because QueryFiltro now holds
                        ' the center condition, only split rows whose CD_CENTRO_CUSTO matches are
                        ' kept.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Insere os dados na Tabela Temporária do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,          CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA) SELECT 	                            " & Codigo_Usuario & " , CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR_CUSTOS_DESDOBRADOS WHERE (" & QueryFiltro & " AND CD_ORIGEM_CUSTO = 3) GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA")

                        ' Daily launches with CD_ORIGEM_CUSTO = 5 get the same fixed values and
                        ' 'CDS' tag as in the other layout, are grouped to one row per launch, and
                        ' have their origin stored in CD_ORIGEM. Unlike the other layout, this
                        ' runs whatever cmbExibirLancamentosDiarios shows.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Insere os dados na Tabela Temporária do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,    DS_MOEDA,      CD_CARTEIRA, DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CONTA_CONTABIL, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA, CD_ORIGEM) SELECT 	                                        " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0,          'CAIXA DIÁRIO', 0,          'CAIXA DIÁRIO', 0,                 'CAIXA DIÁRIO',      CD_CONTA_CONTABIL, 1,          CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO,             DS_REFERENTE, 'CDS',      NR_DOCUMENTO, 1,           VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO,     VL_MULTA, CD_ORIGEM_CUSTO FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_CUSTOS_DESDOBRADOS WHERE (" & QueryFiltroBaixas & " AND CD_ORIGEM_CUSTO = 5)  GROUP BY CD_LANCAMENTO, CD_ITEM, CD_CONTA_CONTABIL, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, DT_CONTABIL, CD_HISTORICO, VL_MULTA, CD_ORIGEM_CUSTO")

                        ' Stores the daily launches' split rows with origin 5 under the same
                        ' filter; unlike the title splits, this insert has no CD_ID_BAIXA column.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                        Application.DoEvents()

                        ' ----------------------------------------------------
                        ' Insere os dados na Tabela Temporária do Usuário
                        ' ----------------------------------------------------
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,          CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA) SELECT 	                            " & Codigo_Usuario & " , CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_CUSTOS_DESDOBRADOS WHERE (" & QueryFiltroBaixas & " AND CD_ORIGEM_CUSTO = 5) GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA")
                    End If

            End Select


            ' -------------------
            ' Query de Filtro...
            ' -------------------
            QueryFiltro = String.Empty

            ' -----------------------------------------
            ' Status de Fim de Processamento de Dados
            ' -----------------------------------------
            Call Loading_Fim(False)


            ' -----------------------
            ' Exibe o Processamento
            ' -----------------------
            Select Case cmb_Relatorio.Text
                ' Only the "Pagamentos" text opens a report here; for any other text this method
                ' ends after filling the temporary tables.
                Case "Pagamentos"
                    Call Relatorio()

            End Select


            ' Reached only when every step succeeded; after an exception the status keeps its last
            ' message.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The name of the running method (Pagamentos) is appended to the error text, and the
            ' form name is passed too, so the handler can show where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region


End Class
