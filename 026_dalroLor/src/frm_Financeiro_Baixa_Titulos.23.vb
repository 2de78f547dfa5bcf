' Stages titles for batch settlement. The code clears the current user's rows in a temporary
' staging table, then copies each checked title from the active tab (receivables or payables) into
' it through a client-side ADODB recordset. It then deletes duplicate installments and opens
' either the batch-settlement form or the PEFIN occurrences form. A second routine checks that the
' accounting account of the chosen current account differs from the default settlement account.
' Both routines use the shared CnBanco connection and the session values Codigo_Usuario,
' Codigo_Empresa, Cod_Conta_Contabil and X_Baixa_Remessa.
Imports ADODB
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form


#Region "Procedimentos de Baixa Múltipla"

    ''' <summary>
    ''' X_Pefin marks a call from the PEFIN path. It restricts the routine to the receivables tab
    ''' and selects which detail form opens at the end.
    ''' </summary>
    Private Sub Baixar_Multiplos_Titulos(X_Pefin As Boolean)

        Dim RsArquivo As New ADODB.Recordset

        Try

            '   VERIFICA SE O USUÁRIO TENTOU BAIXAR POR MÚLTIPLOS TÍTULOS EM UM PROCESSO GERADO POR OPÇÃO DE MENU...
            If X_Pefin Then
                ' When PEFIN is requested from another tab, the routine returns silently before
                ' the staging table is touched.
                If Not (tab_Titulos.SelectedTab.Text = "Contas a Receber") Then Return
            End If

            '   COMANDO PARA PROVOCAR ATUALIZAÇÃO DO TOTALIZADOR NO GRID AO CONCLUIR O PROCESSO...
            Me.btn_Baixa_Coletiva.Checked = False

            '   VARIÁVEIS DE CONTADORES...
            Dim X_Marcados As Boolean = False, X_Cheques As Boolean = False

            '   LIMPA ArquivoS INTERMEDIÁRIO QUE INDICA EXECUÇÃO DA BAIXA MULTIPLA DE TÍTULOS.
            '   ISSO EVITARÁ INCONSISTÊNCIAS E AVISARÁ AOS USUÁRIOS QUE USAM PARA PEFIN.

            Dim CnArquivos As ADODB.Connection = CnBanco
            ' Only this user's staging rows are deleted, so other users' pending batches stay
            ' intact. This runs before any insert, so leftovers from an earlier run never mix with
            ' the new batch, even when the routine later exits early.
            Dim SQL As String = "DELETE FROM DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            CnArquivos.Execute(SQL)

            '   BAIXA AS CONTAS A PAGAR MARCADAS PARA BAIXAR
            RsArquivo.ActiveConnection = CnBanco
            ' For each staged title the recordset is reopened with the CD_ID = 0 filter, giving an
            ' updatable recordset on the staging table that AddNew appends to.
            RsArquivo.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            SQL = ""
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"

                    '   VERIFICA QUANDO NÃO HOUVER REGISTROS NO GRID...
                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

                    ' EndEdit commits a checkbox that is still being edited, so the loops below
                    ' read its final value.
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    Dim X_Ok_Para_Baixa As Boolean = False

                    ' The first pass only validates. A checked non-cheque row whose remittance was
                    ' generated ("S") is unchecked and tinted when X_Baixa_Remessa is False, and
                    ' the whole operation then stops before anything is staged. Example: three
                    ' checked rows, one with "S": that row is unchecked and highlighted, the other
                    ' two stay checked, and nothing is written.
                    For X = 0 To dgv_Contas_AReceber.RowCount - 1

                        '   VERIFICA SE O USUÁRIO MARCOU ALGUMS OU NENHUM TÍTULO PARA BAIXAR...
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value) Then

                            '   VERIFICA SE É RECIBO (NÃO BAIXA RECIBOS EM LOTE)...
                            If dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(X).Cells("_X_CHEQUE").Value = 0 Then

                                If dgv_Contas_AReceber.Rows(X).Cells("X_GEROU_REMESSA").Value = "S" Then

                                    '   PROCESSO SÓ PODERÁ INTERRUMPIDO EM OPERAÇÕES DE PEFIN (BAIXAR TÍTULOS DE REMESSA GERADA)...
                                    If X_Baixa_Remessa = False Then

                                        '   MARCA HISTÓRICOS PARA ESCAPAR DO CALCULO DE JUROS E MULTAS...
                                        dgv_Contas_AReceber.Rows(X).DefaultCellStyle.BackColor = Color.MistyRose
                                        dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 0

                                        X_Ok_Para_Baixa = True

                                    End If

                                End If

                            End If

                        End If

                    Next

                    ' Despite its name, X_Ok_Para_Baixa is True only when a blocked remittance row
                    ' was found, and that aborts the batch.
                    If X_Ok_Para_Baixa Then
                        MsgBox("NÃO FOI POSSÍVEL REALIZAR A OPERAÇÃO!" & Chr(13) & Chr(10) & "EXISTEM TÍTULOS COM REMESSA GERADA... VERIFIQUE OS TÍTULOS SELECIONADOS.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

                    '   CARREGA OS TÍTULOS SELECIONADOS PARA BAIXA EM LOTE...
                    For X = 0 To dgv_Contas_AReceber.RowCount - 1

                        ' The second pass writes each checked, non-cheque receivable to the
                        ' staging table and handles checked cheques in the Else branch.
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value) Then

                            '   VERIFICA SE É RECIBO (NÃO BAIXA RECIBOS EM LOTE)...
                            If dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(X).Cells("_X_CHEQUE").Value = 0 Then

                                ' The flag is set before the balance test. A checked row with zero
                                ' or negative balance therefore counts as selected, even though no
                                ' staging row is written for it.
                                X_Marcados = True

                                With RsArquivo

                                    ' Only titles with a positive balance are staged. CDbl raises
                                    ' an error on a null or non-numeric balance, which jumps to
                                    ' the Catch with earlier rows already written.
                                    If CDbl(dgv_Contas_AReceber.Rows(X).Cells("VL_SALDO").Value) > 0 Then

                                        ' State 1 is the ADO open state. The recordset is closed
                                        ' so it can be reopened for the next row.
                                        If .State = 1 Then .Close()

                                        SQL = "SELECT * FROM DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS WHERE (CD_ID = 0)"
                                        ' Cursor type 2 and lock type 2 are the ADO dynamic cursor
                                        ' and pessimistic lock values, giving an editable
                                        ' recordset for AddNew.
                                        .Open(SQL, Missing.Value, 2, 2)

                                        SQL = String.Empty

                                        .AddNew()
                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_FILIAL").Value = dgv_Contas_AReceber.Rows(X).Cells("CD_FILIAL").Value
                                        .Fields("CD_LANCAMENTO").Value = dgv_Contas_AReceber.Rows(X).Cells("_CD_LANCAMENTO").Value
                                        ' For receivables the client code fills the generic entity
                                        ' column. The payables branch puts the supplier code in
                                        ' the same column.
                                        .Fields("CD_ENTIDADE").Value = dgv_Contas_AReceber.Rows(X).Cells("CD_CLIENTE").Value
                                        .Fields("DT_EMISSAO").Value = dgv_Contas_AReceber.Rows(X).Cells("DT_EMISSAO").Value
                                        .Fields("DT_VENCIMENTO").Value = dgv_Contas_AReceber.Rows(X).Cells("DT_VENCIMENTO").Value
                                        .Fields("NR_ATRASO").Value = dgv_Contas_AReceber.Rows(X).Cells("NR_ATRASO_CR").Value
                                        .Fields("NR_PARCELA").Value = dgv_Contas_AReceber.Rows(X).Cells("NR_PARCELA").Value
                                        .Fields("NR_PARCELAS").Value = dgv_Contas_AReceber.Rows(X).Cells("NR_PARCELAS").Value
                                        .Fields("NR_DOCUMENTO").Value = dgv_Contas_AReceber.Rows(X).Cells("NR_DOCUMENTO").Value
                                        .Fields("VL_SALDO").Value = CDbl(dgv_Contas_AReceber.Rows(X).Cells("VL_SALDO").Value)
                                        ' Interest and fine come from the grid's monthly columns.
                                        ' These staged values feed the correction step of the
                                        ' detail form.
                                        .Fields("VL_JUROS").Value = CDbl(dgv_Contas_AReceber.Rows(X).Cells("_VL_JUROS_MENSAL").Value)
                                        .Fields("VL_MULTA").Value = CDbl(dgv_Contas_AReceber.Rows(X).Cells("VL_MULTA_MENSAL").Value)
                                        .Fields("VL_SALDO").Value = CDbl(dgv_Contas_AReceber.Rows(X).Cells("VL_SALDO").Value)
                                        .Fields("VL_PARCELA").Value = CDbl(dgv_Contas_AReceber.Rows(X).Cells("VL_PARCELA").Value)

                                        ' Optional columns are written only when the grid holds a
                                        ' value. Otherwise the staging table's defaults apply.
                                        If Not IsDBNull(dgv_Contas_AReceber.Rows(X).Cells("_CD_ID_BAIXA").Value) Then .Fields("CD_ID_BAIXA").Value = dgv_Contas_AReceber.Rows(X).Cells("_CD_ID_BAIXA").Value

                                        ' A remittance row can reach this point only when
                                        ' X_Baixa_Remessa is True, because the first pass aborts
                                        ' otherwise. Its flag is stored as 1.
                                        If dgv_Contas_AReceber.Rows(X).Cells("X_GEROU_REMESSA").Value = "S" Then .Fields("X_GEROU_REMESSA").Value = 1

                                        If IsNumeric(dgv_Contas_AReceber.Rows(X).Cells("CD_NOTA_FATURAMENTO").Value) Then .Fields("CD_NOTA_FATURAMENTO").Value = dgv_Contas_AReceber.Rows(X).Cells("CD_NOTA_FATURAMENTO").Value
                                        If IsNumeric(dgv_Contas_AReceber.Rows(X).Cells("_CD_CONVENIO_LANCAMENTO").Value) Then .Fields("CD_CONVENIO_LANCAMENTO").Value = dgv_Contas_AReceber.Rows(X).Cells("_CD_CONVENIO_LANCAMENTO").Value

                                        If Not IsDBNull(dgv_Contas_AReceber.Rows(X).Cells("DS_OBS").Value) Then .Fields("DS_OBS").Value = dgv_Contas_AReceber.Rows(X).Cells("DS_OBS").Value

                                        ' Each Update writes one row at once, with no enclosing
                                        ' transaction. An error later in the loop leaves the
                                        ' earlier rows staged.
                                        .Update()
                                    End If
                                End With

                            Else

                                ' Checked cheques are unchecked, tinted and skipped, but the rest
                                ' of the batch goes on. Unchecked rows also land in this Else
                                ' branch and are left unchanged.
                                If dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 1 AndAlso dgv_Contas_AReceber.Rows(X).Cells("_X_CHEQUE").Value = 1 Then
                                    dgv_Contas_AReceber.Rows(X).DefaultCellStyle.BackColor = Color.MistyRose
                                    dgv_Contas_AReceber.Rows(X).Cells("X_BAIXAR").Value = 0
                                    X_Cheques = True
                                End If

                            End If

                        End If

                    Next


                ' Payables have no remittance check and no cheque exclusion. Every checked row
                ' with a positive balance is staged.
                Case "Contas a Pagar"

                    '   VERIFICA QUANDO NÃO HOUVER REGISTROS NO GRID...
                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    ' Same commit of pending cell edits as in the receivables branch.
                    dgv_Contas_APagar.EndEdit()
                    Ds_Contas_APagar.Tables(0).GetChanges()

                    '   CARREGA OS TÍTULOS SELECIONADOS PARA BAIXA EM LOTE...
                    For X = 0 To dgv_Contas_APagar.RowCount - 1
                        If Not IsDBNull(dgv_Contas_APagar.Rows(X).Cells("X_BAIXAR_CP").Value) Then

                            If dgv_Contas_APagar.Rows(X).Cells("X_BAIXAR_CP").Value = 1 Then

                                X_Marcados = True

                                With RsArquivo

                                    If CDbl(dgv_Contas_APagar.Rows(X).Cells("VL_SALDO_CP").Value) > 0 Then

                                        If .State = 1 Then .Close()
                                        SQL = "SELECT * FROM DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS WHERE (CD_ID = 0)"
                                        .Open(SQL, Missing.Value, 2, 2)

                                        SQL = String.Empty

                                        .AddNew()

                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_FILIAL").Value = dgv_Contas_APagar.Rows(X).Cells("CD_FILIAL_CP").Value
                                        .Fields("CD_LANCAMENTO").Value = dgv_Contas_APagar.Rows(X).Cells("_CD_LANCAMENTO_CP").Value
                                        .Fields("CD_ENTIDADE").Value = dgv_Contas_APagar.Rows(X).Cells("CD_FORNECEDOR_CP").Value
                                        .Fields("DT_EMISSAO").Value = dgv_Contas_APagar.Rows(X).Cells("DT_EMISSAO_CP").Value
                                        .Fields("DT_VENCIMENTO").Value = dgv_Contas_APagar.Rows(X).Cells("DT_VENCIMENTO_CP").Value
                                        .Fields("NR_ATRASO").Value = dgv_Contas_APagar.Rows(X).Cells("NR_ATRASO_CP").Value
                                        .Fields("NR_PARCELA").Value = dgv_Contas_APagar.Rows(X).Cells("NR_PARCELA_CP").Value
                                        .Fields("NR_PARCELAS").Value = dgv_Contas_APagar.Rows(X).Cells("NR_PARCELAS_CP").Value
                                        .Fields("NR_DOCUMENTO").Value = dgv_Contas_APagar.Rows(X).Cells("NR_DOCUMENTO_CP").Value

                                        .Fields("VL_SALDO").Value = CDbl(dgv_Contas_APagar.Rows(X).Cells("VL_SALDO_CP").Value)
                                        ' The authorization flag is copied only for payables.
                                        ' Receivable rows leave this column at its default.
                                        .Fields("X_AUTORIZADO_EXTENSO").Value = dgv_Contas_APagar.Rows(X).Cells("_X_AUTORIZADO_EXTENSO_CP").Value
                                        .Fields("VL_PARCELA").Value = CDbl(dgv_Contas_APagar.Rows(X).Cells("VL_PARCELA_CP").Value)

                                        ' Unlike receivables, CD_ID_BAIXA is copied without a null
                                        ' test, so a DBNull cell is written as-is.
                                        .Fields("CD_ID_BAIXA").Value = dgv_Contas_APagar.Rows(X).Cells("_CD_ID_BAIXA_CP").Value

                                        If Not IsDBNull(dgv_Contas_APagar.Rows(X).Cells("DS_OBS_CP").Value) Then .Fields("DS_OBS").Value = dgv_Contas_APagar.Rows(X).Cells("DS_OBS_CP").Value

                                        ' The payables' issued-note code is stored in the same
                                        ' CD_NOTA_FATURAMENTO column that receivables use.
                                        If Not IsDBNull(dgv_Contas_APagar.Rows(X).Cells("CD_NOTA_EMITIDA_CP").Value) Then .Fields("CD_NOTA_FATURAMENTO").Value = dgv_Contas_APagar.Rows(X).Cells("CD_NOTA_EMITIDA_CP").Value

                                        .Update()
                                    End If
                                End With
                            End If
                        End If
                    Next

            End Select


            ' DoEvents lets the status text and wait cursor repaint before the blocking delete
            ' runs.
            frm_Principal.st_Status.Text = "Aguarde... Excluindo Contas Analíticas Duplicadas."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' *** NESTA ROTINA EXCLUI VALORES DUPLICADOS DA TABELA DE BAIXAS A SER PROCESSADO... 
            '   EM CASOS DE CONSULTOR CONTÁBIL O ACESSO AOS MÓDULOS  PODEM SER DEIXADOS ABERTOS... 

            SQL = "DELETE FROM TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS WHERE CD_ID IN(SELECT CD_ID FROM (" &
                  "SELECT ROW_NUMBER() OVER (PARTITION BY CD_LANCAMENTO, NR_PARCELA ORDER BY NR_PARCELA) AS ITEM, CD_ID FROM DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS WHERE CD_USUARIO = " & Codigo_Usuario &
                  ") AS ITEM WHERE ITEM > 1)"
            ' Rows are numbered within each CD_LANCAMENTO and NR_PARCELA pair for this user, and
            ' every row numbered above 1 is deleted. Example: two rows for launch 10, installment
            ' 2 become one. Ordering by NR_PARCELA is constant inside a partition, so which copy
            ' survives is not fixed.
            CnArquivos.Execute(SQL)

            '   VERIFICA SE O USUÁRIO TENTOU BAIXA SEM NADA SELECIONADO...
            If X_Marcados = False Then
                ' Reached after the staging table was cleared, so an empty selection leaves this
                ' user with no staged rows and no detail form.
                MsgBox("Nenhum Título Selecionado para Baixa!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' This warning does not stop the flow. The non-cheque titles already staged still go
            ' to the detail form.
            If X_Cheques = True Then
                MsgBox("OS CHEQUES SELECIONADOS NÃO PODEM SER BAIXADOS COLETIVAMENTE!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            '   INCORPORA OS INDICES DE CORRENÇÃO AO SALDO ... 
            If Not X_Pefin Then
                ' The detail form opens only after staging and deduplication are complete. The
                ' PEFIN flag decides which form is shown.
                Centra_Detalhamento(frm_Financeiro_Baixa_Titulos_Baixa_Multipla, 2)
            Else
                Centra_Detalhamento(frm_Financeiro_PEFIN_Ocorrencias_Multipla, 2)
            End If

            '   ATUALIZA TOTAIS...
            If frm_Principal.Tag = "1" Then
                ' The grid is reloaded only when the main form's Tag is "1", refreshing the totals
                ' after the detail form closes. The button unchecked at the start is tied to this
                ' refresh.
                Select Case tab_Titulos.SelectedTab.Text
                    Case "Contas a Receber"
                        Contas_AReceber()
                    Case "Contas a Pagar"
                        Contas_APagar()
                End Select
            End If

        Catch ex As Exception
            ' Errors are reported with the method name, and the Finally block still closes the
            ' recordset. Exit Sub and Return inside the Try also pass through Finally.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(RsArquivo)
        End Try

    End Sub

    ''' <summary>
    ''' Warns through the main form's ErrorProvider when the current account's accounting account
    ''' equals the default account Cod_Conta_Contabil. It only sets the error and never clears it.
    ''' </summary>
    Private Sub Verifica_Conta_CTB_Conta_Corrente()
        Dim Registros As New ADODB.Recordset
        Try
            ' The text is concatenated into the query, so only numeric input reaches it. An empty
            ' or non-numeric field skips the check without a message.
            If Not IsNumeric(txt_Conta_Corrente_Baixa.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil da Conta Corrente."
            Application.DoEvents()

            Dim sql As String = ""

            With Registros

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sql = "SELECT CD_CONTA_CTB FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Registros, sql)
                sql = String.Empty

                ' Both tab branches apply the same rule. Any other tab name, or no matching
                ' current account, sets no error.
                If .RecordCount > 0 Then
                    Select Case tab_Titulos.SelectedTab.Text
                        Case "Contas a Receber"
                            If Not IsDBNull(.Fields("CD_CONTA_CTB").Value) Then
                                ' The comparison runs only for a numeric default above zero.
                                ' Example: Cod_Conta_Contabil = 0 skips the check, while 512
                                ' against a stored 512 sets the error.
                                If IsNumeric(Cod_Conta_Contabil) Then
                                    If Cod_Conta_Contabil > 0 Then
                                        If Cod_Conta_Contabil = .Fields("CD_CONTA_CTB").Value Then
                                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Conta Contábil Padrão para Baixa não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        End If
                                    End If
                                End If
                            End If

                        Case "Contas a Pagar"

                            If Not IsDBNull(.Fields("CD_CONTA_CTB").Value) Then
                                If IsNumeric(Cod_Conta_Contabil) Then
                                    If Cod_Conta_Contabil > 0 Then
                                        If Cod_Conta_Contabil = .Fields("CD_CONTA_CTB").Value Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Conta Contábil Padrão para Baixa não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                    End Select
                End If

                ' Registros is set to Nothing here, so Fechar_Recordset in Finally gets Nothing on
                ' this path and the open recordset only when an error occurred earlier.
                .Close()
                Registros = Nothing
            End With

            ' The status returns to "Pronto." only on success. After an error the waiting message
            ' stays.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Registros)
        End Try
    End Sub

#End Region

End Class
