' Builds one user's predicted cash-flow snapshot for the financial report form. It checks the date
' and code-list filters and clears that user's earlier rows. It then fills
' TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO from payables, receivables, projections and optional
' sources, tagging each source with its own DS_ORIGEM code. The same filter text boxes are turned
' into a WHERE clause that is rebuilt for each group of sources, because each names its columns
' differently. After the inserts it may run the collection-due-date procedure, lets the user prune
' rows, computes account balances, and calls ObterSaldoFluxoCaixaPosicoes and then Relatorio.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Parametros
Imports Mivorio.Empresarial.Repositorio.Parametros
Imports MIVORIO.SERVICOS.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.TalsaRo


Imports System.Windows.Forms.DataVisualization.Charting
Imports dalroLor.Utilitarios_Excel

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole pipeline in one pass on the UI thread. It exits before any database change
    ''' when validation fails, and it exits after the inserts when the user ends up with no rows.
    ''' Any exception is caught at the end and reported, so rows already inserted stay in the temp
    ''' table until the next run's initial deletes.
    ''' </summary>
    Private Sub Posicoes()
        Try
            ' Each status update is followed by DoEvents so the status strip can repaint before
            ' the next long, blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' The checks below only flag controls through Provider_Erro and none of them returns.
            ' Every error is therefore collected and shown together by the Verifica_ErrorProvider
            ' check.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.")
            End If

            ' The order check runs only when both texts are dates, so CDate never sees invalid
            ' text here. For example, an initial date of the 10th and a final date of the 1st
            ' flags the initial-date box.
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.")
            End If

            ' The text must be a valid date, since it is later passed to FormatStandardDateTime
            ' and CDate.
            If Not IsDate(txtDataPosicao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDataPosicao, "Data Posição precisa ser informada.")
            End If

            ' The code-list fields are later pasted into SQL by replacing ';'. Each must therefore
            ' pass Lista_Codigos_Valida before any query is built.
            If Not Lista_Codigos_Valida(ed_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Informe apenas códigos numéricos separados por ';'.")
            End If

            If Not Lista_Codigos_Valida(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Informe apenas códigos numéricos separados por ';'.")
            End If

            If Not Lista_Codigos_Valida(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Informe apenas códigos numéricos separados por ';'.")
            End If

            If Not Lista_Codigos_Valida(ed_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Informe apenas códigos numéricos separados por ';'.")
            End If

            If Not Lista_Codigos_Valida(txt_Conta_Corrente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Informe apenas códigos numéricos separados por ';'.")
            End If

            If Not Lista_Codigos_Valida(txt_Carteira_Parcela.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "Informe apenas códigos numéricos separados por ';'.")
            End If

            ' When any control was flagged above, the user is warned and focus moves to a flagged
            ' control. The routine then leaves before Loading_Inicia or any delete runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia()

            ' The CD_LANCAMENTO > 0 seed lets every optional filter below append " AND ..."
            ' without checking whether it is the first condition.
            Dim sWhere As String = "(TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO > 0)"
            Dim nPrevisao As Long

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Removes only this user's rows from both temp tables, so other users' snapshots in
            ' the same tables are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            nPrevisao = 0

            ' Combo indexes 0 to 4 map one-to-one onto nPrevisao. Any other index, such as -1 with
            ' nothing selected, keeps the 0 set above. The value is passed to both SELECT
            ' builders.
            Select Case cmb_Vencimento_Cobranca.SelectedIndex
                Case 0 : nPrevisao = 0
                Case 1 : nPrevisao = 1
                Case 2 : nPrevisao = 2
                Case 3 : nPrevisao = 3
                Case 4 : nPrevisao = 4
            End Select

            ' The ';' list becomes an OR chain wrapped in parentheses so it stays inside the AND
            ' chain. For example, "1;3" gives "(...CD_EMPRESA = 1 OR ...CD_EMPRESA = 3)".
            If Trim(ed_Empresa.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR = " & Replace(txt_Entidade.Text, ";", " OR TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
            Application.DoEvents()

            If Trim(ed_Filial.Text) <> "" Then
                ' Filial uses IN instead of an OR chain. For example, "2;5" becomes "CD_FILIAL IN
                ' (2,5)".
                sWhere = sWhere & " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL IN (" & Replace(ed_Filial.Text, ";", ",") & ")"
            End If

            ' The account and parcel-wallet fragments start empty so they can be concatenated
            ' below unconditionally when no filter is given.
            Dim sWhere_x_Caixa As String = String.Empty
            Dim sWhere_x_Caixa_Cheques_Emitidos As String = String.Empty
            Dim sWhere_x_Caixa_Carteira As String = String.Empty
            Dim sWhere_x_Caixa_Parcela_Receber As String = String.Empty
            Dim sWhere_DDA As String = String.Empty
            Dim sWhere_x_Caixa_Parcela As String = String.Empty
            Dim sWhere_x_Carteira_Parcela_Receber As String = String.Empty

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                ' The account list is converted once to a comma list and reused. Each fragment
                ' targets the account column of a different source: DDA, fluxo, receivable parcel,
                ' or wallet fluxo.
                Dim sContasCorrentes As String = Replace(txt_Conta_Corrente.Text, ";", ",")

                sWhere_x_Caixa = String.Format(" AND CD_CONTA_CORRENTE_DDA IN( {0} ) ", sContasCorrentes)
                ' For payable parcels, a row matches when either its DDA account or its fluxo
                ' account is in the list.
                sWhere_x_Caixa_Parcela = String.Format(" And (CD_CONTA_CORRENTE_DDA IN( {0} ) Or CD_CONTA_CORRENTE_FLUXO IN( {1} ) ) ", sContasCorrentes, sContasCorrentes)

                sWhere_x_Caixa_Cheques_Emitidos = String.Format(" AND CD_CONTA_CORRENTE IN( {0} ) ", sContasCorrentes)
                sWhere_x_Caixa_Parcela_Receber = String.Format(" AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONTA_CORRENTE IN( {0} ) ", sContasCorrentes)
                sWhere_x_Caixa_Carteira = String.Format(" AND TBL_FINANCEIRO_CARTEIRA.CD_CONTA_CORRENTE_FLUXO IN( {0} ) ", sContasCorrentes)
                sWhere_DDA = String.Format(" AND CD_CONTA_CORRENTE_DDA IN( {0} ) ", sContasCorrentes)

            End If

            ' Assigning sWhere_x_Caixa_Parcela here replaces the account condition set above for
            ' payable parcels. The receivable wallet condition goes into its own variable and is
            ' added next to the receivable account fragment.
            If Trim(txt_Carteira_Parcela.Text) <> "" Then
                sWhere_x_Caixa_Parcela = " AND (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_CARTEIRA = " & Replace(txt_Carteira_Parcela.Text, ";", " OR TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_CARTEIRA = ") & ")"
                sWhere_x_Carteira_Parcela_Receber = " AND (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CARTEIRA = " & Replace(txt_Carteira_Parcela.Text, ";", " OR TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CARTEIRA = ") & ")"
            End If

            ' Index 0 filters by parcel due date and index 1 by title issue date; any other index
            ' adds no date range. Dates are written as yyyy-MM-dd and read with CONVERT style 102,
            ' so the server parses them the same way whatever the client's regional format.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 : sWhere = sWhere + " AND (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 1 : sWhere = sWhere + " AND (TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
            End Select

            Dim Sql As String

            ' MontarSelectFinanceiroFluxoDeCaixaPrevistoPosicoesContasAPagar builds the SELECT for
            ' payables. It receives the base filter plus the wallet-fluxo and parcel fragments,
            ' the position date formatted by FormatStandardDateTime, and nPrevisao. Its output
            ' columns must line up, in order, with this insert list.
            Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM,DT_POSICAO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_ARECEBER, VL_APAGAR, VL_ARECEBER_PROJECOES, VL_APAGAR_PROJECOES, X_VISUALIZA_FLUXO, NR_DIAS_ADIONADADOS, NR_DIAS_ADIONADADOS_CARTEIRA)  " & MontarSelectFinanceiroFluxoDeCaixaPrevistoPosicoesContasAPagar(sWhere + sWhere_x_Caixa_Carteira + sWhere_x_Caixa_Parcela, FormatStandardDateTime(txtDataPosicao.Text), nPrevisao) & " "
            CnBanco.Execute(Sql)

            Sql = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
            Application.DoEvents()

            ' sWhere is rebuilt from scratch because receivables use the ARECEBER tables and
            ' CD_CLIENTE where payables use CD_FORNECEDOR. The filter values themselves are the
            ' same.
            sWhere = "(TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)"

            If Trim(ed_Empresa.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                sWhere = sWhere & " AND (TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                sWhere = sWhere & " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL IN (" & Replace(ed_Filial.Text, ";", ",") & ")"
            End If

            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 : sWhere = sWhere + " AND (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 1 : sWhere = sWhere + " AND (TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
            End Select

            ' Receivables get the receivable-parcel account fragment and the receivable-parcel
            ' wallet fragment instead of the payable ones.
            Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM,DT_POSICAO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_ARECEBER, VL_APAGAR, VL_ARECEBER_PROJECOES, VL_APAGAR_PROJECOES, X_VISUALIZA_FLUXO, NR_DIAS_ADIONADADOS, NR_DIAS_ADIONADADOS_CARTEIRA)  " & MontarSelectFinanceiroFluxoDeCaixaPrevistoPosicoesContasAReceber(sWhere + sWhere_x_Caixa_Parcela_Receber + sWhere_x_Carteira_Parcela_Receber, FormatStandardDateTime(txtDataPosicao.Text), nPrevisao) & " "
            CnBanco.Execute(Sql)
            Sql = ""

            Application.DoEvents()

            ' The third version uses bare column names for the SRE_ views below. It is written
            ' with CD_CLIENTE, which each insert renames with Replace where its view uses another
            ' column.
            sWhere = "(CD_LANCAMENTO > 0)"

            If Trim(ed_Empresa.Text) <> "" Then
                sWhere = sWhere & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                sWhere = sWhere & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                sWhere = sWhere & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                sWhere = sWhere & " AND CD_FILIAL IN (" & Replace(ed_Filial.Text, ";", ",") & ")"
            End If

            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 : sWhere = sWhere & " AND (DT_VENCIMENTO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
                Case 1 : sWhere = sWhere & " AND (DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)" & ")"
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Receber."
            Application.DoEvents()

            ' Receivable projections are tagged 'CRP' and only unpaid rows (DT_PAGAMENTO IS NULL)
            ' are taken. CD_LANCAMENTO also fills NR_DOCUMENTO, and VL_PARCELA fills the parcel,
            ' balance and projection values. The DDA fragment is appended after the parenthesized
            ' filter.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER_PROJECOES) " & _
                            "SELECT " & vbTab & "                      " & vbTab & vbTab & "         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CRP',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES WHERE (" & Replace(sWhere, "CD_CLIENTE", "CD_ENTIDADE") & ") AND (DT_PAGAMENTO IS NULL)" & sWhere_DDA)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Pagar."
            Application.DoEvents()
            ' Payable projections are tagged 'CPP' and take only rows with X_GEROU_CP = 0 that are
            ' unpaid or paid after the position date; a row paid exactly on the position date is
            ' left out. DT_POSICAO is filled through the {0} placeholder.
            Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR_PROJECOES,DT_POSICAO) " & _
                "SELECT " & vbTab & "                " & vbTab & vbTab & "     " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CPP',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA,{0} FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_PROJECOES WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & _
                Replace(sWhere, "CD_CLIENTE", "CD_ENTIDADE") & ") AND (X_GEROU_CP = 0) AND (DT_PAGAMENTO > " & FormatStandardDateTime(txtDataPosicao.Text) & " OR DT_PAGAMENTO IS NULL) " & sWhere_DDA
            CnBanco.Execute(Sql)

            Sql = ""

            ' Each optional source below is added only when its combo is at index 1; any other
            ' index skips that source.
            If (cmb_Pedidos_Previsao_Fluxo.SelectedIndex = 1) Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Pedidos."
                Application.DoEvents()

                ' Order projections are tagged 'PED' and written to VL_ARECEBER, not to a
                ' _PROJECOES column. They use >=, so a row paid on the position date itself is
                ' kept, unlike 'CPP'. Here the payment test sits inside the outer parentheses.
                Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER,DT_POSICAO) " & _
                    "SELECT " & vbTab & "                      " & vbTab & vbTab & "  " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'PED',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA,{0} FROM DBO.SRE_FINANCEIRO_PREVISAO_PEDIDOS WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & _
                    Replace(sWhere, "CD_CLIENTE", "CD_ENTIDADE") & " AND (DT_PAGAMENTO >= " & FormatStandardDateTime(txtDataPosicao.Text) & " OR DT_PAGAMENTO IS NULL) )"

                CnBanco.Execute(Sql)
                Sql = ""

            End If

            If (cmb_Cheques_AReceber_Previsao_Fluxo.SelectedIndex = 1) Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques a Receber."
                Application.DoEvents()

                ' Received cheques are tagged 'CHQ' and use sWhere unchanged, since this view
                ' exposes CD_CLIENTE. The parcel number and parcel count are fixed at 1. There is
                ' no payment-date test, and the cheque account fragment filters CD_CONTA_CORRENTE.
                Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER,DT_POSICAO) " & _
                    "SELECT " & vbTab & "                      " & vbTab & vbTab & "   " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CHQ',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA,{0} FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & _
                    sWhere & " ) " & sWhere_x_Caixa_Cheques_Emitidos
                CnBanco.Execute(Sql)
                Sql = ""

            End If

            If (cmb_Cheques_Emitidos_Previsao_Fluxo.SelectedIndex = 1) Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques Emitidos em Aberto."
                Application.DoEvents()

                ' Issued cheques are tagged 'CHE' and written to VL_APAGAR. They keep unpaid rows
                ' or rows paid on or after the position date, filtered by the DDA account
                ' fragment.
                Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR,DT_POSICAO) " & _
                      "SELECT " & vbTab & "                      " & vbTab & vbTab & "   " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CHE',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA,{0} FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS_APAGAR WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & sWhere & _
                      ") AND (DT_PAGAMENTO >= " & FormatStandardDateTime(txtDataPosicao.Text) & " OR DT_PAGAMENTO IS NULL) " & sWhere_x_Caixa
                CnBanco.Execute(Sql)
                Sql = ""

            End If

            ' The purchase-order view names the entity column CD_FORNECEDOR, so sWhere is
            ' rewritten here and keeps that form for the rest of the method.
            If sWhere.Contains("CD_CLIENTE") Then
                sWhere = sWhere.Replace("CD_CLIENTE", "CD_FORNECEDOR")
            End If

            If cmb_Buscar_Ordem_Compra.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques Emitidos em Aberto."
                Application.DoEvents()

                ' Rows tagged 'ORC' put VL_PARCELA minus VL_MATERIAIS_NF_ENTRADA into VL_APAGAR.
                ' For example, 1000 and 400 give VL_APAGAR 600, while VL_PARCELA and VL_SALDO stay
                ' at 1000.
                Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR,DT_POSICAO) " & _
                      "SELECT " & vbTab & "                      " & vbTab & vbTab & "   " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'ORC',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA - VL_MATERIAIS_NF_ENTRADA,{0} FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & sWhere &
                      ") AND (DT_PAGAMENTO >= " & FormatStandardDateTime(txtDataPosicao.Text) & " OR DT_PAGAMENTO IS NULL) " & sWhere_x_Caixa

                CnBanco.Execute(Sql)
                Sql = ""

            End If

            ' This block depends on the same cmb_Buscar_Ordem_Compra index as the block above, so
            ' the two run together.
            If cmb_Buscar_Ordem_Compra.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Ordem de Serviço."

                Application.DoEvents()

                Sql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO," & Space(10) & "CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR,DT_POSICAO) " & _
                      "SELECT " & vbTab & "                      " & vbTab & vbTab & "   " & Codigo_Usuario & String.Format(" , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'ORC',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA - VL_MATERIAIS_NF_ENTRADA ,{0} FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA WHERE (", FormatStandardDateTime(txtDataPosicao.Text)) & sWhere &
                      ")  AND (DT_PAGAMENTO >= " & FormatStandardDateTime(txtDataPosicao.Text) & " OR DT_PAGAMENTO IS NULL) " & sWhere_x_Caixa

                CnBanco.Execute(Sql)
                Sql = ""

            End If


            frm_Principal.st_Status.Text = "Aguarde... Verificando Dias Cobrança."
            Application.DoEvents()


            ' Busca_Count returns text, and anything non-numeric, such as an empty result, is
            ' treated as zero before CDbl. The count checks whether any inserted row already
            ' carries added days.
            Dim nCountDias As String = Busca_Count("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "NR_DIAS_ADIONADADOS > 0 AND CD_USUARIO = " & Codigo_Usuario)
            If Not IsNumeric(nCountDias) Then nCountDias = 0
            ' SP_VENCIMENTO_COBRANCA runs for this user when a non-zero collection option was
            ' chosen or any row has NR_DIAS_ADIONADADOS > 0. With index 0 and no such rows it is
            ' skipped.
            If cmb_Vencimento_Cobranca.SelectedIndex <> 0 Or CDbl(nCountDias) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculdando Vencimento Cobrança."
                Application.DoEvents()
                CnBanco.Execute("SP_VENCIMENTO_COBRANCA " & Codigo_Usuario)
            End If

            sWhere = String.Empty

            ' The busy indicator is closed here, before the early exit below, so that exit does
            ' not leave it showing.
            Loading_Fim()

            ' When the user has no rows, nothing more happens: no pruning, no balances and no
            ' report.
            If Not Busca_RecordCount("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            ' At filter index 1 the search form is opened through Centra_Pesquisa. Then this
            ' user's rows with X_VISUALIZA_FLUXO = 0 are deleted, so only flagged rows reach the
            ' balance and report steps.
            If cmb_Filtro_Fluxo_Caixa_Previsto.SelectedIndex = 1 Then
                Centra_Pesquisa(frm_Pesq_Rel_Financeiro_Fluxo_Caixa)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Fluxo de Caixa."
                Application.DoEvents()

                CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO WHERE X_VISUALIZA_FLUXO = 0 AND CD_USUARIO = " & Codigo_Usuario)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Informações de Saldo."
            Application.DoEvents()

            ' Balances are requested for the day after the position date; for example, a position
            ' of the 31st passes the 1st of the next month. The raw account text, still ';'
            ' separated, is passed along with the form name and 1.
            Calcula_Saldo_Conta_Corrente(CDate(txtDataPosicao.Text).AddDays(1), Me.Name, txt_Conta_Corrente.Text, 1)
            ' These two calls come after the temp table is final and after the balance step, so
            ' they see the pruned rows and the fresh balances.
            ObterSaldoFluxoCaixaPosicoes()
            Relatorio()

            Loading_Fim()

        Catch ex As Exception
            ' The message adds the current method's name, found by reflection, and the error is
            ' handled here rather than rethrown to the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


End Class
