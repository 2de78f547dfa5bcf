' Applies one bulk change, chosen in a combo box, to every checked product row of a price-table
' grid. Each change is written straight to TBL_TABELA_PRECOS_ITENS with one or more SQL UPDATE
' statements per row. The table code and the typed value are checked through the main form's
' ErrorProvider, and the user must confirm before anything is written. Inside the loop, the
' operation text picks a case: some cases compute in SQL from stored columns, some copy values
' already in the grid, the two discount cases compute a new unit price in code, and the margin and
' minimum-value cases hand off to other helpers. The run ends by calling Localizar.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits Form


#Region "UPDATE"

    ''' <summary>
    ''' Runs the whole update for the current operation and value. It returns without writing when
    ''' no row is checked, validation fails or the user answers No. Any exception goes to
    ''' Trata_Erros, so rows already written before the exception stay changed in the database.
    ''' </summary>
    Private Sub Update_Tabela_Preco()
        Try
            ' Commits a pending cell edit so a checkbox just clicked is already in X_ATUALIZAR's
            ' Value when the scan below reads it; without this the last click could be missed.
            Me.dgv_Pesquisa.EndEdit()
            Dim i As Integer = 0
            Dim Temp_X_ATUALIZAR As Boolean = False

            ' Only sets a flag; the loop keeps going after the first checked row, and the result
            ' is the same either way.
            For i = 0 To (Me.dgv_Pesquisa.RowCount - 1)
                If CBool(Me.dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value) = True Then
                    Temp_X_ATUALIZAR = True
                End If
            Next

            If Temp_X_ATUALIZAR = True Then
                ' DoEvents lets the status bar repaint before the slower work below.
                frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
                Application.DoEvents()

                If Me.dgv_Pesquisa.RowCount <= 0 Then
                    Exit Sub
                End If

                Formata_Campos()

                ' Errors set here are only collected; the stop happens at Verifica_ErrorProvider
                ' below.
                If Trim(Me.txt_Tabela_Preco.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' The value rule depends on the operation. The adjustment and minimum-value
                ' operations reject zero but allow negatives (for example -5 in REAJUSTAR EM %
                ' lowers prices by 5%). Commission allows zero but not negatives. Other
                ' operations, such as the discount ones, are not checked here, so their text may
                ' be blank. CDbl throws on non-numeric text in the listed cases, landing in Catch.
                Select Case Me.cmb_Campos.Text
                    Case "REAJUSTAR EM %", "REAJUSTAR EM VALOR", "REAJUSTAR VALOR PARA", "REAJUSTAR CUSTO EM %", _
                          "REAJUSTAR CUSTO EM VALOR AGREGADO (ADIÇÃO E SUBTRAÇÃO VALOR ATUAL)", "REAJUSTAR CUSTO EM VALOR DE/PARA", _
                          "REAJUSTAR CUSTO X LUCRO %", "REAJUSTAR CUSTO X LUCRO (VALOR)", "VALOR MÍNIMO EM R$", "VALOR MÍNIMO EM %"
                        If CDbl(Me.txt_VlAtualizar_Para.Text) = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlAtualizar_Para, "O Valor da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                        End If

                    Case "% COMISSÃO"
                        If CDbl(Me.txt_VlAtualizar_Para.Text) < 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlAtualizar_Para, "O Valor da Comissão deve ser Maior ou Igual a Zero[0].", ErrorIconAlignment.MiddleLeft)
                        End If
                End Select

                ' If any control was flagged above, the user is warned, focus moves through
                ' Seta_Foco_Erro, and nothing is written.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                If MsgBox("Confirma Atualizar Tabela de Preço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Loading_Inicia and Loading_Fim bracket the write loop.
                Loading_Inicia(False)

                ' Commits any cell edit still pending before row values are read for the SQL text.
                Me.dgv_Pesquisa.EndEdit()
                Dim CB As New OleDb.OleDbCommandBuilder(Me.Dt_Adapter)

                Me.Ds_Pesquisa.Tables(0).GetChanges()
                i = 0
                Dim Dt As String = Busca_DataHora_Servidor(4)

                ' A row is processed only when X_ATUALIZAR is true and CD_ITEM is not null; rows
                ' with an empty item code are skipped.
                For i = 0 To (Me.dgv_Pesquisa.RowCount - 1)
                    If Me.dgv_Pesquisa.Rows(i).Cells("X_ATUALIZAR").Value And Not IsDBNull(Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value) Then

                        ' Selecting the row highlights it while it is processed; it is deselected
                        ' at the end of the iteration.
                        Me.dgv_Pesquisa.Rows(i).Selected = True

                        ' Called for every processed row before the operation switch, so the cases
                        ' that copy from the grid read whatever Calcula_Desconto_Adicional leaves
                        ' in the row.
                        Calcula_Desconto_Adicional(i)

                        Select Case Me.cmb_Campos.Text
                            Case "REAJUSTAR EM %"

                                ' Replace(CDbl(...), ",", ".") turns the typed number into a SQL
                                ' literal with a dot as the decimal mark: under a comma-decimal
                                ' culture "10,5" parses to 10.5, converts back to "10,5" and
                                ' becomes "10.5". The percentage applies to the stored price: 200
                                ' with 10 becomes 200 + 2 * 10 = 220.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = VL_UNITARIO + ((VL_UNITARIO / 100) * " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + ") " + _
                                                "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & _
                                                        " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                ' The grid cell gets the same formula, so the row shows the new
                                ' price at once.
                                Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value = CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value) + (Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value / 100) * CDbl(Me.txt_VlAtualizar_Para.Text)

                            Case "REAJUSTAR EM VALOR"
                                ' Adds a fixed amount; a negative value lowers the price, so 50
                                ' with -5 gives 45.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = VL_UNITARIO + " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value = CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value) + CDbl(Me.txt_VlAtualizar_Para.Text)

                            Case "REAJUSTAR CUSTO EM %"
                                ' The cost cases change only database columns; the grid's cells
                                ' are not updated in these cases.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_CUSTO = VL_CUSTO + ((VL_CUSTO / 100) * " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + ") WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "REAJUSTAR CUSTO EM VALOR AGREGADO (ADIÇÃO E SUBTRAÇÃO VALOR ATUAL)"
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_CUSTO = VL_CUSTO + " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "REAJUSTAR CUSTO EM VALOR DE/PARA"
                                ' Sets the cost to the typed value for every checked row, whatever
                                ' the previous cost was.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_CUSTO = " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "REAJUSTAR CUSTO X LUCRO %"
                                ' Three statements run in a fixed order: the cost is raised first,
                                ' and the next two read the already-updated VL_CUSTO. Example:
                                ' cost 100, 10 typed, PR_LUCRO_ESTIMADO 30 and
                                ' PR_LUCRO_MINIMO_ESTIMADO 20 give cost 110, unit price 110 + 33 =
                                ' 143 and minimum 110 + 22 = 132.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_CUSTO = VL_CUSTO + ((VL_CUSTO / 100) * " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + ") WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                ' The price comes from the row's own stored profit percentage, not
                                ' from the typed value.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = VL_CUSTO + ((VL_CUSTO / 100) * PR_LUCRO_ESTIMADO ) " + _
                                                "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)


                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_MINIMO = VL_CUSTO + ((VL_CUSTO / 100) * PR_LUCRO_MINIMO_ESTIMADO ) " + _
                                                "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "REAJUSTAR CUSTO X LUCRO (VALOR)"
                                ' Same as the percentage case, but the cost grows by a fixed
                                ' amount: cost 100 plus 15 with 30% profit gives price 115 + 34.5
                                ' = 149.5.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_CUSTO = VL_CUSTO + " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = VL_CUSTO + ((VL_CUSTO / 100) * PR_LUCRO_ESTIMADO ) " + _
                                                "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)


                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_MINIMO = VL_CUSTO + ((VL_CUSTO / 100) * PR_LUCRO_MINIMO_ESTIMADO ) " + _
                                                "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "% COMISSÃO"
                                ' Replaces the commission outright; zero is accepted, as validated
                                ' above.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), PR_COMISSAO = " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                Me.dgv_Pesquisa.Rows(i).Cells("PR_COMISSAO").Value = CDbl(Me.txt_VlAtualizar_Para.Text)

                            Case "REAJUSTAR VALOR PARA"
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = " + Replace(CDbl(Me.txt_VlAtualizar_Para.Text), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value = CDbl(Me.txt_VlAtualizar_Para.Text)

                            Case "% COMISSÃO, VL. VENDA, VL. BASE TABELA, DESC. ADICIONAL, VL. MARGEM"
                                ' No typed value is used. This writes back the grid's current
                                ' commission, unit price, base, margin and additional-discount
                                ' text, so whatever the row holds in those five columns is what
                                ' gets stored. Single quotes in the discount text are doubled so
                                ' the SQL string literal stays intact. CDbl throws on a DBNull
                                ' numeric cell, sending control to Catch.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), PR_COMISSAO = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("PR_COMISSAO").Value), ",", ".") + _
                                                                                                                   ", VL_UNITARIO = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value), ",", ".") + _
                                                                                                                   ", VL_BASE_TABELA = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value), ",", ".") + _
                                                                                                                   ", VL_MARGEM = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value), ",", ".") + _
                                                                                                                   ", DS_DESCONTO_ADICIONAL = '" & Replace(Convert.ToString(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_ADICIONAL").Value), "'", "''") & "' " & _
                                                                                                                   "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "VL. MARGEM = % LUCRO ESTIMADO [CADASTRO PRODUTOS]"
                                ' Clears the additional discount and stores the grid's unit price
                                ' and margin, again taken from the row rather than from the typed
                                ' value.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), DS_DESCONTO_ADICIONAL = NULL" + _
                                                                                                                   ", VL_UNITARIO = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value), ",", ".") + _
                                                                                                                   ", VL_MARGEM = " + Replace(CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value), ",", ".") + _
                                                                                                                   "WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                            Case "DESCONTO ADICIONAL [Ex: 10 + 5]"
                                ' Starts from the grid's unit price. If the base is zero or less,
                                ' no recalculation happens and this same price is written back
                                ' below.
                                Dim Desconto As String = Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value
                                If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value) > 0 Then
                                    ' With a positive base, the price is rebuilt from it in this
                                    ' order: typed additional discounts, then the row's
                                    ' promotional discounts, then the tax-margin, IPI and margin
                                    ' markups.
                                    Desconto = Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value

                                    Dim tMatriz() As String = Nothing

                                    If Trim(Me.txt_VlAtualizar_Para.Text) <> "" Then
                                        ' Splitting on "+" gives one percentage per piece, so "10
                                        ' + 5" yields "10 " and " 5".
                                        tMatriz = Split(Me.txt_VlAtualizar_Para.Text, "+")

                                    End If

                                    If Not tMatriz Is Nothing Then
                                        ' Discounts cascade, each applied to the already-reduced
                                        ' value: base 100 with "10 + 5" gives 90 then 85.5, not
                                        ' the 85 a flat 15% would give.
                                        For t As Integer = 0 To tMatriz.Length - 1
                                            Desconto = CDbl(Desconto) - ((CDbl(Desconto) * (CDbl(tMatriz(t)) / 100)))
                                        Next
                                    End If

                                    tMatriz = Nothing

                                    ' The promotional discount stored on the row is stacked on top
                                    ' of the typed additional discount, in the same cascading way.
                                    If Not IsDBNull(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_PROMOCIONAL").Value) Then
                                        If Trim(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_PROMOCIONAL").Value) <> "" Then
                                            tMatriz = Split(CStr(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_PROMOCIONAL").Value), "+")
                                        End If
                                    End If

                                    If Not tMatriz Is Nothing Then
                                        For t As Integer = 0 To tMatriz.Length - 1
                                            Desconto = CDbl(Desconto) - ((CDbl(Desconto) * (CDbl(tMatriz(t)) / 100)))
                                        Next
                                    End If

                                    ' Markups apply after all discounts, each only when positive,
                                    ' as a percentage of the running value. Continuing the
                                    ' example, 85.5 with tax margin 10 becomes 94.05.
                                    If Not IsDBNull(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then
                                        If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) > 0 Then
                                            Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) / 100)))
                                        End If
                                    End If

                                    ' IPI is added only when its column is visible in the grid, so
                                    ' the grid layout decides whether this tax enters the price.
                                    If Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Visible = True Then
                                        If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value) > 0 Then
                                            Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value) / 100)))
                                        End If
                                    End If

                                    ' Margin is the last markup: 94.05 with margin 20 gives
                                    ' 112.86.
                                    If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value) > 0 Then
                                        Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value) / 100)))
                                    End If
                                End If

                                ' The typed text is stored as given, with quotes doubled, or NULL
                                ' when blank, so clearing the field removes the additional
                                ' discount from the row.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), DS_DESCONTO_ADICIONAL = " & _
                                                IIf(Trim(Me.txt_VlAtualizar_Para.Text) <> "", "'" + Replace(Me.txt_VlAtualizar_Para.Text, "'", "''") + "'", "NULL") & _
                                                                                                                     " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & _
                                                                                                                     " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                                ' A non-numeric result becomes 0, so the CDbl below cannot throw
                                ' and the price update is skipped.
                                If Not IsNumeric(Desconto) Then
                                    Desconto = 0
                                End If

                                ' The price is written only when positive; the discount text above
                                ' is stored either way.
                                If CDbl(Desconto) > 0 Then
                                    cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = " + Replace(CDbl(Desconto), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                End If

                            Case "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"
                                ' Mirrors the additional-discount case with the roles swapped: the
                                ' row's stored additional discount is applied first and the typed
                                ' promotional discounts second. Each step multiplies by (1 -
                                ' p/100), so the order of the two lists does not change the
                                ' result: 100 with additional "10" and promotional "5 + 10" gives
                                ' 100 × 0.9 × 0.95 × 0.9 = 76.95 either way.
                                Dim Desconto As String = Me.dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value
                                If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value) > 0 Then
                                    Desconto = Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value

                                    Dim tMatriz() As String = Nothing

                                    If Not IsDBNull(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_ADICIONAL").Value) Then
                                        If Trim(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_ADICIONAL").Value) <> "" Then
                                            tMatriz = Split(Me.dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_ADICIONAL").Value, "+")

                                        End If

                                    End If

                                    If Not tMatriz Is Nothing Then
                                        For t As Integer = 0 To tMatriz.Length - 1
                                            Desconto = CDbl(Desconto) - ((CDbl(Desconto) * (CDbl(tMatriz(t)) / 100)))
                                        Next
                                    End If

                                    tMatriz = Nothing
                                    If Trim(Me.txt_VlAtualizar_Para.Text) <> "" Then
                                        tMatriz = Split(Me.txt_VlAtualizar_Para.Text, "+")
                                    End If

                                    If Not tMatriz Is Nothing Then
                                        For t As Integer = 0 To tMatriz.Length - 1
                                            Desconto = CDbl(Desconto) - ((CDbl(Desconto) * (CDbl(tMatriz(t)) / 100)))
                                        Next
                                    End If

                                    If Not IsDBNull(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then
                                        If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) > 0 Then
                                            Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) / 100)))
                                        End If
                                    End If

                                    If Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Visible = True Then
                                        If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value) > 0 Then
                                            Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("AL_IPI").Value) / 100)))
                                        End If
                                    End If

                                    If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value) > 0 Then
                                        Desconto = CDbl(Desconto) + ((CDbl(Desconto) * (CDbl(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value) / 100)))
                                    End If

                                End If

                                ' Stores the typed promotional text, or NULL when blank, whether
                                ' or not a new price was computed.
                                cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), DS_DESCONTO_PROMOCIONAL = " & _
                                                IIf(Trim(Me.txt_VlAtualizar_Para.Text) <> "", "'" + Replace(Me.txt_VlAtualizar_Para.Text, "'", "''") + "'", "NULL") & _
                                                                                                                     " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & _
                                                                                                                     " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                                If Not IsNumeric(Desconto) Then
                                    Desconto = 0
                                End If

                                If CDbl(Desconto) > 0 Then
                                    cnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET DT_ATUALIZACAO = GETDATE(), VL_UNITARIO = " + Replace(CDbl(Desconto), ",", ".") + " WHERE CD_TABELA_PRECO = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                                End If

                            Case "% LUCRO MÍNIMO ESTIMADO", "% LUCRO ESTIMADO", "VALOR MARGEM"
                                ' These three operations are delegated with the row's margin, the
                                ' typed text and the ids. The helper receives the combo index
                                ' rather than the text, so reordering the combo items changes what
                                ' it sees.
                                AtualizarValoresTabelaPreco(Me.dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value, Me.txt_VlAtualizar_Para.Text, Me.cmb_Campos.SelectedIndex,
                                                            Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value, Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                            Case "VALOR MÍNIMO EM R$", "VALOR MÍNIMO EM %"

                                ' These are implicit conversions from the cell values; a DBNull
                                ' cell here throws and goes to Catch.
                                Dim idTabela As Integer = Me.dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value
                                Dim idItem As Integer = Me.dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value
                                Dim baseTabela As Decimal = Me.dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value
                                ' Both minimum-value operations share one helper, told apart by
                                ' the combo index, with the base price passed as Decimal.
                                AtualizarValorMinimoTabelaPreco(Me.cmb_Campos.SelectedIndex, Me.txt_VlAtualizar_Para.Text, baseTabela, idTabela, idItem)

                        End Select

                        Me.dgv_Pesquisa.Rows(i).Selected = False

                    End If
                Next

                ' Only when the combo's index is 17 is the form reset to the first operation with
                ' a zero value and Formata_Campos reapplied; other operations keep their selection
                ' for a following run.
                If Me.cmb_Campos.SelectedIndex = 17 Then
                    Me.cmb_Campos.SelectedIndex = 0
                    Me.txt_VlAtualizar_Para.Text = 0
                    Formata_Campos()
                End If

                Loading_Fim(False)

                MsgBox("Tabela de Preço Atualizada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                ' Localizar runs after the success message, once all rows are written.
                Localizar()
            Else
                ' Reached when no row has X_ATUALIZAR checked; nothing is written.
                MsgBox("Selecione ao menos um produto para continuar com a execução!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            End If

        Catch ex As Exception
            ' The message passed to Trata_Erros carries the current method's name, obtained
            ' through reflection, alongside the form name.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
