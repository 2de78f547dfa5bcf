' Keeps the per-user temporary table TMP_DEVOLUCOES_AUTOMATICAS in step with notes already issued
' against a launch code. It sums item quantities from SEL_NOTAS_EMITIDAS_ITENS and writes them
' back as UPDATE statements over the shared connection ConexaoBd.CnBanco.
' Atualizar_Quantidades_Entregues applies delivered quantities cumulatively, moving them from the
' to-import amount and the balance into the billed amount. Atualizar_Quantidades_Devolucao runs
' only while X_Devolucao is set, and X_Simples_Remessa chooses between a simple-remittance query
' and a sales-return query. Both need the temporary rows for the launch and the current user
' (Variaveis.Codigo_Usuario) to exist already, because they only update rows and never insert
' them.
Imports ADODB

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the issued-note items that imported this launch (status 1 or 2). For each grouped row
    ''' it shifts that quantity in the temporary table from to-import and balance into billed. Every
    ''' SET is relative to the current value, so each call applies the totals again, and two calls
    ''' for the same launch subtract twice.
    ''' </summary>
    Private Sub Atualizar_Quantidades_Entregues(ByVal cod_Lancamento As String)
        Try
            'A cada entrega de um item do pedido de origem as quantidades são atualizadas de forma dinamica na tabela temporaria TMP_DEVOLUCOES_AUTOMATICAS.
            If cod_Lancamento = "" Then
                Exit Sub
            End If
            ' The code is concatenated straight into the SQL, so only numeric values go on. Empty
            ' or non-numeric input returns before the status text changes and before
            ' Loading_Inicia runs.
            If IsNumeric(cod_Lancamento) = False Then Exit Sub

            st_Pesquisa.Text = "Buscando quantidades entregues."
            ' Loading_Inicia is paired with Loading_Fim near the end; an exception in between
            ' jumps to the Catch without reaching Loading_Fim.
            Call Procedures.Loading_Inicia(False)
            Dim Sql As String = ""
            Dim WWhere As String = ""
            Dim Win As String = "(CD_LANCAMENTO = " & cod_Lancamento & ")"

            Dim Rst As Recordset
            Rst = New Recordset
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count instead of -1,
                ' and the check after opening depends on that.
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' Grouping also by CD_ITEM gives one row per item, so a material can appear in
                ' several rows; because the updates are relative, those rows add up in the
                ' temporary table.
                Sql = "SELECT CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " & _
                      "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                      "WHERE (CD_STATUS = 2 OR CD_STATUS = 1) AND CD_NOTA_FATURAMENTO_IMPORTADA = " & cod_Lancamento & " " & _
                      "GROUP BY CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, CD_ITEM"
                ' The method and form names travel with the query; Sql is then cleared because the
                ' updates below build their statements inline.
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' A row without a return item id updates every temporary row of that
                        ' material for the launch and user; a row with an id is narrowed to that
                        ' CD_ID_ITEM.
                        If IsDBNull(.Fields("CD_ID_ITEM_DEVOLUCAO").Value) Then

                            With ConexaoBd.CnBanco
                                ' The Double is turned into text with the current culture and any
                                ' comma is swapped for a dot, so under a comma-decimal culture 2.5
                                ' becomes "2,5" and then "2.5", which SQL reads as a number.
                                ' Example: IMPORTAR 10, SALDO 10, FATURADA 0 and a row of 4 give
                                ' 6, 6 and 4.
                                .Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                         "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                         "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_SALDO - " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                         "NR_QUANTIDADE_FATURADA = NR_QUANTIDADE_FATURADA + " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                         "WHERE CD_MATERIAL = " & Rst.Fields("CD_MATERIAL").Value & _
                                         " AND CD_LANCAMENTO = " & cod_Lancamento & _
                                         " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                            End With

                        Else

                            ' Same arithmetic, restricted to the temporary row whose CD_ID_ITEM
                            ' equals the note item's return id.
                            With ConexaoBd.CnBanco
                                .Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                         "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                         "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_SALDO - " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                         "NR_QUANTIDADE_FATURADA = NR_QUANTIDADE_FATURADA + " & (Replace(CDbl(Rst.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                         "WHERE CD_MATERIAL = " & Rst.Fields("CD_MATERIAL").Value & _
                                         " AND CD_LANCAMENTO = " & cod_Lancamento & _
                                         " AND CD_USUARIO = " & Variaveis.Codigo_Usuario & " " & _
                                         "AND CD_ID_ITEM = " & Rst.Fields("CD_ID_ITEM_DEVOLUCAO").Value)

                            End With

                        End If
                        ' MoveNext sits outside the If, so every row is visited whichever update
                        ' ran.
                        Rst.MoveNext()
                    End While
                End If

                Fechar_Recordset(Rst)
                Rst = Nothing
            End With
            Call Procedures.Loading_Fim(False)
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported with the method name appended and are not rethrown, so the
            ' caller carries on as if the update had finished, with the loading indicator still
            ' started.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the quantities of notes already raised against a launch into its temporary rows.
    ''' Unlike Atualizar_Quantidades_Entregues, billed is set to the summed quantity rather than
    ''' added to it, and the balance is recomputed from to-import. X_Pesquisa matters only for items
    ''' with a return id in the sales-return branch.
    ''' </summary>
    Private Sub Atualizar_Quantidades_Devolucao(ByVal Cod_Lancamento As String, ByVal X_Pesquisa As Boolean)
        Try
            'Durante a pesquisa de notas, ao achar uma nota de devolução o sistema atualiza as quantidades do pedido de origem na tabela
            'temporária TMP_DEVOLUCOES_AUTOMATICAS para as quantidades do item para que a rotina de importação guarde o saldo de quantidades
            'para a próxima devolução, em caso de devoluções parciais.
            If X_Devolucao = False Then Exit Sub


            ' An empty or non-numeric code becomes 0, so the queries still run, filtering on
            ' launch 0 instead of stopping as the other method does.
            If IsNumeric(Cod_Lancamento) = False Then Cod_Lancamento = 0

            Call Procedures.Loading_Inicia(False)

            Dim Sql As String = ""
            Dim WWhere As String = ""
            Dim Win As String = "(CD_LANCAMENTO = " & Cod_Lancamento & ")"

            Dim Recordset1 As Recordset
            Dim Rst1 As Recordset
            Recordset1 = New Recordset
            Rst1 = New Recordset
            ' Rst1 is used only by the sales-return branch, but it is created here so the cleanup
            ' at the end can test its State after either branch.
            With Rst1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With Recordset1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' The remittance branch reads notes that imported this launch; the sales branch
                ' reads notes whose return points back to it.
                If X_Simples_Remessa = True Then 'CRITERIO PARA DEVOLUÇÕES PARCIAIS DE SIMPLES REMESSA
                    ' Grouped only by material and return id, so each pair arrives once with its
                    ' full total, unlike the delivered-quantity query, which also groups by
                    ' CD_ITEM.
                    Sql = "SELECT CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " & _
                          "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                          "WHERE (CD_STATUS = 2 OR CD_STATUS = 1) AND CD_NOTA_FATURAMENTO_IMPORTADA = " & Cod_Lancamento & " " & _
                          "GROUP BY CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO"
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset1, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        While Not .EOF
                            If IsDBNull(.Fields("CD_ID_ITEM_DEVOLUCAO").Value) Then
                                ' SQL evaluates every SET expression against the old row, so SALDO
                                ' takes the old to-import minus the quantity and ends equal to the
                                ' new to-import. Example: IMPORTAR 10 and a returned 3 give
                                ' IMPORTAR 7, SALDO 7, FATURADA 3; a second call gives IMPORTAR 4
                                ' and SALDO 4, while FATURADA stays 3.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                          "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                          "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                          "NR_QUANTIDADE_FATURADA = " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                                          "WHERE CD_MATERIAL = " & Recordset1.Fields("CD_MATERIAL").Value & _
                                                          " AND CD_LANCAMENTO = " & Cod_Lancamento & _
                                                          " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                            Else
                                'AS REGRAS MUDARAM, AGORA DEVOLUÇÕES PARCIAIS SÓ SERÃO CONSIDERADAS PARA NOTAS QUE FORAM FEITAS A PARTIR DO SALDO DE ÍTENS (PEDIDO A PEDIDO), ASSIM
                                'FAZ-SE NECESSÁRIO COMPARAR O CODIGO DO ÍTEM ALÉM DO CÓDIGO DO MATERIAL
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                          "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                          "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                          "NR_QUANTIDADE_FATURADA = " & (Replace(CDbl(Recordset1.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                                          "WHERE CD_MATERIAL = " & Recordset1.Fields("CD_MATERIAL").Value & _
                                                          " AND CD_ID_ITEM = " & Recordset1.Fields("CD_ID_ITEM_DEVOLUCAO").Value & _
                                                          " AND CD_LANCAMENTO = " & Cod_Lancamento & _
                                                          " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                            End If
                            Recordset1.MoveNext()
                        End While
                    End If

                Else 'CRITERIO PARA AS DEVOLUÇÕES DE VENDAS COMUNS
                    ' Only checks whether a status-2 issued note took this launch as its origin;
                    ' the rows are never read, only RecordCount.
                    Sql = "SELECT DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_NOTA, DBO.TBL_NOTAS_EMITIDAS.CD_STATUS " & _
                          "FROM DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS " & _
                          "INNER JOIN DBO.TBL_NOTAS_EMITIDAS " & _
                          " ON DBO.TBL_NOTAS_EMITIDAS.CD_NOTA = DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_NOTA " & _
                          "WHERE DBO.TBL_NOTAS_EMITIDAS.CD_STATUS = 2 AND DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM = " & Cod_Lancamento
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset1, Sql)
                    Sql = String.Empty
                    If Recordset1.RecordCount > 0 Then
                        If Rst1.State = 1 Then Rst1.Close()
                        'BUSCAR AS QUANTIDADES DA DEVOLUÇÂO
                        Sql = "SELECT CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " & _
                              "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                              "WHERE CD_STATUS = 2 AND CD_LANCAMENTO_DEVOLUCAO = " & Cod_Lancamento & " " & _
                              "GROUP BY CD_MATERIAL, CD_ID_ITEM_DEVOLUCAO"
                        ' Quantities come from notes whose return launch is this code, and only
                        ' status 2 counts here, while the remittance branch also takes status 1.
                        Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst1, Sql)
                        Sql = String.Empty
                        If Rst1.RecordCount > 0 Then
                            While Not Rst1.EOF
                                ' Rows without a return item id always update by material; rows
                                ' with one are applied only when X_Pesquisa is True and otherwise
                                ' leave the temporary row unchanged.
                                If IsDBNull(Rst1.Fields("CD_ID_ITEM_DEVOLUCAO").Value) Then
                                    With ConexaoBd.CnBanco
                                        .Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                 "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                 "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                 "NR_QUANTIDADE_FATURADA = " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                                 "WHERE CD_MATERIAL = " & Rst1.Fields("CD_MATERIAL").Value & _
                                                 " AND CD_LANCAMENTO = " & Cod_Lancamento & _
                                                 " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                                    End With
                                Else
                                    If X_Pesquisa = True Then
                                        With ConexaoBd.CnBanco
                                            .Execute("UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS " & _
                                                     "SET NR_QUANTIDADE_IMPORTAR = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                     "NR_QUANTIDADE_SALDO    = NR_QUANTIDADE_IMPORTAR - " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & ", " & _
                                                     "NR_QUANTIDADE_FATURADA = " & (Replace(CDbl(Rst1.Fields("NR_QUANTIDADE").Value), ",", ".")) & " " & _
                                                     "WHERE CD_MATERIAL = " & Rst1.Fields("CD_MATERIAL").Value & _
                                                     " AND CD_ID_ITEM = " & Rst1.Fields("CD_ID_ITEM_DEVOLUCAO").Value & _
                                                     " AND CD_LANCAMENTO = " & Cod_Lancamento & _
                                                     " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                                        End With
                                    End If
                                End If
                                ' Advances for every row, including those skipped when X_Pesquisa
                                ' is False.
                                Rst1.MoveNext()
                            End While
                        End If
                    End If
                End If

                ' Each recordset is closed only if open, since Rst1 stays closed in the remittance
                ' branch and when no origin note is found.
                If Recordset1.State = 1 Then Recordset1.Close()
                Recordset1 = Nothing
                If Rst1.State = 1 Then Rst1.Close()
                Rst1 = Nothing
            End With
            Win = String.Empty
            Sql = String.Empty
            ' Unlike Atualizar_Quantidades_Entregues, the status text is not changed at the start,
            ' only set to "Pronto." here.
            Call Procedures.Loading_Fim(False)
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported and swallowed, so the caller continues; on this path Loading_Fim
            ' is not called.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
