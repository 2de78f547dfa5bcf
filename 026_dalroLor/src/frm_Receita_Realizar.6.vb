' Fills the per-user cost table DBO.TMP_CUSTOS for the realized revenue report, then hands over to
' Receita_Realizar. Receitas checks the date range and reads three configuration datasets. It
' builds SQL WHERE filters from the date and code text boxes, deletes the current user's rows, and
' re-inserts them from source views chosen by the branch cost regime and two configuration flags.
' It then writes totals per cost-center classification back into the same rows, so the order
' delete, insert, total, Receita_Realizar must be kept. Rows are tied to Codigo_Usuario
' throughout, progress is shown in frm_Principal.st_Status, and Lista_Codigos_Ou turns typed code
' lists into OR chains for the filters.
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text.RegularExpressions
Imports ADODB

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    ' *********************************************************************************
    '   Funções para Preenchimento do Dataset com os Dados!
    ' *********************************************************************************
    Private Sub Receitas()
        ' Everything from validation to the final record check runs inside this Try. Any exception
        ' is caught at the end and sent to Trata_Erros with the method name appended. That
        ' includes a failed conversion, a rejected SQL statement or a failed UPDATE in the totals
        ' loop.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the window process pending messages so the new status text is painted
            ' before the long synchronous work that follows. The same status-then-DoEvents pair
            ' comes before every database step below.
            System.Windows.Forms.Application.DoEvents()

            ' VALIDAÇÕES
            If Not IsDate(txt_DtInicio.Text) Then
                ' Provider_Erro only marks the control here and does not stop the routine. All
                ' three checks run, so every bad field is flagged in one pass before the single
                ' decision made through Verifica_ErrorProvider.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The order check runs only when both texts parse as dates, because CDate on
            ' unparseable text would throw. An end date one day before the start date flags the
            ' start field with the "Data Final inferior" message, even though both fields are
            ' valid dates on their own.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                If (CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' When Verifica_ErrorProvider reports flagged controls on this form, the user is
            ' warned, focus goes through Seta_Foco_Erro, and the routine leaves. This happens
            ' before Loading_Inicia and before any database statement, so the user's existing
            ' TMP_CUSTOS rows are untouched by a rejected run.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Opens the loading state that Loading_Fim(False) closes, either in the Case 0 exit or
            ' after Receita_Realizar.
            Loading_Inicia(False)

            'Verifica se a configuração geral do financeiro está marcada para consolidação a Pagar por Data de Competência.----------------------------
            Dim bConsidera_Competencia_Saidas As Boolean = False
            Dim dsConfigReq As DataSet = New DataSet
            ' The DataSet created on the line above is replaced at once by the function's result.
            ' Only the first row of the first table is read. With no table or no row,
            ' bConsidera_Competencia_Saidas stays False.
            dsConfigReq = Get_Configuracoes_Requisicao()
            If dsConfigReq.Tables.Count > 0 Then
                If dsConfigReq.Tables(0).Rows.Count > 0 Then
                    ' The text value is converted to Boolean by Visual Basic's string conversion,
                    ' which accepts "True"/"False" and numeric text. Any other text throws and
                    ' ends in the Catch. In Cases 1 and 3 this flag decides whether
                    ' requisition-out costs land in VL_ENTRADA or VL_SAIDA.
                    bConsidera_Competencia_Saidas = dsConfigReq.Tables(0).Rows(0).Item("X_METODO_CUSTO_OPERACOES_SAIDA").ToString
                End If
            End If
            Dim bDesdobra_Custos_por_Parcela As Boolean = False
            Dim dsConfigFin As DataSet = New DataSet
            ' Read the same way as the requisition flag: first row of the first table, default
            ' False when the dataset is empty.
            dsConfigFin = Get_Configuracoes_Financeiras()
            If dsConfigFin.Tables.Count > 0 Then
                If dsConfigFin.Tables(0).Rows.Count > 0 Then
                    ' bDesdobra_Custos_por_Parcela matters only in Case 3. There it chooses
                    ' between whole-title and per-parcel payable/receivable views, and it picks
                    ' which date filter the closing write-off inserts use.
                    bDesdobra_Custos_por_Parcela = dsConfigFin.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString
                End If
            End If

            ' Two filters are kept side by side. Ds_filtro_Filial_Entradas restricts DT_LANCAMENTO
            ' and is used by every insert except two. Ds_filtro_Filial_Pagamentos restricts
            ' DT_PAGAMENTO and is used only by the two write-off inserts in Case 3 when
            ' bDesdobra_Custos_por_Parcela is True.
            Dim Ds_filtro_Filial_Entradas As String = ""
            Dim Ds_filtro_Filial_Pagamentos As String = ""

            ' Ds_Filtro_Relatorio belongs to the form rather than this method. It is cleared here
            ' so the filter text from an earlier run does not carry into this one before the code
            ' filters below append to it.
            Ds_Filtro_Relatorio = ""

            ' CD_LANCAMENTO > 0 is the seed condition for both filters. It lets every later clause
            ' start with " AND " without checking whether a condition already exists, and it also
            ' leaves out rows whose code is zero or negative.
            Ds_filtro_Filial_Entradas = "(CD_LANCAMENTO > 0)"
            Ds_filtro_Filial_Pagamentos = "(CD_LANCAMENTO > 0)"
            ' Both bounds are written as yyyy-MM-dd text, whatever date format the user typed, and
            ' passed to CONVERT, so the server reads them the same way on any client culture.
            ' BETWEEN includes both ends, and each bound carries only a date with no time of day.
            Ds_filtro_Filial_Entradas += " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            'Data Pagamento
            Ds_filtro_Filial_Pagamentos += " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"

            ' FILTRO EMPRESA
            If (Trim(txt_Empresa.Text) <> "") Then
                ' Everything except digits, semicolons and spaces is stripped. Semicolons and spaces
                ' both separate codes, empty terms are dropped, and each separator becomes an OR on
                ' the same column. Example: "1; 3 5;" becomes "1;3;5" and then
                ' "(CD_EMPRESA = 1 OR CD_EMPRESA = 3 OR CD_EMPRESA = 5)". The outer parentheses
                ' keep the OR list from binding with the surrounding ANDs. Text with no digits
                ' leaves "= )" in the statement. The database then rejects it and the error lands
                ' in the Catch.
                Ds_filtro_Filial_Entradas += " AND (CD_EMPRESA = " & Lista_Codigos_Ou(txt_Empresa.Text, "CD_EMPRESA") & ")"
                ' The Pagamentos filter gets the same code clause as the Entradas filter, so the
                ' write-off inserts that use it honour the same company selection, and differ only
                ' in which date column is tested.
                Ds_filtro_Filial_Pagamentos += " AND (CD_EMPRESA = " & Lista_Codigos_Ou(txt_Empresa.Text, "CD_EMPRESA") & ")"
                ' Each report fragment has the form ' & Chr(13) & 'Label: ... It ends a
                ' single-quoted literal, adds a Chr(13) line break and opens a new literal.
                ' Whatever later evaluates Ds_Filtro_Relatorio therefore shows one line per active
                ' filter, such as "Empresa: 1 - " followed by the label text.
                Ds_Filtro_Relatorio += "' & Chr(13) & 'Empresa: " & txt_Empresa.Text & " - " & lbl_Empresa.Text
            End If

            ' FILTRO FILIAL
            If (Trim(txt_Filial.Text) <> "") Then
                ' Filters are joined with AND, each with its own OR list in parentheses. Company 1
                ' with branches "2;3" selects rows where CD_EMPRESA = 1 AND (CD_FILIAL = 2 OR
                ' CD_FILIAL = 3).
                Ds_filtro_Filial_Entradas += " AND (CD_FILIAL = " & Lista_Codigos_Ou(txt_Filial.Text, "CD_FILIAL") & ")"
                Ds_filtro_Filial_Pagamentos += " AND (CD_FILIAL = " & Lista_Codigos_Ou(txt_Filial.Text, "CD_FILIAL") & ")"
                ' The report line uses the text exactly as typed and the label's current text, not
                ' the cleaned code list. "2; 3" therefore appears in the report as "2; 3".
                Ds_Filtro_Relatorio += "' & Chr(13) & 'Filial: " & txt_Filial.Text & " - " & lbl_Filial.Text
            End If

            ' FILTRO CENTRO DE CUSTO
            If (Trim(txt_Centro_Custo.Text) <> "") Then
                ' Cost-center codes go through the same digit-only cleanup, so any character other
                ' than a digit, semicolon or space is removed. Typed text "1.02" becomes the
                ' single code 102, and "10 20" becomes two codes, 10 and 20.
                Ds_filtro_Filial_Entradas += " AND (CD_CENTRO_CUSTO = " & Lista_Codigos_Ou(txt_Centro_Custo.Text, "CD_CENTRO_CUSTO") & ")"
                Ds_filtro_Filial_Pagamentos += " AND (CD_CENTRO_CUSTO = " & Lista_Codigos_Ou(txt_Centro_Custo.Text, "CD_CENTRO_CUSTO") & ")"
                ' Like the other filters, this line is added only when the cost-center box has
                ' non-blank text. With all three boxes empty, Ds_Filtro_Relatorio stays empty.
                Ds_Filtro_Relatorio += "' & Chr(13) & 'Centro de Custo: " & txt_Centro_Custo.Text & " - " & lbl_Centro_Custo.Text
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            ' Only this user's rows are removed. Every insert below stamps Codigo_Usuario as
            ' CD_USUARIO, and the totals query and final check filter on it, so runs by different
            ' users share the table without touching each other's rows. Deleting before inserting
            ' keeps the previous run's rows out of this run's totals.
            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Nr_Regime_Apuracao_Custos starts at 0. If the branch configuration returns no table
            ' or no row, it stays 0 and the Case 0 branch refuses the report.
            Dim Nr_Regime_Apuracao_Custos As Integer
            Dim ds As DataSet = New DataSet
            ds = Get_Configuracoes_Filial()
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' The column text is converted to Integer. Non-numeric text throws and ends in
                    ' the Catch, after the DELETE above has already run.
                    Nr_Regime_Apuracao_Custos = ds.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            ' The branch regime picks which source views feed TMP_CUSTOS. Values 1, 2 and 3 each
            ' have a block. Any other value matches no Case, so nothing is inserted and the
            ' routine still goes on to the totals loop and Receita_Realizar with an empty table
            ' for this user.
            Select Case Nr_Regime_Apuracao_Custos
                Case 0 'NÃO DESDOBRA CUSTOS
                    ' By this point the DELETE has already cleared this user's rows, so refusing
                    ' the report also leaves the user with no TMP_CUSTOS rows. Loading_Fim is
                    ' called before Exit Sub because the normal call near the end is skipped.
                    MsgBox("Filial Configurada para não Usar Desdobramento de Custos!" & vbCrLf & "Relatório não poderá ser Gerado.", vbExclamation, My.Application.Info.Title)
                    Loading_Fim(False)
                    Exit Sub
                ' In Case 1 every insert is filtered by lançamento date through
                ' Ds_filtro_Filial_Entradas. Each insert copies one source view into TMP_CUSTOS
                ' with a literal DS_ORIGEM tag, and sends the view's VL_CUSTO into VL_SAIDA or
                ' VL_ENTRADA depending on the source.
                Case 1 '1-CUSTOS DESDOBRADOS PELA ENTRADA

                    '-----------------------------------------
                    ' CUSTOS
                    '-----------------------------------------

                    ' COMPRAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Entrada."
                    System.Windows.Forms.Application.DoEvents()
                    ' The INSERT column list and the SELECT list are matched by position. Adding
                    ' or moving a column means changing both lists in every statement of the
                    ' routine. Here purchase invoices are tagged 'NFE' and their VL_CUSTO becomes
                    ' VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' VENDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda."
                    System.Windows.Forms.Application.DoEvents()
                    ' Sales invoices with positive VL_CUSTO go to VL_ENTRADA under 'NFV'. The
                    ' VL_CUSTO > 0 and VL_CUSTO < 0 conditions split the same view between this
                    ' insert and the next, so rows with zero or NULL VL_CUSTO are taken by
                    ' neither.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Ds_filtro_Filial_Entradas & ") AND (VL_CUSTO > 0)")

                    ' VENDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda [Retenções]."
                    System.Windows.Forms.Application.DoEvents()
                    ' Negative sales costs are flipped and stored as outflows. A row with VL_CUSTO
                    ' -150 is inserted with VL_SAIDA 150 and the same 'NFV' tag, so it lowers
                    ' VL_SALDO_MOVIMENTO by 150 in the totals step.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA,      DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO * -1, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Ds_filtro_Filial_Entradas & ") AND (VL_CUSTO < 0)")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar."
                    System.Windows.Forms.Application.DoEvents()
                    ' Payable titles are tagged 'CP' and counted as outflows through VL_SAIDA,
                    ' filtered by their lançamento date.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber."
                    System.Windows.Forms.Application.DoEvents()
                    ' Receivable titles are tagged 'CR' and counted as inflows through VL_ENTRADA,
                    ' filtered by their lançamento date.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CR',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Daily outgoing entries are tagged 'CDS' and their VL_CUSTO becomes VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Daily incoming entries are tagged 'CDE' and their VL_CUSTO becomes
                    ' VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes."
                    System.Windows.Forms.Application.DoEvents()
                    ' Transfers between current accounts are tagged 'TF' and go wholly into
                    ' VL_ENTRADA. No sign filter is applied, so any sign in the view's VL_CUSTO is
                    ' kept as it is.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas Emitidas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Issued invoices are tagged 'NFO' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFO',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_EMITIDAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem de Serviço."
                    System.Windows.Forms.Application.DoEvents()
                    ' Service orders are tagged 'OS' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_SERVICO WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - CTe."
                    System.Windows.Forms.Application.DoEvents()
                    ' CTe rows are tagged 'CTE' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CTE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_CTE WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    'PDV-------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - PDV."
                    System.Windows.Forms.Application.DoEvents()
                    ' PDV rows are tagged 'PDV' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'PDV',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_PDV WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - NF Entrada Produtos."
                    System.Windows.Forms.Application.DoEvents()
                    ' The item-level purchase view is also tagged 'NFE' and counted in VL_SAIDA,
                    ' the same tag as the invoice-level insert. DS_ORIGEM alone therefore does not
                    ' tell which of the two views a row came from.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Entrada."
                    System.Windows.Forms.Application.DoEvents()
                    ' Incoming requisitions are tagged 'RQE' and counted in VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_REQUISICAO_ENTRADAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' Both branches read the same view with the same filter and the same 'RQS'
                    ' tag. Only the target column differs: VL_ENTRADA when
                    ' bConsidera_Competencia_Saidas is False, VL_SAIDA when it is True. That flips
                    ' the sign of these amounts in VL_SALDO_MOVIMENTO.
                    If Not bConsidera_Competencia_Saidas Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO,   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída."
                        System.Windows.Forms.Application.DoEvents()
                        ' The True branch of the flag: requisition-out amounts are stored as
                        ' outflows.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Produção Consumo."
                    System.Windows.Forms.Application.DoEvents()
                    ' Production order consumption is tagged 'OPS' and counted in VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OPS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_PRODUCAO_CONSUMO WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Serviço Produtos."
                    System.Windows.Forms.Application.DoEvents()
                    ' Products used in service orders are tagged 'OSP' and counted in VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OSP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_SERVICO_ITENS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' VEICULOS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Veículos Horas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Vehicle hours worked are tagged 'VEI' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_VEICULOS_HORAS_TRABALHADAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    '--------------
                    ' LANÇAMENTOS CONTÁBEIS
                    '---------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis."
                    System.Windows.Forms.Application.DoEvents()
                    ' Accounting entries go to VL_ENTRADA with the literal 'VEI', the same tag as
                    ' the vehicle-hours insert above, so DS_ORIGEM does not separate the two.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Ds_filtro_Filial_Entradas & ")")

                ' Case 2 loads only title write-offs, daily entries, transfers and accounting
                ' entries. Invoice, order, PDV and requisition views are not read. Every insert
                ' here, write-offs included, uses the lançamento-date filter.
                Case 2 '2-CUSTOS DESDOBRADOS PELO PAGAMENTO DA CONTA A PAGAR
                    '-----------------------------------------
                    ' CUSTOS - DDA, RECEBIMENTO (BAIXAS)
                    '-----------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Payable write-offs are tagged 'CPB' and counted in VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Receivable write-offs are tagged 'CRB' and counted in VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Same daily-outflow insert as in Case 1: tag 'CDS', VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Same daily-inflow insert as in Case 1: tag 'CDE', VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes."
                    System.Windows.Forms.Application.DoEvents()
                    ' Same transfer insert as in Case 1: tag 'TF', VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',       CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Ds_filtro_Filial_Entradas & ")")


                    '--------------
                    ' LANÇAMENTOS CONTÁBEIS
                    '---------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis."
                    System.Windows.Forms.Application.DoEvents()
                    ' Same accounting insert as in Case 1: VL_ENTRADA under 'VEI'.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Ds_filtro_Filial_Entradas & ")")

                ' Case 3 repeats the Case 1 invoice, order, PDV, requisition, vehicle and
                ' accounting sources. Payable/receivable titles are switched between whole and
                ' per-parcel views by bDesdobra_Custos_por_Parcela, and the case ends with a
                ' write-off step whose date filter follows the same flag.
                Case 3 '3-CUSTOS DESDOBRADOS PELO PAGAMENTO DAS ENTRADAS

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Entrada."
                    System.Windows.Forms.Application.DoEvents()
                    ' Same purchase-invoice insert as in Case 1: tag 'NFE', VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' VENDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda."
                    System.Windows.Forms.Application.DoEvents()
                    ' Positive sales costs go to VL_ENTRADA. The next insert takes the negative
                    ' ones.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Ds_filtro_Filial_Entradas & ") AND (VL_CUSTO > 0)")

                    ' VENDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda [Retenções]."
                    System.Windows.Forms.Application.DoEvents()
                    ' Negative sales costs are negated into VL_SAIDA, as in Case 1.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA,      DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO * -1, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Ds_filtro_Filial_Entradas & ") AND (VL_CUSTO < 0)")

                    ' CUSTOS - DDA, PAGAMENTO (PARCELAS)
                    If Not bDesdobra_Custos_por_Parcela Then
                        ' Without per-parcel splitting, whole payable and receivable titles are
                        ' loaded as in Case 1: 'CP' into VL_SAIDA and, next, 'CR' into VL_ENTRADA.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR WHERE (" & Ds_filtro_Filial_Entradas & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber."
                        System.Windows.Forms.Application.DoEvents()
                        ' Receivable titles as whole documents, tag 'CR', VL_ENTRADA.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CR',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar - Parcelas."
                        System.Windows.Forms.Application.DoEvents()
                        ' With per-parcel splitting, the parcel views are read instead, tagged
                        ' 'CPP' and 'CRP'. Their column lists leave out CD_ITEM_PARCELA, so in
                        ' these rows that column gets whatever TMP_CUSTOS supplies when it is not
                        ' given.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_PARCELAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber - Parcelas."
                        System.Windows.Forms.Application.DoEvents()
                        ' Receivable parcels are tagged 'CRP' and counted in VL_ENTRADA, with the
                        ' same shorter column list as the payable parcels.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_PARCELAS WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Daily outflows 'CDS' into VL_SAIDA, filtered by lançamento date.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Daily inflows 'CDE' into VL_ENTRADA, filtered by lançamento date.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes."
                    System.Windows.Forms.Application.DoEvents()
                    ' Transfers 'TF' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas Emitidas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Issued invoices 'NFO' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFO',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_NOTAS_EMITIDAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem de Serviço."
                    System.Windows.Forms.Application.DoEvents()
                    ' Service orders 'OS' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_SERVICO WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - CTe."
                    System.Windows.Forms.Application.DoEvents()
                    ' CTe 'CTE' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CTE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_CTE WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    'PDV-------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - PDV."
                    System.Windows.Forms.Application.DoEvents()
                    ' PDV 'PDV' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'PDV',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_PDV WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - NF Entrada Produtos."
                    System.Windows.Forms.Application.DoEvents()
                    ' Item-level purchases 'NFE' into VL_SAIDA, as in Case 1.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Entrada."
                    System.Windows.Forms.Application.DoEvents()
                    ' Incoming requisitions 'RQE' into VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_REQUISICAO_ENTRADAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' Same requisition-out switch as in Case 1: VL_ENTRADA when the flag is False,
                    ' VL_SAIDA when it is True.
                    If Not bConsidera_Competencia_Saidas Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO,   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Produção Consumo."
                    System.Windows.Forms.Application.DoEvents()
                    ' Production consumption 'OPS' into VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OPS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_PRODUCAO_CONSUMO WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Serviço Produots."
                    System.Windows.Forms.Application.DoEvents()
                    ' Service-order products 'OSP' into VL_SAIDA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OSP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_ORDEM_SERVICO_ITENS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' VEICULOS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Veículos Horas."
                    System.Windows.Forms.Application.DoEvents()
                    ' Vehicle hours 'VEI' into VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_VEICULOS_HORAS_TRABALHADAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    '--------------
                    ' LANÇAMENTOS CONTÁBEIS
                    '---------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis."
                    System.Windows.Forms.Application.DoEvents()
                    ' Accounting entries into VL_ENTRADA under 'VEI'.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                         "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                         "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                         "  FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Ds_filtro_Filial_Entradas & ")")

                    ' CUSTOS - BAIXAS
                    If bDesdobra_Custos_por_Parcela Then
                        ' With per-parcel splitting, write-offs are selected by DT_PAGAMENTO
                        ' through the Pagamentos filter. A payment made inside the chosen range is
                        ' included even when its title was launched before the start date, and one
                        ' launched inside the range but paid after it is left out.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Ds_filtro_Filial_Pagamentos & ")")

                        ' Receivable write-offs 'CRB' into VL_ENTRADA, also selected by payment
                        ' date.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Ds_filtro_Filial_Pagamentos & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas."
                        System.Windows.Forms.Application.DoEvents()
                        ' Without per-parcel splitting, write-offs are selected by lançamento
                        ' date, the same way Case 2 selects them.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Ds_filtro_Filial_Entradas & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas."
                        System.Windows.Forms.Application.DoEvents()
                        ' Receivable write-offs 'CRB' into VL_ENTRADA by lançamento date.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO, " & _
                             "         CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) " & _
                             "SELECT 				 " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE " & _
                             "  FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Ds_filtro_Filial_Entradas & ")")
                    End If

            End Select

            ' Rs_Itens lists the distinct classifications, and Ds_group_Itens names the column
            ' used in that query, in the UPDATE's LIKE subqueries and in its WHERE. Changing it
            ' changes the grouping in all three places together.
            Dim Rs_Itens As New ADODB.Recordset
            Dim Ds_where_Itens As String = ""
            Dim Ds_group_Itens As String = "DS_CLASSIFICACAO_CENTRO_CUSTO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Gerados - Totais."
            System.Windows.Forms.Application.DoEvents()
            With Rs_Itens
                .ActiveConnection = CnBanco
                ' A client-side cursor gives ADO a real RecordCount, which the loop guard below
                ' depends on.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Lists each distinct DS_CLASSIFICACAO_CENTRO_CUSTO among this user's rows, one
                ' row per value. The UPDATE runs once for each.
                Ds_where_Itens = "SELECT " & Ds_group_Itens & " FROM DBO.TMP_CUSTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY " & Ds_group_Itens
                ' Abrir_RecordSet opens Rs_Itens with this query and also receives the current
                ' method name and the form name. The SQL text is cleared right after.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Itens, Ds_where_Itens)
                Ds_where_Itens = String.Empty
                ' The inner Try/Finally closes the recordset through Fechar_Recordset even when an
                ' UPDATE throws. The exception then still reaches the outer Catch.
                Try
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Single quotes are doubled so the value stays inside the SQL string
                        ' literals below. A NULL classification comes back from Convert.ToString
                        ' as empty text. Its LIKE '%' then sums every row with a non-null
                        ' classification, while the WHERE updates only rows whose classification
                        ' is the empty text.
                        Dim Ds_Classificacao As String = Replace(Convert.ToString(.Fields(Ds_group_Itens).Value), "'", "''")
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Total - Centro de Custo " & .Fields(Ds_group_Itens).Value & "."
                        System.Windows.Forms.Application.DoEvents()
                        ' Each row of one classification receives sums taken over all of the
                        ' user's rows whose classification starts with that text, so a parent code
                        ' totals its children too. With "1.01" entrada 100 and "1.01.02" saida 40,
                        ' rows of "1.01" get VL_TOTAL_ENTRADA 100, VL_TOTAL_SAIDA 40 and
                        ' VL_SALDO_MOVIMENTO 60. SUM ignores NULL values.
                        CnBanco.Execute("UPDATE DBO.TMP_CUSTOS SET VL_SALDO_MOVIMENTO = (SELECT SUM(VL_ENTRADA) - SUM(VL_SAIDA) FROM DBO.TMP_CUSTOS WHERE " & Ds_group_Itens & " LIKE '" & Ds_Classificacao & "%' AND CD_USUARIO = " & Codigo_Usuario & "), " & _
                        "VL_TOTAL_ENTRADA   = (SELECT SUM(VL_ENTRADA)                 FROM DBO.TMP_CUSTOS WHERE " & Ds_group_Itens & " LIKE '" & Ds_Classificacao & "%' AND CD_USUARIO = " & Codigo_Usuario & "), " & _
                        "VL_TOTAL_SAIDA     = (SELECT SUM(VL_SAIDA)                   FROM DBO.TMP_CUSTOS WHERE " & Ds_group_Itens & " LIKE '" & Ds_Classificacao & "%' AND CD_USUARIO = " & Codigo_Usuario & ") " & _
                        "WHERE " & Ds_group_Itens & " = '" & Ds_Classificacao & "' AND CD_USUARIO = " & Codigo_Usuario)
                        ' Moves to the next classification. Without it the While loop would never
                        ' reach EOF.
                        .MoveNext()
                    End While
                End If
                Finally
                Fechar_Recordset(Rs_Itens)
                End Try
            End With
            ' Drops the reference after Fechar_Recordset has closed it in the Finally block.
            Rs_Itens = Nothing

            ' Receita_Realizar runs only after TMP_CUSTOS holds this user's rows and their totals,
            ' so anything it reads from that table is already complete.
            Receita_Realizar()

            ' LIMPA VARIAVEIS
            Ds_filtro_Filial_Entradas = String.Empty
            Ds_filtro_Filial_Pagamentos = String.Empty
            ' The loading state ends here, before the record check, so it closes whether or not
            ' the report produced rows.
            Loading_Fim(False)

            ' If Busca_RecordCount finds no TMP_RECEITA_REALIZAR rows for this user, Exit Try
            ' skips the "Pronto." status. The status bar keeps the last progress text shown.
            If Not Busca_RecordCount("TMP_RECEITA_REALIZAR", "CD_USUARIO = " & Codigo_Usuario) Then Exit Try
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod.Name gives "Receitas", so the message passed to Trata_Erros names
            ' this routine as the event's origin.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only digits, semicolons and spaces, treats each run of semicolons and spaces as one
    ''' separator, drops empty terms and joins the codes as an OR chain on one column. Example:
    ''' "1; 3 5;" with CD_EMPRESA gives "1 OR CD_EMPRESA = 3 OR CD_EMPRESA = 5", which the caller's
    ''' "(CD_EMPRESA = ...)" completes. Text with no digits gives "".
    ''' </summary>
    Private Function Lista_Codigos_Ou(ByVal Codigos As String, ByVal Campo As String) As String
        ' The steps run inside out. First every character other than a digit, semicolon or
        ' whitespace is deleted. Then each run of semicolons or whitespace, tabs and line breaks
        ' included, becomes one semicolon. Leading and trailing semicolons are trimmed, and each
        ' remaining semicolon becomes " OR Campo = ". Example with CD_FILIAL: "a12;;7" becomes
        ' "12;;7", then "12;7", then "12 OR CD_FILIAL = 7".
        Return Replace(Regex.Replace(Regex.Replace(Codigos, "[^0-9;\s]", ""), "[;\s]+", ";").Trim(";"c), ";", " OR " & Campo & " = ")
    End Function

End Class
