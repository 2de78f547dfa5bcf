' Undoes bank reconciliation for the entries and statement lines ticked in two grids, and prints
' the reconciliation report for the current user. Desconciliar first copies each grid's checkbox
' state into the user's temporary tables, recalculates the totals and asks for confirmation. Only
' then does it open a transaction, clear the reconciliation date and user in the source table
' picked by each entry's origin code, and, under one filter option, unflag the statement lines.
' After the commit it deletes the user's temporary entry rows, zeroes the totals and reloads the
' entries, while Relatorio reads the same temporary table filtered by user code.
Imports System.Data.OleDb
Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region

#Region "Procedimentos"
    ''' <summary>
    ''' The order matters: the temp flags are written before Calcula_Totais and
    ''' Calcula_Totais_Extrato, and the confirmation message reads the total labels right after
    ''' those calls. No source table is touched until the user answers Yes and the transaction
    ''' starts, so any early exit before Transacao_Iniciar leaves only the temp flags changed.
    ''' </summary>
    Private Sub Desconciliar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            ' DoEvents lets the status bar repaint before the per-row database loop blocks the UI
            ' thread.
            Application.DoEvents()

            '   Verifica se existem registros para atualizar...
            dgv_Lancamentos.EndEdit()
            Dim builder As OleDbCommandBuilder
            builder = New OleDbCommandBuilder(Dt_Adapter)
            '   Salva Atualizações...
            Ds_Lancamentos.Tables(0).GetChanges()

            '   Atualiza Status dos Lançamentos...
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."
            Application.DoEvents()
            ' Every grid row is written, ticked or not. For example, a ticked row with
            ' CD_LANCAMENTO 15, NR_PARCELA 2, DS_ORIGEM CP and CD_ITEM 1 becomes SET X_CONCILIAR =
            ' 1 WHERE CD_LANCAMENTO = 15 AND NR_PARCELA = 2 AND DS_ORIGEM = 'CP' AND CD_ITEM = 1,
            ' with any quote in DS_ORIGEM doubled.
            For J As Integer = 0 To dgv_Lancamentos.RowCount - 1
                ' Checked rows write 1 through Convert.ToInt32(True), and unchecked rows write 0,
                ' so the temp flag follows the checkbox both ways.
                If dgv_Lancamentos.Rows(J).Cells("X_CONCILIAR").Value = True Then
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO " & _
                                              "SET X_CONCILIAR = " & Convert.ToInt32(dgv_Lancamentos.Rows(J).Cells("X_CONCILIAR").Value) & _
                                              " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                              " AND NR_PARCELA = " & dgv_Lancamentos.Rows(J).Cells("NR_PARCELA").Value & _
                                              " AND DS_ORIGEM = '" & Convert.ToString(dgv_Lancamentos.Rows(J).Cells("DS_ORIGEM").Value).Replace("'", "''") & _
                                              "' AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                Else
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO " & _
                                              "SET X_CONCILIAR = 0" & _
                                              " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                              " AND NR_PARCELA = " & dgv_Lancamentos.Rows(J).Cells("NR_PARCELA").Value & _
                                              " AND DS_ORIGEM = '" & Convert.ToString(dgv_Lancamentos.Rows(J).Cells("DS_ORIGEM").Value).Replace("'", "''") & _
                                              "' AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                End If
            Next

            '   Calcula Conciliação...
            Calcula_Totais()
            ' The label text is compared with 0 through Visual Basic's late-bound numeric
            ' conversion. A count of zero stops here, before the statement flags are written and
            ' before any confirmation or transaction.
            If lbl_NrDocumentos.Text <= 0 Then
                MsgBox("Número de Documentos a Baixar igual a zero.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            '   Verifica se existem registros para atualizar...
            dgv_Extrato.EndEdit()
            builder = New OleDbCommandBuilder(Dt_Adapter_Extrato)
            '   Salva Atualizações...
            Ds_Lancamentos_Extrato.Tables(0).GetChanges()

            '   Atualiza Status dos Lançamentos Extrato...
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."
            Application.DoEvents()
            ' Statement rows are matched by CD_EXTRATO_BANCARIO alone. Convert.ToInt32 turns a
            ' ticked box into 1 and an unticked one into 0, so the temp flag follows the checkbox
            ' both ways.
            For J As Integer = 0 To dgv_Extrato.RowCount - 1
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO " & _
                                          "SET X_CONCILIAR = " & Convert.ToInt32(dgv_Extrato.Rows(J).Cells("X_CONCILIAR_EXTRATO").Value) & _
                                          " WHERE CD_EXTRATO_BANCARIO = " & dgv_Extrato.Rows(J).Cells("CD_EXTRATO_BANCARIO").Value)
            Next

            '   Calcula Conciliação...
            Calcula_Totais_Extrato()

            '   Confirmação da Desconciliação...
            If MsgBox("Confirma Desconciliar os Documentos?" & vbCrLf & vbCrLf & _
                      "Número de Documentos: " & lbl_NrDocumentos.Text & vbCrLf & _
                      "Valor a Conciliar: " & lbl_VlConciliar.Text & vbCrLf & _
                      "Extratos Selecionados: " & lbl_NrExtratos.Text & vbCrLf & _
                      "Valor Extrato a Conciliar: " & lbl_VlConciliar_Extrato.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' If the transaction cannot be opened, the method returns with the source tables
            ' untouched.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Documentos."
            ' Only ticked rows are changed. Each row is selected while it is processed so the user
            ' can see the progress.
            For J As Integer = 0 To dgv_Lancamentos.RowCount - 1
                If dgv_Lancamentos.Rows(J).Cells("X_CONCILIAR").Value = True Then
                    dgv_Lancamentos.Rows(J).Selected = True
                    Application.DoEvents()
                    ' The origin code decides which source table and key columns are used. A code
                    ' that matches no Case is passed over without any update.
                    Select Case dgv_Lancamentos.Rows(J).Cells("DS_ORIGEM").Value
                        '   Lançamentos Diários da Conta Corrente...
                        Case "CDS", "CDE"
                            ' Daily current-account entries (CDS and CDE) are keyed by
                            ' CD_LANCAMENTO alone. Like every branch, it sets the date and user to
                            ' NULL while stamping the server time with GETDATE().
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                                      "SET DT_CONCILIACAO         = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO         = NULL " & _
                                                      "WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value)
                        'Contas a Pagar...
                        Case "CP"
                            ' Payable and receivable settlements (CP and CR) need CD_LANCAMENTO,
                            ' NR_PARCELA and CD_ITEM to reach a single installment item.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS              " & _
                                                      "SET DT_CONCILIACAO         = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO         = NULL " & _
                                                      "WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                                      " AND NR_PARCELA = " & dgv_Lancamentos.Rows(J).Cells("NR_PARCELA").Value & _
                                                      " AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                        'Contas a Receber...
                        Case "CR"
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS            " & _
                                                      "SET DT_CONCILIACAO         = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO         = NULL " & _
                                                      "WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                                      " AND NR_PARCELA = " & dgv_Lancamentos.Rows(J).Cells("NR_PARCELA").Value & _
                                                      " AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                        'Transferências de Contas Contax a Pagar...
                        Case "TFD"
                            ' TFD and TFC update the same transfer row, matched on
                            ' CD_TRANSFERENCIA with the grid's CD_LANCAMENTO value. TFD clears
                            ' only the _ORIGEM columns, so the destination side keeps its
                            ' reconciliation.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      " & _
                                                      "SET DT_CONCILIACAO_ORIGEM  = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER_ORIGEM  = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO_ORIGEM  = NULL " & _
                                                      "WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value)
                        'Transferências de Contas Contax a Receber...
                        Case "TFC"
                            ' TFC clears only the _DESTINO columns of the transfer, leaving the
                            ' origin side as it was.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      " & _
                                                      "SET DT_CONCILIACAO_DESTINO = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO_DESTINO = NULL " & _
                                                      "WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value)
                        'Cheques Recebidos Compensação...
                        Case "CHC"
                            ' CHC clears the plain reconciliation columns of a cheque movement,
                            ' keyed by CD_LANCAMENTO and CD_ITEM. CHD clears the _DESTINO columns
                            ' of that same kind of row.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     " & _
                                                      "SET DT_CONCILIACAO         = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO         = NULL " & _
                                                      "WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                                      " AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                        'Cheques Recebidos Destinação...
                        Case "CHD"
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     " & _
                                                      "SET DT_CONCILIACAO_DESTINO = NULL, " & _
                                                      "DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), " & _
                                                      "CD_USUARIO_CONCILIACAO_DESTINO = NULL " & _
                                                      "WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(J).Cells("CD_LANCAMENTO").Value & _
                                                      " AND CD_ITEM = " & dgv_Lancamentos.Rows(J).Cells("CD_ITEM").Value)
                    End Select
                End If
                ' Deselection runs for every row, ticked or not, so no row stays highlighted after
                ' the loop.
                dgv_Lancamentos.Rows(J).Selected = False
                Application.DoEvents()
            Next

            '   Extrato Bancário...
            If cmb_Filtro.SelectedIndex = 1 AndAlso dgv_Extrato.RowCount > 0 Then
                For J As Integer = 0 To dgv_Extrato.RowCount - 1
                    If dgv_Extrato.Rows(J).Cells("X_CONCILIAR_EXTRATO").Value = True Then
                        dgv_Extrato.Rows(J).Selected = True
                        Application.DoEvents()
                        frm_Principal.st_Status.Text = "Pronto."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_EXTRATO_BANCARIO " & _
                                                  "SET X_LANCAMENTO_CONCILIADO = 0 " & _
                                                  "WHERE CD_EXTRATO_BANCARIO = " & dgv_Extrato.Rows(J).Cells("CD_EXTRATO_BANCARIO").Value)
                        dgv_Extrato.Rows(J).Selected = False
                        Application.DoEvents()
                    End If
                Next
            End If

            ' If the commit fails, the method returns before the temp rows are deleted and the
            ' totals are reset.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            '   Apaga Tabelas Temporárias...
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' The delete runs after the commit, outside the transaction, and removes only the
            ' current user's temporary entry rows.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE CD_USUARIO = " & Codigo_Usuario)
            ' The totals are zeroed before Formata_Campos runs, and the entries are reloaded after
            ' the success message.
            lbl_VlPesquisado.Text = 0 : lbl_VlConciliar.Text = 0 : lbl_NrDocumentos.Text = 0
            lbl_VlConciliar_Extrato.Text = 0 : lbl_NrExtratos.Text = 0
            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."

            '   Mostra Comando Efetuado com Sucesso...
            MsgBox("Comando Efetuado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
            Get_Lancamentos()

        Catch ex As Exception
            ' The rollback sits in its own empty Try so that a failure while cancelling cannot
            ' hide the original error reported below.
            Try : Transacao_Cancelar(Me) : Catch : End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report for the current grid context. It needs the shared frm_Chamou and
    ''' Ds_Formula_Relatorio values set before Centra_Relatorio is called.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An empty entries grid means nothing to print, so it returns without opening the
            ' print settings.
            If dgv_Lancamentos.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Chamou = Me.Name
            ' The filter limits the report to this user's temp rows. For example, user code 7
            ' gives {TMP_FINANCEIRO_CONCILIACAO.CD_USUARIO} = 7.
            Ds_Formula_Relatorio = "{TMP_FINANCEIRO_CONCILIACAO.CD_USUARIO} = " & Codigo_Usuario

            ' The current filter text is added to both the title and the description, so a
            ' printout shows which filter produced it.
            Centra_Relatorio("rel_Financeiro_Conciliacao_Extrato_Manual.lay", "CONCILIAÇÃO FINANCEIRA - EXTRATO MANUAL [" & cmb_Filtro.Text & "].", "Relatório de Conciliação Financeira - Extrato Manual [" & cmb_Filtro.Text & "]", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
