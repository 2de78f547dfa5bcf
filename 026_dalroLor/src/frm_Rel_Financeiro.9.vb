' Builds the accounts-payable duplicates book report. It validates the date range, then turns the
' optional company, branch and account code lists into a SQL filter through Monta_Filtro_Codigos.
' It clears the current user's rows in a temporary table, adds one placeholder row per month of
' the range, and copies matching titles from the source table. Relatorio is called only when rows
' are found for that user.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region " Emissão de Livro de Duplicatas a Receber e a Pagar "

    Private Sub Livro_Duplicatas_APagar()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' Both date checks run before anything stops, so a blank start and a blank end are
            ' flagged together.
            If IsDate(txt_DtInicial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The range check runs only when both dates parse, because CDate would throw on
            ' invalid text.
            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If


            ' Any error still flagged stops the method here, before the loading indicator starts
            ' or any database work begins.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            ' Adding one month to the end makes the limit count calendar months inclusively. A
            ' range from month 1 to month 12 of a year gives DateDiff 12 and is allowed. Month 1
            ' to month 1 of the next year gives 13 and is rejected. Loading_Fim closes the
            ' indicator that was opened above.
            If DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text).AddMonths(+1)) > 12 Then
                MsgBox("NÚMERO DE MESES INFORMADO NÃO PERMITIDO!" & vbCrLf & "MÁXIMO PERMITIDO 12 (DOZE) MESES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            Dim SELECT_CONTAS_APAGAR As String = ""

            ' Source rows must have a positive entry code, unlike the placeholder rows below,
            ' which use 0.
            SELECT_CONTAS_APAGAR = "(CD_LANCAMENTO > 0)"

            ' Dates are written as yyyy-MM-dd so the server reads them the same way whatever the
            ' UI culture. BETWEEN includes both ends.
            SELECT_CONTAS_APAGAR = SELECT_CONTAS_APAGAR & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' VERIFICA SE FOI DIGITADO ALGUMA EMPRESA
            If Trim(ed_Empresa.Text) <> "" Then
                SELECT_CONTAS_APAGAR = SELECT_CONTAS_APAGAR & " AND " & Monta_Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            ' VERIFICA SE FOI DIGITADO ALGUMA FILIAL
            If Trim(ed_Filial.Text) <> "" Then
                SELECT_CONTAS_APAGAR = SELECT_CONTAS_APAGAR & " AND " & Monta_Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            ' VERIFICA SE FOI DIGITADO ALGUMA CONTA CONTÁBIL
            If Trim(txt_Conta_Contabil.Text) <> "" Then
                SELECT_CONTAS_APAGAR = SELECT_CONTAS_APAGAR & " AND " & Monta_Filtro_Codigos("CD_CONTA_CONTABIL", txt_Conta_Contabil.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            'LIMPANDO TABELA TEMPORÁRIA
            Dim cn_Limpeza As ADODB.Connection : cn_Limpeza = ConexaoBd.CnBanco
            ' Only the current user's rows are deleted, so other users' pending report data stays
            ' untouched.
            cn_Limpeza.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_DUPLICATAS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Livro Duplicatas a Receber."
            System.Windows.Forms.Application.DoEvents()

            ' The loop inserts one placeholder row per month. For example, start month 1 and end
            ' month 3 give DateDiff 2, so WK_I runs 0..2 and three rows are written. Each row has
            ' zero codes, document 999999, the session company and branch, and emission and due
            ' dates set to the start date shifted by WK_I months in yyMMdd form.
            For WK_I As Long = 0 To DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text))
                Dim Cn_Temp As ADODB.Connection : Cn_Temp = ConexaoBd.CnBanco
                Cn_Temp.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_DUPLICATAS" & _
                                "(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, NR_PARCELAS,     CD_EMPRESA,             CD_FILIAL,         CD_FORNECEDOR,      DT_EMISSAO,                                                                   DT_VENCIMENTO,                                                           NR_DOCUMENTO) " & _
                                "SELECT " & vbTab & "                      " & vbTab & vbTab & "                   " & Variaveis.Codigo_Usuario & " , 0,             0,          0,           " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", 0,          '" & Format(CDate(txt_DtInicial.Text).AddMonths(WK_I), "yyMMdd") & "', '" & Format(CDate(txt_DtInicial.Text).AddMonths(WK_I), "yyMMdd") & "', 999999")
            Next


            Dim Cn_Select As ADODB.Connection : Cn_Select = ConexaoBd.CnBanco
            ' Matching titles are copied into the same temporary table and tagged with the current
            ' user's code, so the report reads one combined set.
            Cn_Select.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_DUPLICATAS" & _
                              "(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_EMISSAO, DT_VENCIMENTO, DS_OBS, DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, DT_RECEBIMENTO, VL_RECEBIMENTO, VL_SALDO) " & _
                              "SELECT " & vbTab & "                   " & vbTab & vbTab & "                       " & Variaveis.Codigo_Usuario & " , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_EMISSAO, DT_VENCIMENTO, DS_OBS, DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, DT_RECEBIMENTO, VL_RECEBIMENTO, VL_SALDO " & _
                              "FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_LIVRO_DUPLICATAS WHERE (" & SELECT_CONTAS_APAGAR & ")")

            SELECT_CONTAS_APAGAR = String.Empty

            Loading_Fim(False)

            ' When no rows are reported for this user, the method exits without calling Relatorio
            ' and without setting the status to "Pronto.".
            If Busca_RecordCount("TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_DUPLICATAS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) = True Then
                Relatorio()
            Else
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The method name is added to the message so Trata_Erros shows which routine failed.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

    ' MONTA O FILTRO (CAMPO = X OR CAMPO = Y) ACEITANDO SOMENTE CÓDIGOS NUMÉRICOS
    Private Function Monta_Filtro_Codigos(ByVal Campo As String, ByVal Valores As String) As String
        Dim Condicoes As New List(Of String)
        ' Codes are separated by ";" and trimmed first. For example, "1; 2; x" becomes
        ' "(CD_EMPRESA = 1 OR CD_EMPRESA = 2 OR CD_EMPRESA = NULL)".
        For Each Parte As String In Split(Valores, ";")
            Dim Codigo As Long
            If Long.TryParse(Trim(Parte), Codigo) Then
                ' Invariant culture writes the code without group separators, whatever the
                ' machine's locale.
                Condicoes.Add(Campo & " = " & Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Else
                ' Text that is not a number becomes a NULL comparison, which under standard SQL
                ' null rules matches no row.
                Condicoes.Add(Campo & " = NULL")
            End If
        Next
        Return "(" & String.Join(" OR ", Condicoes) & ")"
    End Function

#End Region

End Class
