' Loads the current user's rows from a temporary conciliation table into a grid and, once the user
' confirms, stamps a conciliation date on the source record behind each ticked row. Carrega_Grid
' fills Ds_Lancamentos through Dt_Adapter and binds it, via Bs_Lancamentos, to both the grid and
' the navigator. Conciliar then reads those same grid rows, so the grid must be loaded first.
' Conciliar writes every tick back to the temporary table, then updates one source table per
' ticked row inside a transaction, and finally deletes the user's temporary rows and reloads.
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

#Region "Propriedades Privadas"

#End Region

#Region "Eventos da Conciliacao"

#Region "Método Carrega_Grid"
    Private Sub Carrega_Grid()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carrengado Lançamentos."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim rs As New Recordset
            Dim Sql As String

            Call Loading_Inicia(False)

            ' Clearing first keeps a reload from appending rows on top of the previous fill.
            Ds_Lancamentos.Clear()

            ' The filter on Codigo_Usuario restricts the grid to the current user's staged rows,
            ' and sorting by DS_ORIGEM groups rows of the same origin together.
            Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY DS_ORIGEM"

            ' Dt_Adapter is kept in a field because Conciliar builds an OleDbCommandBuilder from
            ' it. This adapter opens its own connection from the connection string instead of
            ' using CnBanco.
            Dt_Adapter = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Lancamentos, "TMP_FINANCEIRO_CONCILIACAO")

            Bs_Lancamentos.DataSource = Ds_Lancamentos
            ' The DataMember is the table name that Fill registered above.
            Bs_Lancamentos.DataMember = Ds_Lancamentos.Tables("TMP_FINANCEIRO_CONCILIACAO").TableName

            nav_Bar.BindingSource = Bs_Lancamentos
            dgv_Lancamentos.DataSource = Bs_Lancamentos

            Call Loading_Fim(False)

            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended so the error report shows which step failed. The status
            ' bar keeps its "Aguarde" text in this case.
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Metodo Conciliar"
    ''' <summary>
    ''' Runs these steps in a fixed order: validate the date, save the ticks, recount totals,
    ''' confirm with the user, stamp the source rows in a transaction, then clear the temporary rows
    ''' and reload.
    ''' </summary>
    Private Sub Conciliar()

        Try

            Dim I As Integer

            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            '{Verifica a Data do Conciliação}
            If Not IsDate(txt_DtConciliacao.Text) = True Then
                ' IsDate follows the current culture, so empty or unparseable text stops here
                ' before anything is written.
                MsgBox("Informe a Data da Conciliação.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_DtConciliacao.Focus()
                Exit Sub
            End If

            ' EndEdit commits a checkbox that is still being edited, so the value of the last
            ' click is seen by the loops below.
            dgv_Lancamentos.EndEdit()
            Dim Cb As New OleDbCommandBuilder(Dt_Adapter)

            Dim ChangedRecordsDataset As DataTable
            ChangedRecordsDataset = Ds_Lancamentos.Tables(0).GetChanges

            '{Atualiza as Status de Conciliacao Marcados}
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Conciliação."
            Application.DoEvents()

            ' These updates run before the transaction starts, so the saved ticks remain even if
            ' the user answers No at the confirmation.
            For I = 0 To dgv_Lancamentos.RowCount - 1
                ' Every row is written, ticked or not, so unticking also clears the flag. A row is
                ' matched on CD_LANCAMENTO, NR_PARCELA, DS_ORIGEM and CD_ITEM. Convert.ToInt32
                ' stores True as 1 and False as 0, and single quotes in DS_ORIGEM are doubled for
                ' the SQL literal.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = " & Convert.ToInt32(dgv_Lancamentos.Rows(I).Cells("X_CONCILIAR").Value) & _
                                " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value & _
                                " AND NR_PARCELA = " & dgv_Lancamentos.Rows(I).Cells("NR_PARCELA").Value & _
                                " AND DS_ORIGEM = '" & Convert.ToString(dgv_Lancamentos.Rows(I).Cells("DS_ORIGEM").Value).Replace("'", "''") & _
                                "' AND CD_ITEM = " & dgv_Lancamentos.Rows(I).Cells("CD_ITEM").Value)
            Next

            '{Calcula os Totais de Conciliacao}
            Call Calcula_Totais()

            '{Verifica se Existe Documentos a Conciliar}
            If lbl_NrDocumentos.Text <= 0 Then
                ' The label text is converted implicitly for the comparison with zero. The value
                ' read here is the one shown after Calcula_Totais.
                MsgBox("Número de Documentos a Baixar igual a zero.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            '{Solicita a Confirmação do Usuário}
            If MsgBox("Confirma Conciliação dos Documentos?" & vbNewLine & vbNewLine & _
                      "Número de Documentos: " & lbl_NrDocumentos.Text & " Documento(s)?" & vbNewLine & _
                      "Valor a Conciliar: " & lbl_VlConciliar.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
                Exit Sub
            End If

            '{Inicia a Transacao com o Servidor}
            If Not Transacao_Iniciar(Me) Then
                ' If the transaction cannot start, no source table is touched.
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Documentos."
            For I = 0 To dgv_Lancamentos.RowCount - 1
                If dgv_Lancamentos.Rows(I).Cells("X_CONCILIAR").Value = True Then
                    ' Selecting the row highlights it while it is processed, and DoEvents repaints
                    ' the grid so progress is visible.
                    dgv_Lancamentos.Rows(I).Selected = True
                    Application.DoEvents()
                    ' Each DS_ORIGEM code maps to one table. A code not listed is skipped without
                    ' an error. The date is formatted as yyyy-MM-dd so the SQL text does not
                    ' depend on how the client culture prints dates. GETDATE() records the
                    ' server's own clock next to it. For example, a "CP" row with CD_LANCAMENTO
                    ' 10, NR_PARCELA 2 and CD_ITEM 1 stamps only the payable payment with those
                    ' three keys.
                    Select Case dgv_Lancamentos.Rows(I).Cells("DS_ORIGEM").Value
                        Case "CDS", "CDE"
                            ' CDS and CDE share one table, and only CD_LANCAMENTO identifies the
                            ' row there.
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                            "SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & _
                                            " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value)
                        Case "CP"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS              " & _
                                            "SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & _
                                            " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value & _
                                            " AND NR_PARCELA = " & dgv_Lancamentos.Rows(I).Cells("NR_PARCELA").Value & _
                                            " AND CD_ITEM = " & dgv_Lancamentos.Rows(I).Cells("CD_ITEM").Value)
                        Case "CR"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS            " & _
                                            "SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & _
                                            " WHERE CD_LANCAMENTO = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value & _
                                            " AND NR_PARCELA = " & dgv_Lancamentos.Rows(I).Cells("NR_PARCELA").Value & _
                                            " AND CD_ITEM = " & dgv_Lancamentos.Rows(I).Cells("CD_ITEM").Value)
                        ' For transfers, the grid's CD_LANCAMENTO holds CD_TRANSFERENCIA. TFD
                        ' fills the _ORIGEM columns and TFC fills the _DESTINO columns of the same
                        ' row, so each side is conciliated independently.
                        Case "TFD"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      " & _
                                            "SET DT_CONCILIACAO_ORIGEM  = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER_ORIGEM  = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO_ORIGEM  = " & Codigo_Usuario & _
                                            " WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value)
                        Case "TFC"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS      " & _
                                            "SET DT_CONCILIACAO_DESTINO = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO_DESTINO = " & Codigo_Usuario & _
                                            " WHERE CD_TRANSFERENCIA = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value)
                        ' CHC and CHD update the same cheque movement row, keyed by CD_LANCAMENTO
                        ' and CD_ITEM. CHC sets the plain columns and CHD sets the _DESTINO
                        ' columns.
                        Case "CHC"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     " & _
                                            "SET DT_CONCILIACAO         = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER         = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO         = " & Codigo_Usuario & _
                                            " WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value & _
                                            " AND CD_ITEM = " & dgv_Lancamentos.Rows(I).Cells("CD_ITEM").Value)
                        Case "CHD"
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO     " & _
                                            "SET DT_CONCILIACAO_DESTINO = CONVERT(DATETIME, '" & Format(CDate(txt_DtConciliacao.Text), "yyyy-MM-dd") & "', 102), " & _
                                            "DT_CONCILIACAO_SERVER_DESTINO = GETDATE(), " & _
                                            "CD_USUARIO_CONCILIACAO_DESTINO = " & Codigo_Usuario & _
                                            " WHERE CD_LANCAMENTO    = " & dgv_Lancamentos.Rows(I).Cells("CD_LANCAMENTO").Value & _
                                            " AND CD_ITEM = " & dgv_Lancamentos.Rows(I).Cells("CD_ITEM").Value)
                    End Select
                End If
                ' Every row is deselected after its turn, whether or not it was ticked.
                dgv_Lancamentos.Rows(I).Selected = False
                Application.DoEvents()
            Next

            '{Finaliza a Transacao}
            If Not Transacao_Finalizar(Me) Then
                ' If the commit fails, the method returns here and the temporary rows are kept.
                Exit Sub
            End If

            '{Limpa a Tabela de Títulos Marcados Para Conciliar}
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' This delete runs after the commit, outside the transaction.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONCILIACAO WHERE CD_USUARIO = " & Codigo_Usuario)

            '{Zera a Variaveis de Controle de Totais}
            lbl_VlPesquisado.Text = 0
            ' The totals labels are zeroed before Formata_Campos runs.
            lbl_VlConciliar.Text = 0
            lbl_NrDocumentos.Text = 0
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("Comando Efetuado com Sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ' Get_Lancamentos is called last, after the temporary rows were deleted.
            Call Get_Lancamentos()

        Catch ex As Exception
            '{Cancela a Transacao}
            Try
                ' Any exception lands here, including ones raised before a transaction was opened.
                ' The empty inner Catch swallows a failed cancel so that Trata_Erros still reports
                ' the original error.
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

End Class
