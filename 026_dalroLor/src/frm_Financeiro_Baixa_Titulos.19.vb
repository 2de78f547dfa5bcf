' Creates receipt records for the installments ticked on the selected tab of the title-settlement
' form, then prints them together as one collective report. Relatorio_Recibos makes two passes
' over that tab's grid, either "Contas a Receber" or "Contas a Pagar". The first pass inserts a
' TBL_FINANCEIRO_RECIBO row for each qualifying ticked installment that has no receipt yet. It
' also adds that installment to the selection formula kept in the shared Ds_Formula_Relatorio. The
' second pass only decides whether any row is ticked, and the report call then runs with the
' formula the first pass left behind.
Imports Mivorio.Empresarial.Entities.Enum
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoDeskManager

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only on the grid of the active tab, chosen by comparing the tab caption text. A
    ''' caption matching neither case skips both loops, leaves the formula empty and ends at the
    ''' "Nenhum Recibo a Imprimir." message. Each INSERT is issued as a separate CnBanco.Execute
    ''' call while the loop runs, so the database work happens before the report is configured.
    ''' </summary>
    Private Sub Relatorio_Recibos()
        Try
            ' Row index shared by all four grid loops below.
            Dim xRegistros As Integer
            ' Both values are overwritten from the row's cells before every INSERT, so nothing
            ' carries over from one row to the next.
            Dim xMulta, xJuros As Double
            ' Set only by the second pass. It controls whether the report is configured or the
            ' "Nenhum Registro a Imprimir." warning is shown.
            Dim X_Imprimir As Boolean = False

            ' An empty grid ends the method silently, before any status text or message.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"
                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub
                Case "Contas a Pagar"
                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub
            End Select
            ' Starts at zero because the sums below only read these after assigning them per row.
            xMulta = 0
            xJuros = 0

            ' Ds_Formula_Relatorio is not declared in this method. Resetting it here keeps filter
            ' groups from an earlier run out of this report.
            Ds_Formula_Relatorio = ""

            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"

                    ' Commits any cell still being edited, so a checkbox the user just clicked is
                    ' seen in X_BAIXAR.
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    ' Receivables pass: a row is used only if X_BAIXAR is 1, _X_CHEQUE is 0 and
                    ' VL_RECEBIDO is above zero.
                    For xRegistros = 0 To dgv_Contas_AReceber.RowCount - 1

                        ' A DBNull tick cell means the row was never ticked, and skipping it
                        ' avoids comparing DBNull with 1.
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(xRegistros).Cells("X_BAIXAR").Value) Then


                            ' Uses And rather than AndAlso, so both cells are read for every
                            ' non-null row. Rows flagged as cheque never get a receipt here and
                            ' never enter the filter.
                            If dgv_Contas_AReceber.Rows(xRegistros).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(xRegistros).Cells("_X_CHEQUE").Value = 0 Then

                                If dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_RECEBIDO").Value > 0 Then

                                    ' With a settlement id present, receipts are keyed per
                                    ' settlement, so one installment can hold one receipt per
                                    ' settlement. Without an id, the Else branch allows only one
                                    ' receipt per launch, installment and item.
                                    If Not IsDBNull(dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value) AndAlso Not dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value Is Nothing Then

                                        ' Inserts only when no receipt exists yet for this launch,
                                        ' installment, item and settlement id. A row that already
                                        ' has one still reaches the filter code below, so it is
                                        ' reprinted without a duplicate insert.
                                        If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND CD_ITEM = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value & "AND CD_ID_BAIXA = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value) <= 0 Then

                                            ' Cell values are converted late-bound into the Double
                                            ' locals.
                                            xJuros = dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_JURO").Value
                                            xMulta = dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_MULTA_REC").Value

                                            ' When penalties are not kept separate, the penalty is
                                            ' folded into interest. Example: VL_JURO 3 and
                                            ' VL_MULTA_REC 2 give xJuros 5 and xMulta 0, so
                                            ' VL_MULTA is stored as 0.
                                            If X_Gerar_Multa_Separado = False Then
                                                xJuros += xMulta
                                                xMulta = 0
                                            End If


                                            ' DoEvents lets the status bar repaint while the loop
                                            ' keeps the UI thread busy.
                                            frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                            Application.DoEvents()
                                            ' The receipt amount is VL_RECEBIDO - xMulta - xJuros
                                            ' + VL_DESCONTO, and VL_TOTAL is VL_PARCELA + xJuros +
                                            ' xMulta - VL_DESCONTO. Example: received 105,
                                            ' instalment 100, interest 5, penalty 0, discount 0
                                            ' give VL_RECIBO 100 and VL_TOTAL 105. Replace swaps a
                                            ' decimal comma for a dot, so 100,5 becomes 100.5.
                                            ' Dates go as yyyy-MM-dd text converted on the server.
                                            ' Apostrophes in the document number and customer name
                                            ' are doubled. DS_EXTENSO gets a leading space before
                                            ' NumeroToExtenso's text.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO " &
                                                            "(    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT, " &
                                                            "          CD_LANCAMENTO_CR,                                                           CD_ENTIDADE, " &
                                                            "                                                                CD_ITEM, " &
                                                            "                                                                         DS_EXTENSO, " &
                                                            "                                                                                                  DS_REFERENTE, " &
                                                            "                                                                                                                     CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_RECIBO, " &
                                                            "                                                                                                                                                                                                                    VL_JURO, " &
                                                            "                            VL_MULTA, " &
                                                            "                           VL_TOTAL, " &
                                                            "                                                                                                                                                                              VL_DESCONTO, " &
                                                            "                                                                                                                 VL_SALDO, " &
                                                            "                                                                                                                 NR_DOCUMENTO, " &
                                                            "                                                             NR_PARCELA, " &
                                                            "                                         DT_VENCIMENTO, " &
                                                            "                                                                                                                    DT_RECIBO, " &
                                                            "                                                                                                                                DS_NOMINAL, CD_ID_BAIXA)VALUES " &
                                                            "                               (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("CD_CLIENTE").Value & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value & ", ' " & NumeroToExtenso(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_RECEBIDO").Value) & "', 'RECEBIMENTO DOCUMENTO " & Convert.ToString(dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_DOCUMENTO").Value).Replace("'", "''") & "', 35, " &
                                                            "             GETDATE(),   GETDATE(),  " & Replace(CDbl(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_RECEBIDO").Value) - xMulta - xJuros + CDbl(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value), ",", ".") & ", " & Replace(xJuros, ",", ".") & ", " & Replace(xMulta, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_PARCELA").Value + xJuros + xMulta - dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_SALDO").Value, ",", ".") & ", " & Formatar_Valor_Sql(dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_DOCUMENTO").Value) & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_AReceber.Rows(xRegistros).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_AReceber.Rows(xRegistros).Cells("DT_PAGAMENTO_CR").Value), "yyyy-MM-dd") & "', 102), '" & Convert.ToString(dgv_Contas_AReceber.Rows(xRegistros).Cells("DS_CLIENTE").Value).Replace("'", "''") & "' , " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value & ")")

                                        End If
                                    Else
                                        ' Duplicate check for rows without a settlement id,
                                        ' matching on launch, installment and item only.
                                        If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND CD_ITEM = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value) <= 0 Then

                                            ' Same interest and penalty folding as the
                                            ' settlement-id branch, applied to this row's cells.
                                            xJuros = dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_JURO").Value
                                            xMulta = dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_MULTA_REC").Value

                                            If X_Gerar_Multa_Separado = False Then
                                                xJuros += xMulta
                                                xMulta = 0
                                            End If


                                            frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                            Application.DoEvents()
                                            ' Same column values and amount formulas as the
                                            ' settlement-id insert, but CD_ID_BAIXA is left out of
                                            ' both the column list and the VALUES list.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO " &
                                                            "(    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT, " &
                                                            "          CD_LANCAMENTO_CR,                                                           CD_ENTIDADE, " &
                                                            "                                                                CD_ITEM, " &
                                                            "                                                                         DS_EXTENSO, " &
                                                            "                                                                                                  DS_REFERENTE, " &
                                                            "                                                                                                                     CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_RECIBO, " &
                                                            "                                                                                                                                                                                                                    VL_JURO, " &
                                                            "                            VL_MULTA, " &
                                                            "                           VL_TOTAL, " &
                                                            "                                                                                                                                                                              VL_DESCONTO, " &
                                                            "                                                                                                                 VL_SALDO, " &
                                                            "                                                                                                                 NR_DOCUMENTO, " &
                                                            "                                                             NR_PARCELA, " &
                                                            "                                         DT_VENCIMENTO, " &
                                                            "                                                                                                                    DT_RECIBO, " &
                                                            "                                                                                                                                DS_NOMINAL)VALUES " &
                                                            "                               (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("CD_CLIENTE").Value & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value & ", ' " & NumeroToExtenso(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_RECEBIDO").Value) & "', 'RECEBIMENTO DOCUMENTO " & Convert.ToString(dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_DOCUMENTO").Value).Replace("'", "''") & "', 35, " &
                                                            "             GETDATE(),   GETDATE(),  " & Replace(CDbl(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_RECEBIDO").Value) - xMulta - xJuros + CDbl(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value), ",", ".") & ", " & Replace(xJuros, ",", ".") & ", " & Replace(xMulta, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_PARCELA").Value + xJuros + xMulta - dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_DESCONTO").Value, ",", ".") & ", " & Replace(dgv_Contas_AReceber.Rows(xRegistros).Cells("VL_SALDO").Value, ",", ".") & ", " & Formatar_Valor_Sql(dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_DOCUMENTO").Value) & ", " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_AReceber.Rows(xRegistros).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_AReceber.Rows(xRegistros).Cells("DT_PAGAMENTO_CR").Value), "yyyy-MM-dd") & "', 102), '" & Convert.ToString(dgv_Contas_AReceber.Rows(xRegistros).Cells("DS_CLIENTE").Value).Replace("'", "''") & "'" & ")")

                                        End If
                                    End If
                                    ' Filter building runs for every qualifying row, whether a
                                    ' receipt was inserted just now or already existed.
                                    frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                                    Application.DoEvents()

                                    ' Picks the same key shape as the insert branch, so the filter
                                    ' matches the receipt row that exists for this installment.
                                    If Not IsDBNull(dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value) AndAlso Not dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value Is Nothing Then

                                        ' The first group has no leading OR. Each later group is
                                        ' appended as "OR <group>", giving one AND group per row
                                        ' joined by OR.
                                        If Ds_Formula_Relatorio = "" Then

                                            ' Example for launch 10, installment 1, item 2,
                                            ' settlement 7:
                                            ' {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = 10 AND
                                            ' {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = 1 AND
                                            ' {SRE_FINANCEIRO_RECIBO.CD_ITEM} = 2 AND
                                            ' {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = 7.
                                            Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value
                                        Else
                                            ' Each extra ticked row adds another group, so the
                                            ' formula grows linearly with the number of selected
                                            ' rows.
                                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value & "  AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ID_BAIXA").Value
                                        End If
                                    Else
                                        ' Without a settlement id the group has no CD_ID_BAIXA
                                        ' term, so it matches every receipt for that launch,
                                        ' installment and item.
                                        If Ds_Formula_Relatorio = "" Then
                                            Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value
                                        Else
                                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_LANCAMENTO").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("NR_PARCELA").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Contas_AReceber.Rows(xRegistros).Cells("_CD_ITEM").Value
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next

                ' Payables pass: the rules differ from receivables in three ways. There is no
                ' cheque flag, CD_ITEM is written as the literal 1, and the duplicate checks and
                ' filters never use CD_ITEM.
                Case "Contas a Pagar"

                    ' Commits a pending edit so X_BAIXAR_CP reflects the user's last click.
                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    For xRegistros = 0 To dgv_Contas_APagar.RowCount - 1

                        ' A DBNull tick cell is skipped, the same way as on the receivables side.
                        If Not IsDBNull(dgv_Contas_APagar.Rows(xRegistros).Cells("X_BAIXAR_CP").Value) Then

                            ' AndAlso means VL_PAGAMENTO_CP is read only for ticked rows.
                            If dgv_Contas_APagar.Rows(xRegistros).Cells("X_BAIXAR_CP").Value = 1 AndAlso dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PAGAMENTO_CP").Value > 0 Then

                                If Not IsDBNull(dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value) AndAlso Not dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value Is Nothing Then

                                    ' Receipts are keyed per launch, installment and settlement
                                    ' id. An existing match skips the insert but not the filter
                                    ' step.
                                    If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value & " AND CD_ID_BAIXA = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value) <= 0 Then

                                        ' Interest and penalty come from the payable columns
                                        ' VL_JURO_CP and VL_MULTA_PAGA.
                                        xJuros = dgv_Contas_APagar.Rows(xRegistros).Cells("VL_JURO_CP").Value
                                        xMulta = dgv_Contas_APagar.Rows(xRegistros).Cells("VL_MULTA_PAGA").Value

                                        ' Same folding as receivables: with separate penalties
                                        ' off, VL_MULTA is stored as 0 and the penalty counts as
                                        ' interest.
                                        If X_Gerar_Multa_Separado = False Then
                                            xJuros += xMulta
                                            xMulta = 0
                                        End If


                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                        Application.DoEvents()
                                        ' CD_ENTIDADE comes from CD_FORNECEDOR_CP and DS_NOMINAL
                                        ' from DS_FORNECEDOR_CP. DS_REFERENTE uses the same
                                        ' "RECEBIMENTO DOCUMENTO" prefix as receivables. Amounts
                                        ' follow the receivables formulas and pass through
                                        ' FormatarValorDecimalSqlServer instead of Replace.
                                        ' Example: payment 210, instalment 200, interest 10,
                                        ' discount 0 give VL_RECIBO 200 and VL_TOTAL 210.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO " &
                                                        "(    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT, " &
                                                        "          CD_LANCAMENTO_CP,                                                            CD_ENTIDADE, " &
                                                        "                                                             CD_ITEM, DS_EXTENSO, " &
                                                        "                                                                                DS_REFERENTE, " &
                                                        "                                                                                                                                   CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO,  VL_RECIBO, " &
                                                        "                                                                                                                                                                                                                             VL_JURO, " &
                                                        "                                                        VL_MULTA, " &
                                                        "                                                       VL_TOTAL, " &
                                                        "                                                                                                                                                                                            VL_DESCONTO, " &
                                                        "                                                                                                               VL_SALDO, " &
                                                        "                                                                                                             NR_DOCUMENTO, " &
                                                        "                                                               NR_PARCELA, " &
                                                        "                                                           DT_VENCIMENTO, " &
                                                        "                                                                                                                      DT_RECIBO, " &
                                                        "                                                                                                                              DS_NOMINAL" &
                                                        "   ,     CD_ID_BAIXA  )VALUES " &
                                                        "                               (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("CD_FORNECEDOR_CP").Value & ", 1, ' " & NumeroToExtenso(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PAGAMENTO_CP").Value) & "', 'RECEBIMENTO DOCUMENTO " & Convert.ToString(dgv_Contas_APagar.Rows(xRegistros).Cells("NR_DOCUMENTO_CP").Value).Replace("'", "''") & "', 35, " &
                                                        "             GETDATE(),   GETDATE(),  " & FormatarValorDecimalSqlServer(CStr(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PAGAMENTO_CP").Value - xJuros - xMulta + CDbl(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value))) & ", " & FormatarValorDecimalSqlServer(CStr(xJuros)) & ", " & FormatarValorDecimalSqlServer(CStr(xMulta)) & "," & FormatarValorDecimalSqlServer(CStr(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PARCELA_CP").Value + xJuros + xMulta - dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value)) & ", " & FormatarValorDecimalSqlServer(CStr(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value)) & ", " & FormatarValorDecimalSqlServer(CStr(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_SALDO_CP").Value)) & ", " & Formatar_Valor_Sql(dgv_Contas_APagar.Rows(xRegistros).Cells("NR_DOCUMENTO_CP").Value) & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value & ", CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_APagar.Rows(xRegistros).Cells("DT_VENCIMENTO_CP").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_APagar.Rows(xRegistros).Cells("DT_PAGAMENTO_CP").Value), "yyyy-MM-dd") & "', 102), '" & Convert.ToString(dgv_Contas_APagar.Rows(xRegistros).Cells("DS_FORNECEDOR_CP").Value).Replace("'", "''") & "'," & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value & ")")
                                    End If
                                Else
                                    ' Without a settlement id, only one receipt per launch and
                                    ' installment is inserted.
                                    If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value) <= 0 Then

                                        ' Values are reloaded from this row, because the locals
                                        ' still hold the previous row's figures.
                                        xJuros = dgv_Contas_APagar.Rows(xRegistros).Cells("VL_JURO_CP").Value
                                        xMulta = dgv_Contas_APagar.Rows(xRegistros).Cells("VL_MULTA_PAGA").Value

                                        ' Folding is repeated here because each branch reads its
                                        ' own copy of the cells.
                                        If X_Gerar_Multa_Separado = False Then
                                            xJuros += xMulta
                                            xMulta = 0
                                        End If


                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                        Application.DoEvents()
                                        ' Same columns as the settlement-id insert except
                                        ' CD_ID_BAIXA. Amounts use Replace of the decimal comma,
                                        ' like the receivables inserts.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO " &
                                                        "(    CD_EMPRESA,             CD_FILIAL,            CD_USUARIO,             CD_USUARIOAT, " &
                                                        "          CD_LANCAMENTO_CP,                                                            CD_ENTIDADE, " &
                                                        "                                                             CD_ITEM, DS_EXTENSO, " &
                                                        "                                                                                DS_REFERENTE, " &
                                                        "                                                                                                                                   CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_RECIBO, " &
                                                        "                                                                                                                                                                                                             VL_JURO, " &
                                                        "                                                        VL_MULTA, " &
                                                        "                                                       VL_TOTAL, " &
                                                        "                                                                                                                                                                                VL_DESCONTO, " &
                                                        "                                                                                                                  VL_SALDO, " &
                                                        "                                                                                                                  NR_DOCUMENTO, " &
                                                        "                                                               NR_PARCELA, " &
                                                        "                                                           DT_VENCIMENTO, " &
                                                        "                                                                                                                      DT_RECIBO, " &
                                                        "                                                                                                                              DS_NOMINAL" &
                                                        "   )VALUES " &
                                                        "                               (" & Codigo_Empresa & ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("CD_FORNECEDOR_CP").Value & ", 1, ' " & NumeroToExtenso(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PAGAMENTO_CP").Value) & "', 'RECEBIMENTO DOCUMENTO " & Convert.ToString(dgv_Contas_APagar.Rows(xRegistros).Cells("NR_DOCUMENTO_CP").Value).Replace("'", "''") & "', 35, " &
                                                        "             GETDATE(),   GETDATE(),  " & Replace(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PAGAMENTO_CP").Value - xJuros - xMulta + CDbl(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value), ",", ".") & ", " & Replace(xJuros, ",", ".") & ", " & Replace(xMulta, ",", ".") & "," & Replace(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_PARCELA_CP").Value + xJuros + xMulta - dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value, ",", ".") & ", " & Replace(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_DESCONTO_CP").Value, ",", ".") & ", " & Replace(dgv_Contas_APagar.Rows(xRegistros).Cells("VL_SALDO_CP").Value, ",", ".") & ", " & Formatar_Valor_Sql(dgv_Contas_APagar.Rows(xRegistros).Cells("NR_DOCUMENTO_CP").Value) & ", " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value & ", CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_APagar.Rows(xRegistros).Cells("DT_VENCIMENTO_CP").Value), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(dgv_Contas_APagar.Rows(xRegistros).Cells("DT_PAGAMENTO_CP").Value), "yyyy-MM-dd") & "', 102), '" & Convert.ToString(dgv_Contas_APagar.Rows(xRegistros).Cells("DS_FORNECEDOR_CP").Value).Replace("'", "''") & "'" & ")")

                                    End If
                                End If

                                ' Filter text is added for each qualifying payable row, including
                                ' rows whose receipt already existed.
                                frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                                Application.DoEvents()

                                ' The filter key mirrors the insert branch, with the settlement id
                                ' added only when the row has one.
                                If Not IsDBNull(dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value) AndAlso Not dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value Is Nothing Then

                                    ' The first group starts the formula, and later groups are
                                    ' prefixed with OR.
                                    If Ds_Formula_Relatorio = "" Then

                                        ' Example for launch 40, installment 3, settlement 9:
                                        ' groups on CD_LANCAMENTO_CP = 40, NR_PARCELA = 3 and
                                        ' CD_ID_BAIXA = 9, built exactly as concatenated here.
                                        Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value & "AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value
                                    Else
                                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value & "AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_ID_BAIXA_CP").Value
                                    End If
                                Else
                                    If Ds_Formula_Relatorio = "" Then
                                        ' Without a settlement id the group has only launch and
                                        ' installment, so it selects every receipt of that
                                        ' installment.
                                        Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value
                                    Else
                                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("_CD_LANCAMENTO_CP").Value & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & dgv_Contas_APagar.Rows(xRegistros).Cells("NR_PARCELA_CP").Value
                                    End If
                                End If
                            End If
                        End If
                    Next

            End Select

            ' An empty formula means no row qualified in the first pass, so nothing is printed.
            If Trim(Ds_Formula_Relatorio) = "" Then
                ' The message text goes through FormatarMensagemRamoAtividade before display.
                MsgBox(_adequacaoRamoAtividadeServico.FormatarMensagemRamoAtividade("Nenhum Recibo a Imprimir."), MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Second pass: it only sets X_Imprimir and does not check the paid value.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"

                    ' Repeated so the check reads committed cell values.
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    For xRegistros = 0 To dgv_Contas_AReceber.RowCount - 1

                        If Not IsDBNull(dgv_Contas_AReceber.Rows(xRegistros).Cells("X_BAIXAR").Value) Then

                            ' Same tick and cheque test as the first pass. The receipts themselves
                            ' are already limited by the formula.
                            If dgv_Contas_AReceber.Rows(xRegistros).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(xRegistros).Cells("_X_CHEQUE").Value = 0 Then

                                ' One qualifying row is enough. The loop keeps running but cannot
                                ' reset the flag.
                                X_Imprimir = True

                            End If

                        End If

                    Next

                Case "Contas a Pagar"

                    dgv_Contas_APagar.EndEdit()

                    Ds_Contas_APagar.Tables(0).GetChanges()

                    For xRegistros = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(xRegistros).Cells("X_BAIXAR_CP").Value) Then

                            ' On payables, any ticked row sets the flag.
                            If dgv_Contas_APagar.Rows(xRegistros).Cells("X_BAIXAR_CP").Value = 1 Then

                                X_Imprimir = True

                            End If

                        End If

                    Next
            End Select

            ' Reached only with a non-empty formula, so the report always has at least one filter
            ' group here.
            If X_Imprimir Then

                ' Status text is shown and repainted before the printing setup begins.
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()


                ' frm_Configuracoes_Impressao is passed to Centra_Pesquisa_Sem_Maximizar before
                ' the layout is chosen.
                Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' ExisteAdequacao selects the layout: the payment-order layout when true,
                ' otherwise the collective-receipt layout. The formula is the same in both cases.
                If _adequacaoRamoAtividadeServico.ExisteAdequacao() Then
                    Centra_Relatorio("rel_Financeiro_OrdemPagamento.lay", "ORDEM DE PAGAMENTO", "Emissão de Ordem de Pagamento", Nothing, "", 0)
                Else
                    Centra_Relatorio("rel_Financeiro_Recibo.lay", "RECIBOS COLETIVOS.", "Emissão de Recibos Coletivos", Nothing, "", 0)
                End If
            Else
                ' Shown when the formula was built but the second pass found no ticked row.
                MsgBox("Nenhum Registro a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            ' Any failure reports its message and this method's name through Trata_Erros. This
            ' includes a failed INSERT or a date cell CDate cannot convert. Rows after the failing
            ' one are not processed, and no report is shown.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a value into SQL literal text for the INSERT statements. Strings are quoted with
    ''' apostrophes doubled, so A'B becomes 'A''B'. Any other type is emitted unquoted via
    ''' Convert.ToString, so the number 123 becomes 123.
    ''' </summary>
    Private Function Formatar_Valor_Sql(ByVal valor As Object) As String
        ' Only true String values are quoted. A numeric document number therefore goes into the
        ' SQL as a bare number.
        If TypeOf valor Is String Then
            Return "'" & CStr(valor).Replace("'", "''") & "'"
        End If
        ' Convert.ToString uses the current culture for types that format by culture.
        Return Convert.ToString(valor)
    End Function

End Class
