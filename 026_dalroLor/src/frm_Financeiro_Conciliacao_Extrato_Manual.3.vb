' Loads the logged-in user's pending book entries and bank-statement lines from two per-user
' temporary tables into two grids, then reconciles the rows the user has checked. Carrega_Grid and
' Carrega_Grid_Extrato each fill their own DataSet through a new OleDb adapter and bind it to a
' BindingSource, a grid and the shared navigator, which follows whichever grid loaded last.
' Conciliar writes the grid check marks back to the temporary tables, recalculates totals, asks
' for confirmation and, when configured, for authorization of a value difference. Inside a
' transaction it then stamps the reconciliation date on the source table picked by each entry's
' origin code and flags statement lines as reconciled. After commit it clears the user's temporary
' entries and reloads through Get_Lancamentos.
Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

#Region "ROTINAS"
    ''' <summary>
    ''' Rebuilds the entries grid from the user's rows in the temporary table, ordered by origin so
    ''' entries of the same kind sit together; the adapter kept in Dt_Adapter is the one Conciliar
    ''' later hands to a command builder.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carrengado Lançamentos."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset

            Call Loading_Inicia(False)

            ' Clearing first matters because Fill adds rows to an existing table, so a reload
            ' would otherwise show the old rows next to the new ones.
            Ds_Lancamentos.Clear()

            Dim StrSql As String

            ' X_CONCILIAR and its Sim/Não label DS_CONCILIADO both come back, so the grid gets the
            ' editable flag as well as readable text; the user filter keeps other users' pending
            ' rows out.
            StrSql = "SELECT " &
                     "CD_LANCAMENTO, " &
                     "CD_EMPRESA, " &
                     "CD_ENTIDADE, " &
                     "CD_CONTA_CONTABIL, " &
                     "CD_CONTA_CORRENTE, " &
                     "NR_CHEQUE, " &
                     "DS_ENTIDADE, " &
                     "DS_CONTA_CONTABIL, " &
                     "DS_ORIGEM, " &
                     "DT_LANCAMENTO, " &
                     "NR_PARCELA, " &
                     "NR_DOCUMENTO, " &
                     "VL_LANCAMENTO, " &
                     "X_CONCILIAR, " &
                     "CASE WHEN X_CONCILIAR = 1 THEN 'Sim' ELSE 'Não' END AS DS_CONCILIADO, " &
                     "DT_CONCILIACAO, " &
                     "CD_USUARIO_CONCILIACAO, " &
                     "CD_ITEM, " &
                     "NR_CHEQUE, " &
                     "CD_ID, " &
                     "CD_USUARIO, " &
                     "DS_CONTA_CORRENTE, " &
                     "VL_VARIACAO, " &
                     "VL_RECIBO " &
                     "FROM DBO.TMP_FINANCEIRO_CONCILIACAO " &
                     "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                     "ORDER BY DS_ORIGEM"


            ' The adapter is built from the connection string rather than from CnBanco, so Fill
            ' opens and closes a connection of its own.
            Dt_Adapter = New OleDb.OleDbDataAdapter(StrSql, CnBanco.ConnectionString)

            'Pego Todos Dados da Tabela
            Dt_Adapter.Fill(Ds_Lancamentos, "TMP_FINANCEIRO_CONCILIACAO")

            Bs_Lancamentos.DataSource = Ds_Lancamentos
            Bs_Lancamentos.DataMember = Ds_Lancamentos.Tables("TMP_FINANCEIRO_CONCILIACAO").TableName

            ' The navigator is shared with the statement grid; Carrega_Grid_Extrato rebinds it to
            ' its own source.
            nav_Bar.BindingSource = Bs_Lancamentos

            dgv_Lancamentos.DataSource = Bs_Lancamentos

            Call Loading_Fim(False)

            StrSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended to the message so the error report shows which load
            ' failed; the bindings after the failing step are left as they were.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same load pattern as Carrega_Grid for the statement table, ordered by date, and it also
    ''' computes the statement total and its difference from the searched entries total.
    ''' </summary>
    Private Sub Carrega_Grid_Extrato()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carrengado Lançamentos Extrato."
            Application.DoEvents()

            ' The selected-statement counters go back to zero on every reload, since any earlier
            ' selection belongs to rows that are about to be replaced.
            lbl_VlConciliar_Extrato.Text = 0
            lbl_NrExtratos.Text = 0

            Dim Rst As New ADODB.Recordset

            Call Loading_Inicia(False)

            Ds_Lancamentos_Extrato.Clear()

            Dim StrSql As String

            ' The CASE signs each amount by its nature: 'C' stays positive and anything else is
            ' negated, so a credit of 500 and a debit of 150 load as 500 and -150 and sum to a net
            ' of 350.
            StrSql = "SELECT " &
                     "CD_ID, " &
                     "CD_EXTRATO_BANCARIO, " &
                     "CD_EMPRESA, " &
                     "CD_FILIAL, " &
                     "CD_USUARIO, " &
                     "CD_CONTA_CORRENTE, " &
                     "DT_LANCAMENTO, " &
                     "NR_DOCUMENTO, " &
                     "NR_IDENTIFICADOR, " &
                     "DS_BANCARIA, " &
                     "CASE WHEN  DS_NATUREZA_OPERACAO = 'C' THEN VL_LANCAMENTO ELSE VL_LANCAMENTO * (-1) END AS VL_LANCAMENTO, " &
                     "DS_NATUREZA_OPERACAO, " &
                     "X_CONCILIAR, " &
                     "CASE WHEN X_CONCILIAR = 1 THEN 'Sim' ELSE 'Não' END AS DS_CONCILIADO " &
                     "FROM DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO " &
                     "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                     "ORDER BY DT_LANCAMENTO"


            Dt_Adapter_Extrato = New OleDb.OleDbDataAdapter(StrSql, CnBanco.ConnectionString)

            'Pego Todos Dados da Tabela
            Dt_Adapter_Extrato.Fill(Ds_Lancamentos_Extrato, "TMP_FINANCEIRO_CONCILIACAO_EXTRATO")

            Bs_Lancamentos_Extrato.DataSource = Ds_Lancamentos_Extrato
            Bs_Lancamentos_Extrato.DataMember = Ds_Lancamentos_Extrato.Tables("TMP_FINANCEIRO_CONCILIACAO_EXTRATO").TableName

            nav_Bar.BindingSource = Bs_Lancamentos_Extrato

            dgv_Extrato.DataSource = Bs_Lancamentos_Extrato

            ' The sum is taken only when rows exist, because Compute returns DBNull on an empty
            ' table and CDbl would then throw.
            If dgv_Extrato.RowCount > 0 Then
                lbl_VlExtrato_Pesquisado.Text = CDbl(Ds_Lancamentos_Extrato.Tables("TMP_FINANCEIRO_CONCILIACAO_EXTRATO").Compute("Sum(VL_LANCAMENTO)", ""))
                ' Both label texts are converted to numbers implicitly; with searched entries of
                ' 1000 and a statement net of 350 the difference shown is 650.
                lbl_VlDiferenca_VlConciliar_Extrato.Text = lbl_VlPesquisado.Text - lbl_VlExtrato_Pesquisado.Text
            End If

            Call Formata_Campos()

            Call Loading_Fim(False)

            StrSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: check-box flags are saved to the temporary tables and totals recalculated
    ''' before any prompt, and the real tables are changed only after every prompt and authorization
    ''' has passed.
    ''' </summary>
    Private Sub Conciliar()
        Try
            If dgv_Extrato.RowCount <= 0 Then
                MsgBox("Nenhum Extrato Bancário a Conciliar!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            ' The date must parse here because each update below formats it as year-month-day,
            ' which keeps the server's parsing independent of the local date order.
            If Not IsDate(txt_DtConciliacao.Text) Then

                MsgBox("Informe a Data da Conciliação.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_DtConciliacao.Focus()
                Exit Sub

            End If


            ' EndEdit commits a check box still in edit mode, otherwise the loop below would read
            ' its old value.
            dgv_Lancamentos.EndEdit()

            Dim Cmd As New OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim oEntidades As DataTable = Ds_Lancamentos.Tables(0).GetChanges
            Dim intContador As Integer

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."
            Application.DoEvents()

            For intContador = 0 To dgv_Lancamentos.RowCount - 1

                ' Every row is written, checked or not, so unchecked rows are stored as 0;
                ' Convert.ToInt32 turns True into 1, and single quotes in the origin are doubled
                ' to keep the literal intact.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = " & Convert.ToInt32(dgv_Lancamentos.Rows(intContador).Cells("X_CONCILIAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Lancamentos.Rows(intContador).Cells("NR_PARCELA").Value & " AND DS_ORIGEM = '" & Replace(Convert.ToString(dgv_Lancamentos.Rows(intContador).Cells("DS_ORIGEM").Value), "'", "''") & "' AND CD_ITEM = " & dgv_Lancamentos.Rows(intContador).Cells("CD_ITEM").Value)

            Next

            ' Totals are recalculated only after the flags are saved; the count it leaves in
            ' lbl_NrDocumentos is tested next.
            Call Calcula_Totais()

            ' The label text is compared numerically; with no entries selected the method stops
            ' before the statement flags are written.
            If lbl_NrDocumentos.Text <= 0 Then

                MsgBox("Nenhum Documento Selecionado para Conciliação!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub

            End If

            ' Same commit of a pending check-box edit, this time for the statement grid.
            dgv_Extrato.EndEdit()

            Dim Cmd_Extrato As New OleDb.OleDbCommandBuilder(Dt_Adapter_Extrato)
            Dim oEntidades_Extrato As DataTable = Ds_Lancamentos_Extrato.Tables(0).GetChanges
            Dim intContador_Extrato As Integer

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."
            Application.DoEvents()

            For intContador_Extrato = 0 To dgv_Extrato.RowCount - 1

                ' Statement flags are keyed by CD_EXTRATO_BANCARIO alone, and the grid column
                ' holding them is X_CONCILIAR_EXTRATO.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO SET X_CONCILIAR = " & Convert.ToInt32(dgv_Extrato.Rows(intContador_Extrato).Cells("X_CONCILIAR_EXTRATO").Value) & " WHERE CD_EXTRATO_BANCARIO = " & dgv_Extrato.Rows(intContador_Extrato).Cells("CD_EXTRATO_BANCARIO").Value)

            Next

            ' This test uses the value already on lbl_NrExtratos; nothing earlier in this method
            ' sets that label.
            If lbl_NrExtratos.Text <= 0 Then

                MsgBox("Nenhum Extrato Bancário Selecionado para Conciliação!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub

            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels instead of
            ' reconciling.
            If MsgBox("Confirma Conciliação dos Documentos?" & vbCrLf & vbCrLf &
                      "Número de Documentos: " & lbl_NrDocumentos.Text & vbCrLf &
                      "Valor Títulos a Conciliar: " & lbl_VlConciliar.Text & vbCrLf &
                      "Extratos Selecionados: " & lbl_NrExtratos.Text & vbCrLf &
                      "Valor Extrato a Conciliar: " & lbl_VlConciliar_Extrato.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim bX_Validar_Diferenca As Boolean

            ' The setting is read per company and branch; only when it is true are the two totals
            ' compared.
            bX_Validar_Diferenca = retornarValorConsulta(Of Boolean)($"SELECT X_VALIDAR_DIFERENCA_VALORES_CONCILIACAO FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", False, False)

            If bX_Validar_Diferenca Then

                ' The comparison is between label texts, so the two values count as equal only
                ' when they are formatted identically.
                If Not lbl_VlConciliar.Text = lbl_VlConciliar_Extrato.Text Then

                    If MsgBox("Existe divergência entre o valor do extrato e o valor dos títulos selecionados! " & vbNewLine &
                      "Autoriza Conciliação? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    ' frm_Chamou tells the authorization form which caller opened it, and its
                    ' answer is read from X_Autorizou_Credito right after the call returns.
                    frm_Chamou = Me.Name & "_Conciliacao_Divergencia_Financeira"

                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If X_Autorizou_Credito = False Then
                        Exit Sub
                    End If

                End If

            End If

            ' The transaction opens only after every prompt, so no transaction stays open while
            ' the user answers dialogs.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            'Atualizo a Tabela de Lançamentos
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Documentos."

            For intContador = 0 To dgv_Lancamentos.RowCount - 1

                ' Only checked rows are written. The origin code picks the table and key: CDS/CDE
                ' by launch; CP/CR by launch, parcel and item; TFD and TFC the origin or
                ' destination side of a transfer; CHC and CHD the origin or destination columns of
                ' a cheque movement. Any other code updates nothing.
                If dgv_Lancamentos.Rows(intContador).Cells("X_CONCILIAR").Value = True Then
                    ' Selecting the row highlights the one being processed; the selection is
                    ' cleared again at the end of each pass.
                    dgv_Lancamentos.Rows(intContador).Selected = True
                    Application.DoEvents()

                    Dim strOrigem As Object = dgv_Lancamentos.Rows(intContador).Cells("DS_ORIGEM").Value

                    If strOrigem = "CDS" Or strOrigem = "CDE" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value)
                    ElseIf strOrigem = "CP" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS              SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Lancamentos.Rows(intContador).Cells("NR_PARCELA").Value & " AND CD_ITEM = " & dgv_Lancamentos.Rows(intContador).Cells("CD_ITEM").Value)
                    ElseIf strOrigem = "CR" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS            SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Lancamentos.Rows(intContador).Cells("NR_PARCELA").Value & " AND CD_ITEM = " & dgv_Lancamentos.Rows(intContador).Cells("CD_ITEM").Value)
                    ElseIf strOrigem = "TFD" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      SET DT_CONCILIACAO_ORIGEM  = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER_ORIGEM  = GETDATE(), CD_USUARIO_CONCILIACAO_ORIGEM  = " & Codigo_Usuario & " WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value)
                    ElseIf strOrigem = "TFC" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      SET DT_CONCILIACAO_DESTINO = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), CD_USUARIO_CONCILIACAO_DESTINO = " & Codigo_Usuario & " WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value)
                    ElseIf strOrigem = "CHC" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER         = GETDATE(), CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & " WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value & " AND CD_ITEM = " & dgv_Lancamentos.Rows(intContador).Cells("CD_ITEM").Value)
                    ElseIf strOrigem = "CHD" Then
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     SET DT_CONCILIACAO_DESTINO = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), CD_USUARIO_CONCILIACAO_DESTINO = " & Codigo_Usuario & " WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(intContador).Cells("CD_LANCAMENTO").Value & " AND CD_ITEM = " & dgv_Lancamentos.Rows(intContador).Cells("CD_ITEM").Value)
                    End If
                End If

                dgv_Lancamentos.Rows(intContador).Selected = False
                System.Windows.Forms.Application.DoEvents()

            Next

            ' Statement lines are flagged as reconciled in the bank statement table only when the
            ' first filter option is chosen; with any other option that step is skipped.
            If cmb_Filtro.SelectedIndex = 0 Then

                If dgv_Extrato.RowCount > 0 Then

                    For i = 0 To dgv_Extrato.RowCount - 1

                        If dgv_Extrato.Rows(i).Cells("X_CONCILIAR_EXTRATO").Value = True Then

                            dgv_Extrato.Rows(i).Selected = True
                            Application.DoEvents()

                            frm_Principal.st_Status.Text = "Pronto."
                            Application.DoEvents()

                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_EXTRATO_BANCARIO SET X_LANCAMENTO_CONCILIADO = 1 WHERE CD_EXTRATO_BANCARIO = " & dgv_Extrato.Rows(i).Cells("CD_EXTRATO_BANCARIO").Value)

                            dgv_Extrato.Rows(i).Selected = False
                            Application.DoEvents()

                        End If

                    Next

                End If

            End If


            ' If the commit fails, the method leaves before the temporary entries are deleted or
            ' the labels reset.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            'Limpo a Tabela de Temporários
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' The delete runs after the commit, outside the transaction, and removes only this
            ' user's rows from the entries temporary table.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE CD_USUARIO = " & Codigo_Usuario)


            ' The totals and counters go back to zero so the screen no longer shows figures for
            ' rows that were just reconciled.
            lbl_VlPesquisado.Text = 0
            lbl_VlConciliar.Text = 0
            lbl_NrDocumentos.Text = 0

            lbl_VlConciliar_Extrato.Text = 0
            lbl_NrExtratos.Text = 0

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("Comando Efetuado com Sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ' The reload runs last, after the success message, so the grids are refilled from the
            ' updated data.
            Call Get_Lancamentos()

        Catch ex As Exception
            ' The rollback's own failure is swallowed so that the error reported is the one that
            ' stopped the reconciliation.
            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
