' Undoes reconciliation for the entries a user has checked in dgv_Lancamentos, prints the
' reconciliation report, recomputes the summary labels and balances, and aligns the grid headers.
' Desconciliar writes each grid row's mark into TMP_FINANCEIRO_CONCILIACAO and calls
' Calcula_Totais to count the marked rows. Inside a transaction it then clears the reconciliation
' columns in the source table chosen by each row's DS_ORIGEM, and finally empties the user's temp
' rows and reloads. Calcula_Totais and Relatorio read that same temp table, always filtered by
' Codigo_Usuario. Every statement goes through the shared connection CnBanco.
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

#Region "Rotina de Desconciliação dos Lançamentos Selecionados."
    ''' <summary>
    ''' Steps run in a fixed order: sync marks, count them, confirm, open a transaction, update the
    ''' source tables, commit, clean up and reload. If no row is marked or the user answers No, it
    ''' returns before any source table is touched.
    ''' </summary>
    Private Sub Desconciliar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."

            ' Lets the status bar repaint before the database work blocks the UI thread.
            Application.DoEvents()

            ' Commits any checkbox edit still in progress, so the Value read below includes the
            ' user's last click rather than the value before it.
            dgv_Lancamentos.EndEdit()

            Dim cb = New OleDb.OleDbCommandBuilder(Dt_Adapter)

            Call Ds_Lancamentos.Tables(0).GetChanges()

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."

            Application.DoEvents()

            ' Every row's mark is written, unchecked rows as 0. Calcula_Totais counts X_CONCILIAR = 1
            ' in the temp table, so this has to run before the totals.
            For i As Integer = 0 To dgv_Lancamentos.RowCount - 1 Step 1
                If dgv_Lancamentos.Rows(i).Cells("X_CONCILIAR").Value = True Then
                    ' Convert.ToInt32(True) gives 1, the value Calcula_Totais filters on with
                    ' X_CONCILIAR = 1. The four key columns together identify one temp row.
                    Executa_Comando("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = ? WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ? AND DS_ORIGEM = ? AND CD_ITEM = ?", Convert.ToInt32(dgv_Lancamentos.Rows(i).Cells("X_CONCILIAR").Value), dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("NR_PARCELA").Value, dgv_Lancamentos.Rows(i).Cells("DS_ORIGEM").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                Else
                    Executa_Comando("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = 0 WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ? AND DS_ORIGEM = ? AND CD_ITEM = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("NR_PARCELA").Value, dgv_Lancamentos.Rows(i).Cells("DS_ORIGEM").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                End If
            Next

            ' Fills lbl_NrDocumentos with the count of temp rows marked 1 for this user, which
            ' drives the checks below.
            Call Calcula_Totais()

            ' The label text is converted for the numeric comparison. For example, three checked
            ' rows give "3" and the method goes on; no checked rows give "0" and it stops.
            If lbl_NrDocumentos.Text <= 0 Then
                MsgBox("Número de Documentos a Baixar igual a zero.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels rather than confirms.
            If MsgBox("Confirma Desconciliação de " & lbl_NrDocumentos.Text & " Documento(s)?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' From this point any exception reaches the Catch block, which tries to roll back with
            ' Transacao_Cancelar.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Documentos."

            For i As Integer = 0 To dgv_Lancamentos.RowCount - 1 Step 1

                If dgv_Lancamentos.Rows(i).Cells("X_CONCILIAR").Value = True Then

                    ' Highlights the row being processed, and DoEvents repaints it, so the user
                    ' can follow progress.
                    dgv_Lancamentos.Rows(i).Selected = True

                    Application.DoEvents()

                    ' The origin code picks the table and key. CDS/CDE are keyed by CD_LANCAMENTO
                    ' alone, CP/CR also need NR_PARCELA and CD_ITEM, and TFD/TFC clear the origin
                    ' or destination side of the same transfer row. CHC/CHD do the same for cheque
                    ' movements. Each update nulls the date and user and stamps the server time. A
                    ' code not listed here changes nothing.
                    Select Case dgv_Lancamentos.Rows(i).Cells("DS_ORIGEM").Value
                        Case "CDS", "CDE" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET DT_CONCILIACAO         = NULL, DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = NULL WHERE CD_LANCAMENTO = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value)
                        Case "CP" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS              SET DT_CONCILIACAO         = NULL, DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = NULL WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ? AND CD_ITEM = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("NR_PARCELA").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                        Case "CR" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS            SET DT_CONCILIACAO         = NULL, DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = NULL WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ? AND CD_ITEM = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("NR_PARCELA").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                        Case "TFD" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      SET DT_CONCILIACAO_ORIGEM  = NULL, DT_CONCILIACAO_SERVER_ORIGEM  = GETDATE(), CD_USUARIO_CONCILIACAO_ORIGEM  = NULL WHERE CD_TRANSFERENCIA = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value)
                        Case "TFC" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      SET DT_CONCILIACAO_DESTINO = NULL, DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), CD_USUARIO_CONCILIACAO_DESTINO = NULL WHERE CD_TRANSFERENCIA = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value)
                        Case "CHC" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     SET DT_CONCILIACAO         = NULL, DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = NULL WHERE CD_LANCAMENTO    = ? AND CD_ITEM = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                        Case "CHD" : Executa_Comando("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     SET DT_CONCILIACAO_DESTINO = NULL, DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), CD_USUARIO_CONCILIACAO_DESTINO = NULL WHERE CD_LANCAMENTO    = ? AND CD_ITEM = ?", dgv_Lancamentos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Lancamentos.Rows(i).Cells("CD_ITEM").Value)
                    End Select

                End If

                ' Runs for every row, marked or not, so no selection is left behind after the
                ' loop.
                dgv_Lancamentos.Rows(i).Selected = False

                Application.DoEvents()

            Next

            ' If the commit fails the method stops here, leaving the temp rows and labels as they
            ' were.
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            ' Temp rows are deleted only after a successful commit, so a failed run still has the
            ' user's marks.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Resets the totals shown, because the temp table they came from is now empty for this
            ' user.
            lbl_VlPesquisado.Text = 0
            lbl_VlConciliar.Text = 0
            lbl_NrDocumentos.Text = 0

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("Comando Efetuado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Runs last, after this user's temp rows are gone.
            Call Get_Lancamentos()

        Catch ex As Exception

            ' The nested Try keeps a failure in the rollback itself from hiding the original error
            ' that Trata_Erros reports below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            ' Passes the message together with the current method name, so the report shows where
            ' the error came from.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs an action query whose ? placeholders are bound in order to Valores, so the argument
    ''' count and order must match the placeholders. adExecuteNoRecords tells ADO not to build a
    ''' recordset.
    ''' </summary>
    Private Sub Executa_Comando(ByVal Ds_SQL As String, ByVal ParamArray Valores() As Object)
        Dim Cmd As New ADODB.Command
        Dim Afetados As Object = Nothing
        ' Held as Object so the whole array goes to ADO's Parameters argument as a single variant
        ' array.
        Dim Parametros As Object = Valores

        Cmd.ActiveConnection = CnBanco
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.CommandText = Ds_SQL
        Cmd.Execute(Afetados, Parametros, CInt(CommandTypeEnum.adCmdText) Or CInt(ExecuteOptionEnum.adExecuteNoRecords))
    End Sub
#End Region
#Region "Impressao dos Lancamentos Financeiros"
    ''' <summary>
    ''' Does nothing when the grid is empty. Otherwise it sets shared report state and opens the
    ''' report.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Lancamentos.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' frm_Chamou and Ds_Formula_Relatorio are shared state read by the report routine, so
            ' both are set before Centra_Relatorio is called.
            frm_Chamou = Me.Name

            ' The selection formula limits the report to this user's rows in the temp table.
            Ds_Formula_Relatorio = "{TMP_FINANCEIRO_CONCILIACAO.CD_USUARIO} = " & Codigo_Usuario

            ' The current filter text is put into both the report title and the window caption.
            Call Centra_Relatorio("rel_Financeiro_Conciliacao.lay", "CONCILIAÇÃO FINANCEIRA [" & cmb_Filtro.Text & "].", "Relatório de Conciliação Financeira [" & cmb_Filtro.Text & "]", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Calcula Totais"
    ''' <summary>
    ''' Works in stages: totals from the temp table, a fresh account balance, the sums of
    ''' unreconciled negative and positive entries, and then the derived statement balance. Each
    ''' stage writes labels that the final formula reads, so the order matters.
    ''' </summary>
    Private Sub Calcula_Totais()
        Try
            Dim Rst As New ADODB.RecordsetClass
            Dim Ds_SQL As String

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."

            Application.DoEvents()

            '-----------------------------------------------------
            ' Atualiza os Dados.
            '-----------------------------------------------------

            With Rst
                ' A client-side cursor is used so RecordCount is available on the next checks.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Three scalar subqueries return one row. For temp rows of 100 (marked) and -40
                ' (unmarked), this gives VL_PESQUISADO 60, VL_BAIXAR 100 and NR_DOCUMENTOS 1.
                ' ISNULL turns an empty sum into 0.
                Ds_SQL = "SELECT " &
                         "(SELECT " &
                         "ISNULL(SUM(VL_LANCAMENTO), 0) " &
                         "FROM DBO.TMP_FINANCEIRO_CONCILIACAO " &
                         " WHERE (CD_USUARIO  = " & Codigo_Usuario & ")) AS VL_PESQUISADO, " &
                         "(SELECT " &
                         "ISNULL(SUM(VL_LANCAMENTO), 0) " &
                         "FROM DBO.TMP_FINANCEIRO_CONCILIACAO " &
                         " WHERE (X_CONCILIAR = 1) AND (Cd_Usuario = " & Codigo_Usuario & ")) AS VL_BAIXAR, " &
                         "(SELECT COUNT(CD_LANCAMENTO) " &
                         "         FROM DBO.TMP_FINANCEIRO_CONCILIACAO " &
                         " WHERE (X_CONCILIAR = 1) AND (Cd_Usuario = " & Codigo_Usuario & ")) AS NR_DOCUMENTOS"

                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Ds_SQL = String.Empty

                ' A SELECT with no FROM returns one row, so in practice the Else branch fills the
                ' labels.
                If .RecordCount = 0 Then
                    lbl_VlPesquisado.Text = 0
                    lbl_VlConciliar.Text = 0
                    lbl_NrDocumentos.Text = 0
                Else
                    ' The labels keep the raw values; later code parses them back with CDbl.
                    lbl_VlPesquisado.Text = .Fields("VL_PESQUISADO").Value
                    lbl_VlConciliar.Text = .Fields("VL_BAIXAR").Value
                    lbl_NrDocumentos.Text = .Fields("NR_DOCUMENTOS").Value
                End If

                .Close()

            End With

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            Application.DoEvents()

            ' Clears this user's rows in TMP_SALDO_CONTA_CORRENTE before
            ' Calcula_Saldo_Conta_Corrente runs.
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            '-----------------------------------------------------
            ' Calcula o Saldo.
            '-----------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta."

            Application.DoEvents()

            ' The day after the final date is passed, for example 31/03 becomes 01/04. If the
            ' field is not a valid date, 2100-12-31 is passed instead.
            If IsDate(txt_DtFinal.Text) Then
                Call Calcula_Saldo_Conta_Corrente(CDate(txt_DtFinal.Text).AddDays(1), Me.Name, txt_Conta_Corrente.Text, 1)
            Else
                Call Calcula_Saldo_Conta_Corrente(CDate("2100-12-31"), Me.Name, txt_Conta_Corrente.Text, 1)
            End If

            '-----------------------------------------------------
            ' Calcula o Saldo Hipotético entre o Saldo / Conciliado na Conta.
            '-----------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais 2."

            Dim Rst2 As New ADODB.RecordsetClass

            With Rst2
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Entries minus exits for the chosen account and user. CLng throws if the account
                ' field is not numeric, and the Catch block reports that error.
                Ds_SQL = "SELECT " &
                         "ISNULL((SUM(VL_ENTRADA) - SUM(VL_SAIDA)), 0) AS VL_SALDO " &
                         "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS " &
                         "WHERE (CD_CONTA_CORRENTE = " & CLng(txt_Conta_Corrente.Text) & ") AND (CD_USUARIO = " & Codigo_Usuario & ")"

                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Ds_SQL = String.Empty

                If .RecordCount = 0 Then
                    lbl_VlSaldo.Text = 0
                Else
                    lbl_VlSaldo.Text = .Fields("VL_SALDO").Value
                End If

                .Close()

            End With

            Rst2 = Nothing

            '-----------------------------------------------------
            ' Totais do Extrato.
            '-----------------------------------------------------

            Dim Rst3 As New ADODB.RecordsetClass

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldos Totais."

            With Rst3
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                'Ao somar VL_LANCAMENTO para saber o valor conciliado, devemos considerar apenas a parcela em aberto e, portanto que NÃO ESTÁ CONCILIADA (DT_CONCILIACAO IS NULL), pois os Títulos Vinculados, quando desconciliados são parcelados, porém essas parcelas ficam repetidas com DT_CONCILIACAO PREENCHIDA (parcelas já pagas) e as que estão com DT_CONCILIACAO nula (parcelas abertas), por isso soma a restante com DT_CONCILIACAO NULA.
                Ds_SQL = "SELECT SUM(- VL_LANCAMENTO) AS VL_CONCILIADO " &
                         "FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE (DT_CONCILIACAO IS NULL) AND (VL_LANCAMENTO < 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

                ' SUM over no matching rows returns Null, which the IsNumeric check below turns
                ' into 0. Negating the negative amounts makes the result positive; for example,
                ' -30 and -20 give 50.
                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Ds_SQL = String.Empty

                If .RecordCount = 0 Then
                    lbl_VlConciliado.Text = 0
                    lbl_VlConciliar_Restante.Text = 0
                    lbl_VlExtrato.Text = 0
                Else
                    ' IsNumeric is False for a Null field, so the label falls back to 0.
                    If IsNumeric(.Fields("VL_CONCILIADO").Value) = True Then
                        lbl_VlConciliado.Text = .Fields("VL_CONCILIADO").Value
                    Else
                        lbl_VlConciliado.Text = 0
                    End If
                End If

                .Close()

            End With

            Rst3 = Nothing

            Dim Rst4 As New ADODB.RecordsetClass

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldos Totais."

            With Rst4
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                'Ao somar VL_LANCAMENTO para saber o valor conciliado, devemos considerar apenas a parcela em aberto e, portanto que NÃO ESTÁ CONCILIADA (DT_CONCILIACAO IS NULL), pois os Títulos Vinculados, quando desconciliados são parcelados, porém essas parcelas ficam repetidas com DT_CONCILIACAO PREENCHIDA (parcelas já pagas) e as que estão com DT_CONCILIACAO nula (parcelas abertas), por isso soma a restante com DT_CONCILIACAO NULA.
                Ds_SQL = "SELECT SUM(VL_LANCAMENTO) AS VL_CONCILIADO " &
                         "FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE (DT_CONCILIACAO IS NULL) AND (VL_LANCAMENTO > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

                ' Sums only the positive unreconciled amounts; for example, 70 and 0 rows give 70.
                .Open(Ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Ds_SQL = String.Empty

                If .RecordCount = 0 Then
                    lbl_VlConciliado.Text = 0
                    lbl_VlConciliar_Restante.Text = 0
                    lbl_VlExtrato.Text = 0
                Else
                    If IsNumeric(.Fields("VL_CONCILIADO").Value) = True Then
                        lbl_VlConciliar_Restante.Text = .Fields("VL_CONCILIADO").Value
                    Else
                        lbl_VlConciliar_Restante.Text = 0
                    End If
                End If

                .Close()

            End With

            ' The statement balance that follows is saldo + negated negatives - positives. For
            ' example, saldo 1000, lbl_VlConciliado 50 and lbl_VlConciliar_Restante 70 give 980.
            Rst4 = Nothing

            '-----------------------------------------------------
            ' Calcula o Saldo do Extrato 1) a Conciliar, Não Conciliados, Conciliados e
            ' Saldo de Conta Corrente.
            '-----------------------------------------------------
            lbl_VlExtrato.Text = CDbl(lbl_VlSaldo.Text) + CDbl(lbl_VlConciliado.Text) - CDbl(lbl_VlConciliar_Restante.Text)
            '-----------------------------------------------------
            ' Carrega Grid.
            '-----------------------------------------------------

            Call Carrega_Grid()

            ' Runs after the grid is reloaded, so formatting is applied to the current rows.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Alinha Header"
    ''' <summary>
    ''' Columns are looked up by name, so a missing column throws and is reported through
    ''' Trata_Erros. VL_LANCAMENTO is right-aligned to match its numeric values.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Lancamentos.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("VL_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lancamentos.Columns("DT_CONCILIACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("CD_CONTA_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lancamentos.Columns("X_CONCILIAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Stops a later data-source binding from adding a column for every field in the
            ' source.
            dgv_Lancamentos.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

End Class
