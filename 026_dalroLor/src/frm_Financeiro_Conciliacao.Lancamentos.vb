' Gathers the postings to reconcile for one current account into the current user's rows of
' TMP_FINANCEIRO_CONCILIACAO. Get_Lancamentos first builds one WHERE clause per source view and
' adds the same reconciliation, date, company, branch, entity, group, account and cheque
' conditions to each. It then deletes the user's previous rows and runs one INSERT ... SELECT per
' ticked origin. Each row is tagged with a DS_ORIGEM code, and outgoing origins are stored with
' the amount negated, so one table holds signed amounts from every source. Carrega_Grid and
' Calcula_Totais run only after all inserts have finished.
Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills TMP_FINANCEIRO_CONCILIACAO for the current user with the postings of every origin
    ''' ticked on the screen (payables, receivables, daily entries, transfers and received cheques)
    ''' that match the filters, then reloads the grid and the totals. The same search as the manual
    ''' statement reconciliation screen, without its bank statement part.
    ''' </summary>
    Private Sub Get_Lancamentos()
        Try
            ' A missing account is flagged rather than returned from, so the single error check
            ' below covers it together with any other flagged field.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' While any error icon is on the form, nothing is deleted or inserted, so the previous
            ' result stays in place.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' DoEvents lets the status bar repaint before each slow step. It also processes any
            ' other pending window messages while this method runs.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' There are eight clauses, one per source view: payables, receivables, daily outflows,
            ' daily inflows, transfer debits, transfer credits, received-cheque debits and
            ' received-cheque credits.
            Dim Filtro_CP As String = ""
            Dim Filtro_CR As String = ""
            Dim Filtro_CDE As String = ""
            Dim Filtro_CDS As String = ""
            Dim Filtro_TRF_DB As String = ""
            Dim Filtro_TRF_CR As String = ""
            Dim Filtro_CHQ_DB As String = ""
            Dim Filtro_CHQ_CR As String = ""

            ' Each clause starts with a base condition, CD_LANCAMENTO > 0, qualified by its own
            ' view, so every later condition can be appended with a leading AND whether or not
            ' others were added.
            Filtro_CP = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CP.CD_LANCAMENTO > 0)"
            Filtro_CR = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CR.CD_LANCAMENTO > 0)"
            Filtro_CDE = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CDE.CD_LANCAMENTO > 0)"
            Filtro_CDS = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CDS.Cd_Lancamento > 0)"
            Filtro_TRF_DB = "(DBO.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.CD_LANCAMENTO > 0)"
            Filtro_TRF_CR = "(DBO.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.CD_LANCAMENTO > 0)"
            Filtro_CHQ_DB = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_LANCAMENTO > 0)"
            Filtro_CHQ_CR = "(DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_LANCAMENTO > 0)"

            ' cmb_Filtro chooses the reconciliation state. Any index other than 0 or 1 adds no
            ' condition here, so reconciled and unreconciled postings both come back.
            Select Case cmb_Filtro.SelectedIndex
                Case 0 'Não Conciliados
                    ' Index 0 keeps only postings with no reconciliation date, the same in all
                    ' eight views.
                    Filtro_CDS = Filtro_CDS + " AND (DT_CONCILIACAO IS NULL)"
                    Filtro_CDE = Filtro_CDE + " AND (DT_CONCILIACAO IS NULL)"
                    Filtro_CP = Filtro_CP + " AND (DT_CONCILIACAO IS NULL)"
                    Filtro_CR = Filtro_CR + " AND (DT_CONCILIACAO IS NULL)"

                    Filtro_TRF_DB = Filtro_TRF_DB + " AND (DT_CONCILIACAO IS NULL)"
                    Filtro_TRF_CR = Filtro_TRF_CR + " AND (DT_CONCILIACAO IS NULL)"

                    Filtro_CHQ_DB = Filtro_CHQ_DB + " AND (DT_CONCILIACAO IS NULL)"
                    Filtro_CHQ_CR = Filtro_CHQ_CR + " AND (DT_CONCILIACAO IS NULL)"

                Case 1 'Conciliados
                    ' Index 1 with a valid reconciliation date keeps postings reconciled on that
                    ' day. Casting DT_CONCILIACAO to DATE drops its time, so a reconciliation at
                    ' any hour of that day matches.
                    If IsDate(txt_DtConciliacao.Text) Then
                        ' The typed date is formatted as yyyy-MM-dd, which SQL Server reads the
                        ' same way under any language setting when cast to DATE.
                        Filtro_CDS = Filtro_CDS + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"
                        Filtro_CDE = Filtro_CDE + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"

                        Filtro_CP = Filtro_CP + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"
                        Filtro_CR = Filtro_CR + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"

                        Filtro_TRF_DB = Filtro_TRF_DB + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"
                        Filtro_TRF_CR = Filtro_TRF_CR + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"

                        Filtro_CHQ_DB = Filtro_CHQ_DB + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"
                        Filtro_CHQ_CR = Filtro_CHQ_CR + " AND (CAST(DT_CONCILIACAO As Date) = CAST('" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "' AS DATE))"
                    Else
                        ' Index 1 with the date empty or invalid keeps every reconciled posting,
                        ' whatever its reconciliation date.
                        Filtro_CDS = Filtro_CDS + " AND (NOT (DT_CONCILIACAO IS NULL))"
                        Filtro_CDE = Filtro_CDE + " AND (NOT (DT_CONCILIACAO IS NULL))"
                        Filtro_CP = Filtro_CP + " AND (NOT (DT_CONCILIACAO IS NULL))"
                        Filtro_CR = Filtro_CR + " AND (NOT (DT_CONCILIACAO IS NULL))"

                        Filtro_TRF_DB = Filtro_TRF_DB + " AND (NOT (DT_CONCILIACAO IS NULL))"
                        Filtro_TRF_CR = Filtro_TRF_CR + " AND (NOT (DT_CONCILIACAO IS NULL))"

                        Filtro_CHQ_DB = Filtro_CHQ_DB + " AND (NOT (DT_CONCILIACAO IS NULL))"
                        Filtro_CHQ_CR = Filtro_CHQ_CR + " AND (NOT (DT_CONCILIACAO IS NULL))"
                    End If
            End Select

            ' The posting-date range applies only when the initial date is valid. The final date
            ' is then converted as well; if it is not a date, CDate raises, the Catch reports it,
            ' and the temporary table is left as it was, because the DELETE comes later.
            If IsDate(txt_DtInicial.Text) Then
                ' Both bounds become DATETIME values with no time part, that is midnight. A
                ' Dt_Lancamento on the final day that carries a later time therefore falls outside
                ' BETWEEN.
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.Dt_Lancamento BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' Company, branch, entity, group, account and cheque conditions are each added only
            ' when their field is numeric, and the typed text goes into the SQL as it stands. For
            ' example, typing company 3 adds AND (... CD_EMPRESA = 3) to all eight clauses.
            If IsNumeric(txt_Empresa.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.CD_EMPRESA = " & txt_Empresa.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.CD_EMPRESA = " & txt_Empresa.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.CD_EMPRESA = " & txt_Empresa.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.CD_EMPRESA = " & txt_Empresa.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.CD_EMPRESA = " & txt_Empresa.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.CD_EMPRESA = " & txt_Empresa.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_EMPRESA = " & txt_Empresa.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            ' Branch filters on CD_FILIAL; with only a company typed, every branch of that company
            ' is kept.
            If IsNumeric(txt_Filial.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.CD_FILIAL = " & txt_Filial.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.CD_FILIAL = " & txt_Filial.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.CD_FILIAL = " & txt_Filial.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.CD_FILIAL = " & txt_Filial.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.CD_FILIAL = " & txt_Filial.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.CD_FILIAL = " & txt_Filial.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_FILIAL = " & txt_Filial.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            ' Entity filters each view on its own entity column, so a transfer or cheque is kept
            ' only when its own entity matches.
            If IsNumeric(txt_Entidade.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.Cd_Entidade = " & txt_Entidade.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.Cd_Entidade = " & txt_Entidade.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.Cd_Entidade = " & txt_Entidade.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.Cd_Entidade = " & txt_Entidade.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.Cd_Entidade = " & txt_Entidade.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.Cd_Entidade = " & txt_Entidade.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_ENTIDADE = " & txt_Entidade.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            ' Group filters on CD_ENTIDADE_GRUPO, so one search covers every entity of that group.
            If IsNumeric(txt_Grupo.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_ENTIDADE_GRUPO = " & txt_Grupo.Text & ")"
            End If

            ' Limits every origin to the chosen current account, the one field this search
            ' requires.
            If IsNumeric(txt_Conta_Corrente.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"
            End If

            ' A cheque number filters every origin on its own NR_CHEQUE column, the cheque views
            ' included.
            If IsNumeric(txt_NrCheque.Text) Then
                Filtro_CP = Filtro_CP & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CP.NR_CHEQUE = " & txt_NrCheque.Text & ")"
                Filtro_CR = Filtro_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CR.NR_CHEQUE = " & txt_NrCheque.Text & ")"
                Filtro_CDS = Filtro_CDS & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDS.NR_CHEQUE = " & txt_NrCheque.Text & ")"
                Filtro_CDE = Filtro_CDE & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CDE.NR_CHEQUE = " & txt_NrCheque.Text & ")"

                Filtro_TRF_DB = Filtro_TRF_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS.NR_CHEQUE = " & txt_NrCheque.Text & ")"
                Filtro_TRF_CR = Filtro_TRF_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS.NR_CHEQUE = " & txt_NrCheque.Text & ")"

                Filtro_CHQ_DB = Filtro_CHQ_DB & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS.NR_CHEQUE = " & txt_NrCheque.Text & ")"
                Filtro_CHQ_CR = Filtro_CHQ_CR & " AND (dbo.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS.NR_CHEQUE = " & txt_NrCheque.Text & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are removed, because all users share this table and are
            ' told apart by CD_USUARIO. The delete runs after the filters are built, so a failure
            ' while building them keeps the earlier result.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO Where Cd_Usuario = " & Codigo_Usuario)

            ' X_Tudo brings in every origin regardless of the individual boxes. Without it, each
            ' origin depends on its own box.
            If X_Tudo.Checked Or X_Titulos_CP.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."
                Application.DoEvents()
                ' Payables are stored with VL_LANCAMENTO * -1, so a payment of 100.00 lands as
                ' -100.00. CP and CR are the only origins that keep their own NR_PARCELA and copy
                ' VL_VARIACAO and VL_RECIBO.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO,      NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, VL_VARIACAO, VL_RECIBO, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CP',       NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO * -1, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, VL_VARIACAO, VL_RECIBO, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CP WHERE (" & Filtro_CP & ")")
            End If

            If X_Tudo.Checked Or X_Titulos_CR.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
                Application.DoEvents()
                ' Receivables keep the view's sign, so money coming in stays positive next to the
                ' negated payables.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, VL_VARIACAO, VL_RECIBO, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CR',       NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, VL_VARIACAO, VL_RECIBO, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CR WHERE (" & Filtro_CR & ")")
            End If

            If X_Tudo.Checked Or X_LancDiario_Saida.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamentos Diários Saídas."
                Application.DoEvents()
                ' Daily outflows are negated like payables. NR_PARCELA and CD_ITEM are fixed at 1
                ' here and for CDE, TFD and TFC, since those views supply neither.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO,      NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CDS',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO * -1, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 1,       NR_CHEQUE, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CDS WHERE (" & Filtro_CDS & ")")
            End If

            If X_Tudo.Checked Or X_LancDiario_Entrada.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamentos Diários Entradas."
                Application.DoEvents()
                ' Daily inflows keep their sign and get the same fixed instalment and item of 1.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CDE',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 1,       NR_CHEQUE, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CDE WHERE (" & Filtro_CDE & ")")
            End If

            ' X_Transferencia_CR drives the debit side of transfers, which is stored as TFD with
            ' the amount negated.
            If X_Tudo.Checked Or X_Transferencia_CR.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transferências Origem - Débitos."
                Application.DoEvents()
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO,      NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'TFD',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO * -1, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 1,       NR_CHEQUE, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_TRF_DEBITOS WHERE (" & Filtro_TRF_DB & ")")
            End If

            ' X_Transferencia_DB drives the credit side of transfers, which is stored as TFC with
            ' the sign kept.
            If X_Tudo.Checked Or X_Transferencia_DB.Checked Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transferências Origem - Créditos."
                Application.DoEvents()
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                               "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, NR_CHEQUE, X_CONCILIAR)" &
                                               " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'TFC',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 1,       NR_CHEQUE, X_CONCILIAR" &
                                               " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_TRF_CREDITOS WHERE (" & Filtro_TRF_CR & ")")
            End If

            ' Received cheques are included only when their box is visible; a hidden box leaves
            ' them out even with X_Tudo ticked.
            If X_Cheques.Visible Then
                ' This one box brings in both sides of received cheques: credits as CHC and debits
                ' as CHD.
                If X_Tudo.Checked Or X_Cheques.Checked Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cheques Recebidos - Créditos."
                    Application.DoEvents()
                    ' Cheque rows keep the view's CD_ITEM and leave NR_CHEQUE out of the column
                    ' list.
                    Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                                   "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, X_CONCILIAR)" &
                                                   " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CHC',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, X_CONCILIAR" &
                                                   " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_CREDITOS WHERE (" & Filtro_CHQ_CR & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cheques Recebidos - Débitos."
                    Application.DoEvents()
                    ' Cheque debits are negated like the other outflows.
                    Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONCILIACAO " &
                                                   "(CD_USUARIO,         CD_LANCAMENTO, CD_EMPRESA,  DS_ORIGEM, NR_PARCELA, DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO,      NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, X_CONCILIAR)" &
                                                   " SELECT                                  " & Codigo_Usuario & ", CD_LANCAMENTO, CD_EMPRESA, 'CHD',      1,          DT_LANCAMENTO, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, VL_LANCAMENTO * -1, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, CD_CONTA_CONTABIL, DS_CONTA_CONTABIL, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, CD_ITEM, X_CONCILIAR" &
                                                   " FROM DBO.SEL_FINANCEIRO_CONCILIACAO_CHEQUES_RECEBIDOS_DEBITOS WHERE (" & Filtro_CHQ_DB & ")")
                End If
            End If

            Filtro_CP = String.Empty
            Filtro_CR = String.Empty
            Filtro_CDS = String.Empty
            Filtro_CDE = String.Empty

            Filtro_TRF_CR = String.Empty
            Filtro_TRF_DB = String.Empty

            Filtro_CHQ_DB = String.Empty
            Filtro_CHQ_CR = String.Empty

            ' The grid and totals are refreshed only after every selected origin has been
            ' inserted, so both reflect the complete result of this search.
            Call Carrega_Grid()
            Call Calcula_Totais()

        Catch ex As Exception
            ' Any failure, including an SQL error in one of the INSERTs, is reported here through
            ' Trata_Erros.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
