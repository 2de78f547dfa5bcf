' Prepares the return-item grid for the invoice selected in the search grid, using the per-user
' table TMP_DEVOLUCOES_AUTOMATICAS as a work area. Pesquisar_Itens_Devolucao keys everything on
' the selected CD_LANCAMENTO and the current user. On a fresh search it deletes that pair's rows.
' When no rows remain, it copies the invoice items in, converting totals to per-unit figures, and
' runs the quantity-update routines. It then reads the table back into dgv_Pesquisa_Itens.
' Atualizar_Quantidades_Entregues_Devolvidas_Outras is one of those routines: for each status-2
' note that imported the invoice, it adds that note's summed item quantities onto the matching
' rows.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Pesquisa True clears this user's rows for the invoice so they are rebuilt; False keeps
    ''' existing rows and rebuilds only when none exist.
    ''' </summary>
    Private Sub Pesquisar_Itens_Devolucao(ByVal X_Pesquisa As Boolean)
        Try
            If X_Devolucao = False Then Exit Sub
            Call Loading_Inicia(False)

            Dim sFiltro = ""
            Dim sSql = ""

            Dim Cod_Lancamento As String = "0"
            ' With an empty search grid the code stays "0", so every filter and delete below uses
            ' CD_LANCAMENTO = 0.
            If dgv_Pesquisa.RowCount > 0 Then Cod_Lancamento = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

            ' The parentheses keep the base condition grouped when the AND clauses below are
            ' appended.
            sFiltro = "(CD_LANCAMENTO = " & Cod_Lancamento & ")"

            If dgv_Pesquisa_Itens.RowCount > 0 Then
                ' Runs before the item grid is rebound, while CurrentRow still points at the
                ' previously shown item.
                Call Excluir_Item_Devolucao_Parcial(dgv_Pesquisa_Itens.CurrentRow.Cells("CD_LANCAMENTO_ITEM").Value)
            End If

            Dim ItensSource As New BindingSource
            ' A new DataSet on each call keeps Fill from appending to the rows of the previous
            ' search.
            Ds_Pesquisa_Itens = New DataSet()
            Ds_Pesquisa_Itens.Clear()

            If X_Pesquisa Then

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                ' Scoped to this invoice and user, so the Busca_Count check below returns zero and
                ' the rows are copied again from the invoice items.
                CnBanco.Execute("DELETE FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_USUARIO = " & Codigo_Usuario)

            End If

            If X_Entrega_Futura Then sFiltro += " AND (X_SIMPLES_REMESSA_ENTREGA_FUTURA = 1)"

            If Trim(Filtro_CFOP_Dados_Automatico) <> "" Then sFiltro += " AND " & Filtro_CFOP_Dados_Automatico
            ' Rows are copied only when this user has none for the invoice; otherwise earlier
            ' edits are kept and the quantity updates are not repeated.
            If Busca_Count("TMP_DEVOLUCOES_AUTOMATICAS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_LANCAMENTO = " & Cod_Lancamento) <= 0 Then

                Dim Rst_Var As New Recordset

                With Rst_Var

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' sFiltro applies only to this source query; the read-back query further down
                    ' filters by invoice and user alone.
                    sSql = "SELECT CD_ITEM, CD_ID, CD_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, CD_CME, DS_CME, NR_QUANTIDADE, VL_DESCONTO_RATEADO, PR_COMISSAO, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE " & sFiltro

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Var, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        Dim Rst_Var2 As New Recordset

                        With Rst_Var2

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            ' This recordset is used only as the target of AddNew/Update; the
                            ' dynamic cursor and pessimistic lock make it updatable.
                            sSql = "SELECT * FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE (CD_ID = 0)"

                            .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                            sSql = String.Empty

                            While Not Rst_Var.EOF

                                Rst_Var2.AddNew()

                                Rst_Var2.Fields("CD_USUARIO").Value = Codigo_Usuario
                                Rst_Var2.Fields("CD_MATERIAL").Value = Rst_Var.Fields("CD_MATERIAL").Value
                                Rst_Var2.Fields("DS_MATERIAL").Value = Rst_Var.Fields("DS_MATERIAL").Value
                                Rst_Var2.Fields("CD_LANCAMENTO").Value = Rst_Var.Fields("CD_LANCAMENTO").Value
                                Rst_Var2.Fields("CD_ID_ITEM").Value = Rst_Var.Fields("CD_ID").Value
                                Rst_Var2.Fields("CD_ITEM").Value = Rst_Var.Fields("CD_ITEM").Value
                                Rst_Var2.Fields("NR_QUANTIDADE").Value = Rst_Var.Fields("NR_QUANTIDADE").Value
                                ' All three quantities start at the invoiced amount, e.g. 10 units
                                ' gives 10, 10 and 10; the update routines called afterwards add
                                ' to them.
                                Rst_Var2.Fields("NR_QUANTIDADE_IMPORTAR").Value = Rst_Var.Fields("NR_QUANTIDADE").Value
                                Rst_Var2.Fields("NR_QUANTIDADE_SALDO").Value = Rst_Var.Fields("NR_QUANTIDADE").Value
                                Rst_Var2.Fields("VL_DESCONTO_RATEADO").Value = Rst_Var.Fields("VL_DESCONTO_RATEADO").Value
                                Rst_Var2.Fields("PR_COMISSAO").Value = Rst_Var.Fields("PR_COMISSAO").Value
                                ' Totals are divided by the item quantity to get unit values, e.g.
                                ' a margin of 50 over 10 units stores 5, while the margin
                                ' percentage below is copied unchanged.
                                Rst_Var2.Fields("VL_MARGEM_CALCULADA_UNITARIO").Value = Rst_Var.Fields("VL_MARGEM_CALCULADA").Value / Rst_Var.Fields("NR_QUANTIDADE").Value
                                Rst_Var2.Fields("PR_MARGEM_CALCULADA_UNITARIO").Value = Rst_Var.Fields("PR_MARGEM_CALCULADA").Value
                                Rst_Var2.Fields("PR_LUCRO_CALCULADO_UNITARIO").Value = Rst_Var.Fields("PR_LUCRO_CALCULADO").Value / Rst_Var.Fields("NR_QUANTIDADE").Value
                                Rst_Var2.Fields("VL_DESCONTO_RATEADO_UNITARIO").Value = Rst_Var.Fields("VL_DESCONTO_RATEADO").Value / Rst_Var.Fields("NR_QUANTIDADE").Value

                                ' CD_CME and DS_CME are written only when the source holds a
                                ' value; otherwise the new row keeps whatever the table supplies.
                                If IsNumeric(Rst_Var.Fields("CD_CME").Value) Then Rst_Var2.Fields("CD_CME").Value = Rst_Var.Fields("CD_CME").Value
                                If Not IsDBNull(Rst_Var.Fields("DS_CME").Value) Then Rst_Var2.Fields("DS_CME").Value = Rst_Var.Fields("DS_CME").Value

                                ' Each row is saved before the source advances, so a failure
                                ' midway leaves the rows written so far in the table.
                                Rst_Var2.Update()
                                Rst_Var.MoveNext()

                            End While

                            .Close()

                        End With

                        ' Future-delivery invoices get delivered quantities first, then the
                        ' returns recorded on other notes; other invoices go through
                        ' Atualizar_Quantidades_Devolucao.
                        If X_Entrega_Futura Then
                            Call Atualizar_Quantidades_Entregues(Cod_Lancamento)
                            Call Atualizar_Quantidades_Entregues_Devolvidas_Outras(Cod_Lancamento)
                        Else
                            Call Atualizar_Quantidades_Devolucao(Cod_Lancamento, True)
                        End If

                    End If

                End With

                ' Closed inside the Busca_Count branch, the only place it was opened.
                Rst_Var.Close()
                Rst_Var = Nothing

            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' NR_QUANTIDADE_IMPORTAR_ITEM is a constant 0 column that starts the grid's per-item
            ' import amount at zero.
            sSql = "SELECT " & _
                   "CD_ID, " & _
                   "CD_MATERIAL, " & _
                   "CD_USUARIO, " & _
                   "CD_LANCAMENTO, " & _
                   "CD_ID_ITEM, " & _
                   "CD_ITEM, " & _
                   "DS_MATERIAL, " & _
                   "NR_QUANTIDADE, " & _
                   "NR_QUANTIDADE_IMPORTAR, " & _
                   "0 AS NR_QUANTIDADE_IMPORTAR_ITEM, " & _
                   "NR_QUANTIDADE_SALDO, " & _
                   "NR_QUANTIDADE_FATURADA, " & _
                   "X_IMPORTAR, " & _
                   "VL_DESCONTO_RATEADO, " & _
                   "CD_CME, " & _
                   "DS_CME, " & _
                   "NR_QUANTIDADE_DEVOLVIDA " & _
                   "FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_USUARIO = " & Codigo_Usuario

            ' The adapter opens its own OleDb connection from CnBanco's connection string and
            ' reads the rows written above through ADODB.
            Dt_Adapter_Itens = New OleDb.OleDbDataAdapter(sSql, CnBanco.ConnectionString)
            Dt_Adapter_Itens.Fill(Ds_Pesquisa_Itens, "TMP_DEVOLUCOES_AUTOMATICAS")

            ItensSource.DataSource = Ds_Pesquisa_Itens
            ItensSource.DataMember = Ds_Pesquisa_Itens.Tables("TMP_DEVOLUCOES_AUTOMATICAS").TableName

            dgv_Pesquisa_Itens.DataSource = ItensSource

            Dim nBuilder As New Text.StringBuilder()

            ' Builds a numeric format such as "n3" for nrDecimaisQtd = 3, which shows 1234.5 as
            ' 1,234.500 under an English culture; at zero or below, the grid keeps its existing
            ' formats.
            If nrDecimaisQtd > 0 Then

                nBuilder.Append("n")
                nBuilder.Append(nrDecimaisQtd)

                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").DefaultCellStyle.Format = nBuilder.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").DefaultCellStyle.Format = nBuilder.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").DefaultCellStyle.Format = nBuilder.ToString()
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").DefaultCellStyle.Format = nBuilder.ToString()

                nBuilder.Clear()

            End If

            sFiltro = String.Empty
            sSql = String.Empty

            Call Loading_Fim(False)
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended to the message so Trata_Erros can report where the
            ' failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adds quantities from status-2 notes that imported cod_Lancamento onto this user's rows in
    ''' TMP_DEVOLUCOES_AUTOMATICAS; it expects those rows to exist already.
    ''' </summary>
    Private Sub Atualizar_Quantidades_Entregues_Devolvidas_Outras(ByVal cod_Lancamento As String)
        Try
            ' An empty code exits before the status text or loading indicator change.
            If cod_Lancamento = "" Then Exit Sub

            st_Pesquisa.Text = "Buscando quantidades entregues."

            Call Loading_Inicia(False)

            Dim sFiltro = ""
            Dim sSql = ""

            Dim filtro_cod As String = "(CD_LANCAMENTO = " & cod_Lancamento & ")"
            Dim Rst_Var, Rst_Var2 As New Recordset

            Dim codigoItemDev As String = String.Empty

            With Rst_Var2

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' GROUP BY CD_NOTA yields one row per note even when the view lists a note several
                ' times.
                sSql = "SELECT CD_NOTA FROM DBO.SEL_NOTAS_EMITIDAS WHERE (CD_STATUS = 2) AND CD_NOTA_FATURAMENTO_IMPORTADA = " & cod_Lancamento & " GROUP BY CD_NOTA"

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Var2, sSql)
                sSql = String.Empty

                If .RecordCount > 0 Then

                    ' The connection settings are applied once; inside the loop the recordset is
                    ' closed and reopened for each note.
                    Rst_Var.ActiveConnection = CnBanco
                    Rst_Var.CursorLocation = CursorLocationEnum.adUseClient

                    While Not .EOF

                        'BUSCA PELOS REGISTROS
                        With Rst_Var

                            If .State = ObjectStateEnum.adStateOpen Then .Close()
                            ' Quantities are summed per material, return-item id, item and
                            ' document type; grouping by CD_ITEM too means the same material on
                            ' two items comes back as two rows.
                            sSql = "SELECT CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_TIPODOCUMENTO FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE (CD_STATUS = 2) AND CD_NOTA_IMPORTADA = " & Rst_Var2.Fields("CD_NOTA").Value & " GROUP BY CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, CD_ITEM, CD_TIPODOCUMENTO"

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Var, sSql)
                            sSql = String.Empty

                            If .RecordCount > 0 Then

                                'VALIDA SE O TIPO DE DOCUMENTO NÃO É DE ENTRADA DIGITADA
                                While Not .EOF

                                    'SE FOR, ATUALIZAR MESMO ASSIM SEM O ID DO ITEM
                                    If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TIPO_ENTREGA_FUTURA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Rst_Var.Fields("CD_TIPODOCUMENTO").Value, "", "") <> 3 Then

                                        ' Reached only when the document type's
                                        ' NR_TIPO_ENTREGA_FUTURA is not 3; rows of type 3 add
                                        ' nothing. The lookup fetches CD_ID_ITEM_DEVOLUCAO from
                                        ' the note row whose CD_ID equals this row's return-item
                                        ' id.
                                        codigoItemDev = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID_ITEM_DEVOLUCAO", "SEL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & Rst_Var2.Fields("CD_NOTA").Value & " AND CD_ID = " & Rst_Var.Fields("CD_ID_ITEM_DEVOLUCAO").Value, "", "")

                                        ' An empty id updates every row of that material for the
                                        ' invoice and user; a found id narrows the update to the
                                        ' one row with that CD_ID_ITEM.
                                        If codigoItemDev = "" Then

                                            ' CDbl formats with the current culture, so a decimal
                                            ' comma is turned into a dot for the SQL literal, e.g.
                                            ' 2,5 becomes 2.5; the same amount is added to the
                                            ' import, balance and returned quantities.
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & ", NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_SALDO + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & ", NR_QUANTIDADE_DEVOLVIDA = NR_QUANTIDADE_DEVOLVIDA + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & " WHERE CD_MATERIAL = " & Rst_Var.Fields("CD_MATERIAL").Value & " AND CD_LANCAMENTO = " & cod_Lancamento & " AND CD_USUARIO = " & Codigo_Usuario)
                                        Else
                                            ' Same three increments, limited to the temp row whose
                                            ' CD_ID_ITEM matches the looked-up return-item id.
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & ", NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_SALDO + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & ", NR_QUANTIDADE_DEVOLVIDA = NR_QUANTIDADE_DEVOLVIDA + " & Replace(CDbl(Rst_Var.Fields("NR_QUANTIDADE").Value), ",", ".") & " WHERE CD_MATERIAL = " & Rst_Var.Fields("CD_MATERIAL").Value & " AND CD_LANCAMENTO = " & cod_Lancamento & " AND CD_USUARIO = " & Codigo_Usuario & " " & "AND CD_ID_ITEM = " & codigoItemDev)
                                        End If

                                    End If

                                    Rst_Var.MoveNext()

                                End While

                            End If

                        End With

                        ' Advances to the next note only after all of the current note's item rows
                        ' are applied.
                        .MoveNext()

                    End While

                End If

                ' Rst_Var is opened only when a note was found, hence the state check before
                ' closing it.
                If Rst_Var.State = ObjectStateEnum.adStateOpen Then Rst_Var.Close()
                Rst_Var = Nothing

                .Close()
                Rst_Var2 = Nothing

            End With

            ' Reached only on success; on an exception control goes to Trata_Erros instead.
            Call Loading_Fim(False)
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
