' Builds the data behind a DRE-style accounting report for the logged-in user. The dates on the
' form are validated first, then the company's expense-account parameters are read. The user's
' rows in TMP_CONTABIL_DRE are cleared, and the table is refilled through a chain of INSERT ...
' SELECT statements over sales, service, point-of-sale, return, cost and expense sources. One
' filter string, built from the company, branch and date fields, is shared by every insert; it is
' rewritten from DT_EMISSAO to DT_LANCAMENTO before the expense sources are read. Relatorio is
' called only when rows for the user exist, and any exception is routed to Trata_Erros.
Imports Newtonsoft.Json
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Consts
Imports Mivorio.Empresarial.Negocios.RelatoriosContabil
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass: validation, filter building, temporary-table population
    ''' and the final Relatorio call. Every step reads form controls directly, so it must run on the
    ''' UI thread.
    ''' </summary>
    Private Sub Contabil_DRE()

        Try
            ' Each status change is followed by Application.DoEvents so the label repaints before
            ' the next blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' These checks register errors on the shared ErrorProvider rather than stopping. All
            ' problems are collected first and then judged together at the Verifica_ErrorProvider
            ' call.
            If Not IsDate(txt_DtInicial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft) 'UI
            If Not IsDate(txt_DtFinal.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft) 'UI
            ' The order check runs only when both fields parse as dates. For example, an initial
            ' day 10 and a final day 1 of the same month flags txt_DtInicial.
            If ((IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text)) AndAlso (CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text))) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft) 'UI

            ' Given this branch, a True result means at least one field is still flagged. The
            ' method then focuses the first faulty field and leaves before touching any table.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Each parameter defaults to "0", so a missing configuration row or a NULL column
            ' leaves it at zero. That zero feeds the all-parameters check before the expense
            ' inserts.
            Dim vcd_conta_despesas_administrativas As String = "0"
            Dim vcd_conta_despesas_vendas As String = "0"
            Dim vcd_conta_despesas_financeiras As String = "0"
            Dim vcd_conta_provisao_csll As String = "0"
            Dim vcd_conta_despesas_gerais As String = "0"
            Dim dts_retorno As New DataSet

            ' Only the first row of the first table is read. With no table or no rows, every
            ' parameter keeps its "0" default.
            dts_retorno = Get_Configuracoes_Empresa()
            If dts_retorno.Tables.Count > 0 Then
                If dts_retorno.Tables(0).Rows.Count > 0 Then
                    If Not IsDBNull(dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_ADMINISTRATIVAS")) Then vcd_conta_despesas_administrativas = dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_ADMINISTRATIVAS").ToString
                    If Not IsDBNull(dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_VENDA")) Then vcd_conta_despesas_vendas = dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_VENDA").ToString
                    If Not IsDBNull(dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_FINANCEIRAS")) Then vcd_conta_despesas_financeiras = dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_FINANCEIRAS").ToString
                    vcd_conta_provisao_csll = dts_retorno.Tables(0).Rows(0).Item("PR_PROVISAO_CSLL").ToString
                    If Not IsDBNull(dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_GERAIS")) Then vcd_conta_despesas_gerais = dts_retorno.Tables(0).Rows(0).Item("PR_DESPESAS_GERAIS").ToString
                End If
            End If

            ' Starts with an always-present predicate so every clause added later can begin with
            ' AND.
            Dim vsQuery_Condicao As String = ""
            vsQuery_Condicao = " CD_LANCAMENTO > 0"

            ' Paired with Loading_Fim(False) after the inserts; the catch block does not call
            ' Loading_Fim.
            Procedures.Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Deleting only this user's rows leaves other users' data in the shared table intact.
            ' It must run before the inserts, or rows from an earlier run would be counted again.
            ConexaoBd.CnBanco.Execute(("DELETE FROM DBO.TMP_CONTABIL_DRE WHERE (CD_USUARIO = " & Codigo_Usuario & ")"))

            ' Each ';'-separated code goes through Val and CLng, so text becomes a number and junk
            ' becomes 0. For example, "1;02;x" yields "(CD_EMPRESA = 1 OR CD_EMPRESA = 2 OR
            ' CD_EMPRESA = 0)". A trailing ';' likewise adds "OR CD_EMPRESA = 0". The parentheses
            ' keep the ORs inside the AND chain.
            If Trim(ed_Empresa.Text) <> "" Then vsQuery_Condicao = vsQuery_Condicao & " AND (CD_EMPRESA = " & Join(ed_Empresa.Text.Split(";"c).Select(Function(vsCodigo) CStr(CLng(Val(vsCodigo)))).ToArray(), " OR CD_EMPRESA = ") & ")"
            ' Same parsing and OR grouping as the company filter, applied to branches.
            If Trim(ed_Filial.Text) <> "" Then vsQuery_Condicao = vsQuery_Condicao & " AND (CD_FILIAL = " & Join(ed_Filial.Text.Split(";"c).Select(Function(vsCodigo) CStr(CLng(Val(vsCodigo)))).ToArray(), " OR CD_FILIAL = ") & ")"

            ' Index 0 filters on emission date. Any other index, including -1 when nothing is
            ' selected, filters on the competence month instead.
            If Trim(CStr(cmbTipoDataDre.SelectedIndex)) = 0 Then
                ' BETWEEN is inclusive, and both bounds are converted from yyyy-MM-dd text, so
                ' each is midnight of its day.
                vsQuery_Condicao = vsQuery_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            Else
                ' The start is snapped to day 1 of its month, because competence values are
                ' compared as first-of-month dates. An initial day 15 of month 3 becomes day 1 of
                ' month 3.
                Dim dtMesInicio = Format(New Date(CDate(txt_DtInicial.Text).Year, CDate(txt_DtInicial.Text).Month, 1), "yyyy-MM-dd")

                ' The competence column is prefixed with '01/' to form a full date and converted
                ' without a style code. Its reading therefore follows the SQL Server session's
                ' date format. The final bound is not snapped, so a final date on day 10 of a
                ' month still includes that month's competence, since day 1 is at or before day
                ' 10. Rows with no competence are excluded.
                vsQuery_Condicao = String.Concat(vsQuery_Condicao, String.Format(" AND DT_COMPETENCIA_DESDOBRAMENTO IS NOT NULL AND (CONVERT(DATETIME, CONCAT('01/', DT_COMPETENCIA_DESDOBRAMENTO)) " &
                "BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtMesInicio, Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))

            End If

            ' Each helper's result is placed after FROM, so it must yield a table name or an
            ' aliased subquery exposing the listed columns. Client becomes CD_ENTIDADE and
            ' emission date becomes DT_LANCAMENTO.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO, NR_QUANTIDADE, NR_DOCUMENTO,    CD_USUARIO) " &
                            "SELECT							  CD_LANCAMENTO,		  2, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,    VL_TOTAL_NF,   NR_QUANTIDADE, NR_DOCUMENTO, " & Codigo_Usuario &
                            String.Format("	FROM {0} WHERE ", ObterSqlRelatorioFaturamento) & vsQuery_Condicao))

            ' Service invoices reuse origin 2 'NFV', so the report sees them together with product
            ' sales. Only CD_STATUS = 2 rows are taken, and a NULL document number is stored as 0.
            ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO, NR_QUANTIDADE, NR_DOCUMENTO,    CD_USUARIO) " &
                            "SELECT							  CD_LANCAMENTO,		  2, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,    VL_TOTAL_NF,   NR_QUANTIDADE, ISNULL(NR_DOCUMENTO, 0), " & Codigo_Usuario &
                            String.Format("	FROM {0} WHERE (CD_STATUS = 2) AND ", ObterSqlRelatorioFaturamentoServico) & vsQuery_Condicao))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupons Fiscais."
            Application.DoEvents()
            ' Point-of-sale receipts go in as origin 12 'PDV', with the receipt number stored as
            ' the document number.
            ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO, NR_QUANTIDADE, NR_DOCUMENTO,	    CD_USUARIO) " &
                            "SELECT							   CD_LANCAMENTO,		 12, 'PDV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,    VL_TOTAL_NF,   NR_QUANTIDADE, NR_CUPOM_FISCAL, " & Codigo_Usuario &
                            String.Format(" FROM {0} WHERE ", ObterSqlRelatorioFaturamentoPdv) & vsQuery_Condicao))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Devoluções."
            Application.DoEvents()
            ' Returns go in as origin 7 'DEV' and use VL_TOTAL rather than VL_TOTAL_NF.
            ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO, NR_QUANTIDADE,  NR_DOCUMENTO, CD_USUARIO) " &
                            "SELECT	   							   CD_LANCAMENTO,         7,     'DEV', CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,	   VL_TOTAL,   NR_QUANTIDADE,  ISNULL(NR_DOCUMENTO, 0), " & Codigo_Usuario &
                            String.Format(" FROM {0} WHERE ", ObterSqlRelatorioOutrasNotasDevolucao) & vsQuery_Condicao))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação."
            Application.DoEvents()
            ' Operation cost, origin 6 'CMP', uses average cost from two sources joined by UNION
            ' ALL, with the filter appended to each SELECT separately. UNION ALL keeps duplicates,
            ' so a row present in both sources is inserted twice.
            ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,   NR_QUANTIDADE, NR_DOCUMENTO,                         CD_USUARIO) " &
                            "SELECT							   CD_LANCAMENTO,		  6, 'CMP',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,    VL_CUSTO_MEDIO,  NR_QUANTIDADE, NR_DOCUMENTO,                    " & Codigo_Usuario &
                            String.Format(" FROM {0} WHERE ", ObterSqlRelatorioFaturamentoDRE) & vsQuery_Condicao &
                            " UNION ALL " &
                            "SELECT							   CD_LANCAMENTO,		  6, 'CMP',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,    VL_CUSTO_MEDIO,  NR_QUANTIDADE, NR_CUPOM_FISCAL AS NR_DOCUMENTO, " & Codigo_Usuario &
                            String.Format(" FROM {0} WHERE ", ObterSqlRelatorioFaturamentoPdv) & vsQuery_Condicao))

            ' The expense views expose DT_LANCAMENTO rather than DT_EMISSAO, so the date clause is
            ' rewritten textually. This must follow all the sales inserts above, which still need
            ' DT_EMISSAO. The competence clause contains no DT_EMISSAO and passes through
            ' unchanged.
            vsQuery_Condicao = Replace(vsQuery_Condicao, "DT_EMISSAO", "DT_LANCAMENTO")

            ' The CSLL parameter is not part of this test. A parameter value that CDbl cannot
            ' convert raises an exception, which ends in the catch block.
            If CDbl(vcd_conta_despesas_administrativas) = "0" AndAlso CDbl(vcd_conta_despesas_vendas) = "0" AndAlso CDbl(vcd_conta_despesas_financeiras) = "0" AndAlso CDbl(vcd_conta_despesas_gerais) = "0" Then
                'Não Existe nenhum Parametro de Despesa definido.

                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,    CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA  WHERE " & vsQuery_Condicao))

                ' Every expense insert shares one mapping: NR_DESPESA_DRE 1 to 4 becomes origin 25
                ' to 28 with DADM, DVEN, DFIN or DGRL. Any other value, including NULL, becomes
                ' 999 'NNN'. For example, 3 gives 27 'DFIN'. Quantity is fixed at 1.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,    CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),   " & Codigo_Usuario &
                            " FROM     dbo.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS  WHERE " & vsQuery_Condicao))

                ' Payable titles, their settlements and their installments are three separate
                ' views. No deduplication is done across them, so a launch present in more than
                ' one is inserted once per view.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR WHERE " & vsQuery_Condicao))

                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,    CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),   " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE " & vsQuery_Condicao))

                ' Installments use the same date and company/branch filter as every other expense
                ' view.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_PARCELAS WHERE " & vsQuery_Condicao))

                ' Freight-document costs use the same mapping, so they land under whichever of the
                ' four expense groups their NR_DESPESA_DRE selects.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_CTE WHERE " & vsQuery_Condicao))

                ' Daily entries and daily exits go to the same expense codes. VL_CUSTO is taken as
                ' stored in each view, with no sign change applied here.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE " & vsQuery_Condicao))

                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE " & vsQuery_Condicao))

                ' Unlike its neighbours, this insert does not list NR_QUANTIDADE. That column is
                ' left to the table's default instead of being set to 1.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE " & vsQuery_Condicao))

                ' Service-order item costs keep the fixed quantity of 1, like the other expense
                ' inserts.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL,1,              CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_ORDEM_SERVICO_ITENS WHERE " & vsQuery_Condicao))

                ' These point-of-sale expense rows are separate from the 'CMP' cost rows inserted
                ' earlier; they are classified only through NR_DESPESA_DRE.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	    ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM     dbo.SRE_CUSTOS_PDV WHERE " & vsQuery_Condicao))

                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO)  " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_REQUISICAO WHERE " & vsQuery_Condicao))

                ' Requisition entries are read from their own view, separate from the requisition
                ' costs inserted just above.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_REQUISICAO_ENTRADAS WHERE " & vsQuery_Condicao))

                ' Receivable titles, settlements and installments again come from three views with
                ' no deduplication between them.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_TITULOS_ARECEBER WHERE " & vsQuery_Condicao))

                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,	     ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE " & vsQuery_Condicao))

                ' Last expense source; after it the table holds everything the report will read
                ' for this user.
                ConexaoBd.CnBanco.Execute(("INSERT INTO dbo.TMP_CONTABIL_DRE (CD_LANCAMENTO, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, NR_QUANTIDADE, CD_ENTIDADE, DT_LANCAMENTO, VL_LANCAMENTO,  NR_DOCUMENTO,   CD_USUARIO) " &
                            "SELECT CD_LANCAMENTO, CASE WHEN NR_DESPESA_DRE = 1 THEN 25 WHEN NR_DESPESA_DRE = 2 THEN 26 WHEN NR_DESPESA_DRE = 3 THEN 27 WHEN NR_DESPESA_DRE = 4 THEN 28 ELSE 999 END, CASE WHEN NR_DESPESA_DRE = 1 THEN 'DADM' WHEN NR_DESPESA_DRE = 2 THEN 'DVEN' WHEN NR_DESPESA_DRE = 3 THEN 'DFIN' WHEN NR_DESPESA_DRE = 4 THEN 'DGRL' ELSE 'NNN' END,     CD_ITEM, CD_EMPRESA, CD_FILIAL, 1,             CD_ENTIDADE, DT_LANCAMENTO, VL_CUSTO,		 ISNULL(NR_DOCUMENTO, 0),    " & Codigo_Usuario &
                            " FROM    dbo.SRE_CUSTOS_TITULOS_ARECEBER_PARCELAS WHERE " & vsQuery_Condicao))
            End If

            vsQuery_Condicao = String.Empty

            ' Ends the loading indicator started before the table cleanup.
            Procedures.Loading_Fim(False)

            ' When no row exists for this user, the method exits without calling Relatorio. The
            ' status bar then keeps the last progress message rather than "Pronto.".
            If Busca_RecordCount("TMP_CONTABIL_DRE", "CD_USUARIO = " & Codigo_Usuario) <> True Then
                Exit Sub
            End If

            ' Relatorio runs only after the temporary table has been refilled for this user.
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure ends here: date parsing, parameter conversion or any SQL statement. The
            ' method name is appended to the message. Rows inserted before the failure stay in the
            ' table until the next run's delete.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
