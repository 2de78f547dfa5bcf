' Builds the cost and trial balance reports of the accounting screen. Each one fills temporary
' tables for the current user and then prints through Relatorio. Both start with Validar_Periodo
' and delete the user's old rows before inserting. Both stop without printing when
' Busca_RecordCount finds no rows for the user. Custos builds one SQL filter from the period and
' the optional code lists and passes it to GerarDadosCustoMedioVenda too. Balancete runs one
' grouped insert per destination table, adds the summary accounts at zero, and only then runs the
' roll-up script and the previous-balance step.
Imports System.Reflection

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' False, with the fields marked, when the period is not a valid date range.
    ''' </summary>
    Private Function Validar_Periodo() As Boolean
        ' Each date is checked on its own, so both fields can be marked in the same run.
        If Not IsDate(txt_DtInicial.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If
        If Not IsDate(txt_DtFinal.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
        End If
        ' The order check runs only when both texts are dates. Equal dates pass; only an end date
        ' strictly before the start date is marked.
        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
        ' Any error mark left on the form, not only the date marks, makes the function return
        ' False.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills TMP_CUSTOS for the current user with the split costs (TBL_CUSTOS_DESDOBRADOS) of the
    ''' competence period, filtered by company, branch, cost centre and management account; the cost
    ''' of goods sold (origin 49) through GerarDadosCustoMedioVenda. Then moves the amounts of the
    ''' inverted cost centres and prints through Relatorio.
    ''' </summary>
    Private Sub Custos()
        Try
            If Not Validar_Periodo() Then Exit Sub

            ' The day-first screen dates are reformatted to year-month-day text for CONVERT style
            ' 102, and BETWEEN includes both the start and end days.
            Dim wFiltro As String = "(DT_COMPETENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " &
                                    "AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' No connector is added between the parts here, so each Monta_Filtro_Codigos result is
            ' appended directly after the previous text; an empty field adds nothing.
            If Trim(ed_Empresa.Text) <> "" Then wFiltro &= Monta_Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            If Trim(ed_Filial.Text) <> "" Then wFiltro &= Monta_Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            If Trim(txt_Centro_Custo.Text) <> "" Then wFiltro &= Monta_Filtro_Codigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
            If Trim(txt_Conta_Gerencial.Text) <> "" Then wFiltro &= Monta_Filtro_Codigos("CD_CONTA_GERENCIAL", txt_Conta_Gerencial.Text)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The delete removes only this user's rows, so other users' data stays and a rerun
            ' does not double the rows.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos."
            Application.DoEvents()
            ' Origin 49 is left out here and added by GerarDadosCustoMedioVenda. The INNER JOIN
            ' drops costs whose centre and company have no cost centre row, and the LEFT JOIN
            ' keeps costs with no management account. DS_ORIGEM is simply the origin code as text,
            ' and the entity is fixed at 0 with an empty name.
            ConexaoBd.CnBanco.Execute($"INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, NR_CONFIG_MOVIMENTACAO)
                          SELECT {Codigo_Usuario}, CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, CONVERT(VARCHAR(10), CD_ORIGEM), CD_ITEM, TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA, TBL_CUSTOS_DESDOBRADOS.CD_FILIAL, 0, CD_VEICULO, TBL_CUSTOS_DESDOBRADOS.CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, '', DT_COMPETENCIA, DT_LANCAMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, TBL_CUSTOS_DESDOBRADOS.CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, TBL_CUSTOS_CENTRO_CUSTOS.DS_CLASSIFICACAO, TBL_CUSTOS_CENTRO_CUSTOS.DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, TBL_CUSTOS_CENTRO_CUSTOS.NR_CONFIG_MOVIMENTACAO
                          FROM TBL_CUSTOS_DESDOBRADOS
                          INNER JOIN TBL_CUSTOS_CENTRO_CUSTOS ON TBL_CUSTOS_CENTRO_CUSTOS.CD_CENTRO_CUSTO = TBL_CUSTOS_DESDOBRADOS.CD_CENTRO_CUSTO AND TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA = TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA
                          LEFT JOIN TBL_CONTABIL_PLANO_CONTAS_GERENCIAL ON TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_CONTA_GERENCIAL = TBL_CUSTOS_DESDOBRADOS.CD_CONTA_GERENCIAL AND TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_EMPRESA = TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA
                          WHERE CD_ORIGEM <> 49 AND {CorrigirFiltroRelatorioCusto(wFiltro, "TBL_CUSTOS_DESDOBRADOS")}")

            ' The same filter text is passed, so the origin 49 rows follow the same period and
            ' code restrictions.
            GerarDadosCustoMedioVenda(wFiltro)

            ' This runs after both inserts, so it sees all of the user's rows, origin 49 included.
            ValidarConfiguracaoOrigemMovimentacaoCentroCusto()

            ' When the count check fails, nothing is printed.
            If Not Busca_RecordCount("TMP_CUSTOS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills TMP_BALANCETE for the current user: the debits and credits of each analytic account in
    ''' the period (TBL_CONTABIL_LANCAMENTOS_CTB) and the company's summary accounts, rolled up by
    ''' classification (GerarScriptAtualizarValoresCreditoDebitoBalancete); the movements before the
    ''' period go to TMP_BALANCETE_SALDO_ANTERIOR for Balancete_Saldo_Anterior. Then prints through
    ''' Relatorio.
    ''' </summary>
    Private Sub Balancete()
        Try
            If Not Validar_Periodo() Then Exit Sub

            ' The base condition gives the company code lists something to be appended to, and it
            ' leaves out rows whose company code is 0 or less.
            Dim wEmpresa As String = "(P.CD_EMPRESA > 0)"
            If Trim(ed_Empresa.Text) <> "" Then wEmpresa &= Monta_Filtro_Codigos("P.CD_EMPRESA", ed_Empresa.Text)
            Dim Dt_Inicial As String = "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)"
            Dim Dt_Final As String = "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_BALANCETE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_BALANCETE_SALDO_ANTERIOR WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Balancete."
            Application.DoEvents()
            ' The same insert runs twice: the period's postings go to TMP_BALANCETE, and every
            ' posting before the start date, with no lower limit, goes to
            ' TMP_BALANCETE_SALDO_ANTERIOR.
            For Each Destino As String() In {New String() {"TMP_BALANCETE", "L.DT_LANCAMENTO BETWEEN " & Dt_Inicial & " AND " & Dt_Final},
                                             New String() {"TMP_BALANCETE_SALDO_ANTERIOR", "L.DT_LANCAMENTO < " & Dt_Inicial}}
                ' A posting joins to both of its accounts, and each sum takes only its own side.
                ' For example, 100 debited to account A and credited to account B gives A a debit
                ' of 100 and B a credit of 100. GROUP BY leaves one row per company and account,
                ' marked with X_TIPO 0.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO." & Destino(0) & " (CD_USUARIO, CD_EMPRESA, CD_CONTA_CTB, DS_CONTA_CTB, X_TIPO, DS_CLASSIFICACAO, NR_NATUREZA, VL_DEBITO, VL_CREDITO) " &
                                          "SELECT " & Codigo_Usuario & ", P.CD_EMPRESA, P.CD_CONTA, P.DS_CONTA, 0, P.DS_CLASSIFICACAO, P.NR_NATUREZA, " &
                                          "SUM(CASE WHEN L.CD_CONTA_DEBITO = P.CD_CONTA THEN L.VL_VALOR ELSE 0 END), " &
                                          "SUM(CASE WHEN L.CD_CONTA_CREDITO = P.CD_CONTA THEN L.VL_VALOR ELSE 0 END) " &
                                          "FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB L " &
                                          "INNER JOIN DBO.TBL_CONTABIL_PLANO_CONTAS P ON P.CD_EMPRESA = L.CD_EMPRESA AND (P.CD_CONTA = L.CD_CONTA_DEBITO OR P.CD_CONTA = L.CD_CONTA_CREDITO) " &
                                          "WHERE " & wEmpresa & " AND " & Destino(1) &
                                          " GROUP BY P.CD_EMPRESA, P.CD_CONTA, P.DS_CONTA, P.DS_CLASSIFICACAO, P.NR_NATUREZA")
            Next

            ' Summary accounts go only into TMP_BALANCETE, with zero values and X_TIPO 1; they get
            ' their totals from the script run next.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_BALANCETE (CD_USUARIO, CD_EMPRESA, CD_CONTA_CTB, DS_CONTA_CTB, X_TIPO, DS_CLASSIFICACAO, NR_NATUREZA, VL_DEBITO, VL_CREDITO) " &
                                      "SELECT " & Codigo_Usuario & ", P.CD_EMPRESA, P.CD_CONTA, P.DS_CONTA, 1, P.DS_CLASSIFICACAO, P.NR_NATUREZA, 0, 0 " &
                                      "FROM DBO.TBL_CONTABIL_PLANO_CONTAS P WHERE " & wEmpresa & " AND P.X_TIPO = 1")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo das Contas."
            Application.DoEvents()
            ' The roll-up must run after both inserts, or the summary rows would miss the analytic
            ' amounts.
            ConexaoBd.CnBanco.Execute(GerarScriptAtualizarValoresCreditoDebitoBalancete())

            ' This runs after the previous-period rows have been inserted, and before the count
            ' check and printing.
            Balancete_Saldo_Anterior()

            If Not Busca_RecordCount("TMP_BALANCETE", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
