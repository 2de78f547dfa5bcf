' Checks a line item's net unit price against a minimum sale value and rewrites the unit price of
' all items of the current billing document, using either average cost or the product's registered
' sale price. Get_Valor_Minimo_Venda takes the unit price minus the per-unit share of the
' discount, asks Funcoes.Verifica_Valor_Minimo about it, and on failure opens an authorization
' form and requires a reason, with problems shown through the main form's ErrorProvider. Both
' update routines run the same steps: guard checks, Gravar, an abort if any error icon remains,
' per-item SQL updates and a tax recalculation, MD5 recording, then document totals and volumes,
' and finally a reload. Outcomes pass through shared Variaveis fields rather than parameters.
Imports System
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the price passes, when the product code is not numeric, or when a low
    ''' price was both authorized and justified. Otherwise it returns False. After an exception it
    ''' also returns False, because the Function ends without a Return and so yields the Boolean
    ''' default.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda(Optional X_Credito As Boolean = True) As Boolean
        Try
            ' Runs before the CDbl conversions below, which read these text boxes directly.
            ' Non-numeric price, discount or quantity text raises an exception, which is handled
            ' in the Catch.
            Call Formata_Campos()

            ' A non-numeric product code means there is nothing to check, so the item passes.
            If Not IsNumeric(Me.txt_Produto.Text) Then
                Return True
            End If

            ' The discount is spread over the quantity, so unit 10.00, discount 6.00 and quantity
            ' 3 give 10 - 6/3 = 8.00 as the value compared. Price table, portfolio and payment
            ' terms come from this form and from frm_Notas_Faturamento.
            If Not Funcoes.Verifica_Valor_Minimo(Me.txt_Produto.Text, (CDbl(Me.txt_VlUnitario.Text) - (CDbl(Me.txt_VlDesconto.Text) / CDbl(Me.txt_NrQuantidade.Text))), Me.lbl_Tabela_Preco.Text, frm_Notas_Faturamento.txt_Carteira.Text, frm_Notas_Faturamento.txt_FrPagto.Text, False, 0, True) Then
                ' Sets the shared caller tag just before the authorization dialog opens.
                Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                ' The dialog's outcome is read from Variaveis.X_Autorizou_Credito as soon as this
                ' call returns.
                Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                ' Without authorization the unit price keeps an error icon, which makes any later
                ' Verifica_ErrorProvider check fail.
                If Not Variaveis.X_Autorizou_Credito Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The reason field appears whenever the price is below the minimum, even when
                ' authorization was granted, because a reason is required in both cases.
                Me.txt_Motivo_VlUnitario.Visible = True
                Me.lab_Motivo_VlUnitario.Visible = True
                If Trim(Me.txt_Motivo_VlUnitario.Text) = "" Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' Visible was set just above, so focus always goes to the reason field on this
                ' path.
                If Me.txt_Motivo_VlUnitario.Visible Then
                    Me.txt_Motivo_VlUnitario.Focus()
                End If
                ' Both conditions must hold to pass. Returning here skips the reset below, so
                ' X_Autorizou_Credito keeps its value.
                If Not Variaveis.X_Autorizou_Credito Or Trim(Me.txt_Motivo_VlUnitario.Text) = "" Then
                    Return False
                End If
            Else
                ' When the price is acceptable, any earlier reason is cleared and hidden, and both
                ' error icons are removed.
                Me.txt_Motivo_VlUnitario.Text = ""
                Me.txt_Motivo_VlUnitario.Visible = False
                Me.lab_Motivo_VlUnitario.Visible = False
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Cleared on the success path so that a later check cannot reuse this authorization.
            Variaveis.X_Autorizou_Credito = False
            Return True
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Replaces each item's unit price with the average cost of its material at the branch shown on
    ''' frm_Notas_Faturamento. It then recomputes item totals, taxes, document totals and volumes.
    ''' </summary>
    Private Sub Atualizar_Valor_Unitario_Com_Base_Custo_Medio()
        Try
            frm_Principal.st_Status.Text = ("Aguarde... Verificando dados do documento atual.")
            System.Windows.Forms.Application.DoEvents()
            ' An empty grid means there are no items to reprice.
            If Me.dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Verifica Andamento da Nota
            If {Enums.Faturamento.EStatusLancamento.Cancelado,
                Enums.Faturamento.EStatusLancamento.Excluido}.Contains(Me._statusLancamento) Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            Else
                ' A zero or negative document total also stops the process.
                If CDbl(Me.ed_VlTotal.Text) <= 0 Then
                    MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Gravar runs first. If any ErrorProvider message is left on the form, focus moves to
            ' that control and no item is changed.
            Call Gravar(0, False)
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = ("Aguarde... Atualizando Itens da Nota Atual.")
            System.Windows.Forms.Application.DoEvents()
            ' Val turns non-numeric text into 0, so the query then matches document 0.
            Dim X_Lancamento As Long = CLng(Val(Me.ed_Lancamento.Text))
            Dim X_Rst As New ADODB.Recordset
            Dim X_Sql As String
            With X_Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives an accurate RecordCount before the loop starts.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            X_Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_CME FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & X_Lancamento
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
            Try
            X_Sql = String.Empty
            If X_Rst.RecordCount > 0 Then
                Do While Not X_Rst.EOF
                    ' The price is joined into the SQL text, and a decimal comma from the regional
                    ' format is turned into a dot, so "12,5" becomes 12.5. Each row is matched by
                    ' document, item and material.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_UNITARIO = " & Replace(Funcoes.Busca_CustoMedio(X_Rst.Fields("CD_MATERIAL").Value, frm_Notas_Faturamento.ed_Filial.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & X_Rst.Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & X_Rst.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & X_Rst.Fields("CD_MATERIAL").Value)
                    ' This must come after the price update, because VL_TOTAL is computed in SQL
                    ' from the newly stored VL_UNITARIO and NR_QUANTIDADE.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_LANCAMENTO = " & X_Rst.Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & X_Rst.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & X_Rst.Fields("CD_MATERIAL").Value)
                    ' Taxes are recalculated item by item, after that item's total has changed.
                    ConexaoBd.CnBanco.Execute(" SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO " &
                                              X_Lancamento & " , " &                     '-- Código do Lançamento    - INT - OBRIGATÓRIO
                                              X_Rst.Fields("CD_ITEM").Value & ", " &     '-- Código do Item no Docto - INT - OBRIGATÓRIO
                                              X_Rst.Fields("CD_CME").Value & ", " &      '-- Código do CME           - INT - OBRIGATÓRIO
                                              X_Rst.Fields("CD_MATERIAL").Value)
                    X_Rst.MoveNext()
                Loop
                ' Grava MD5
                Call Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", X_Lancamento), "TBL_NOTAS_FATURAMENTO_ITENS", "")
            End If
            Finally
                ' The recordset is closed even if an update throws. The exception then reaches the
                ' outer Catch, and the document-level recalculation is skipped.
                If X_Rst.State = ADODB.ObjectStateEnum.adStateOpen Then X_Rst.Close()
            End Try
            X_Rst = Nothing
            '-----------------------------------------------------------------------------------------------------------------------------
            ' Processo para recalcular o Total da Nota de Faturamento
            '-----------------------------------------------------------------------------------------------------------------------------
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & X_Lancamento)
            ' Volumes are recalculated for the company after the document totals.
            ConexaoBd.CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO " & X_Lancamento & " , " & Variaveis.Codigo_Empresa)
            ' Keeps the current item selected after the reload, or falls back to item 1 when the
            ' item field is not numeric.
            Variaveis.Codigo_Pesquisado = If(IsNumeric(ed_Item.Text), CLng(ed_Item.Text), 1)
            Call Localizar()
            ' Runs after Localizar so that the totals shown reflect the rewritten rows.
            Call Carrega_Totais_Itens()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the average-cost routine, but takes each price from the product
    ''' register, with no branch involved.
    ''' </summary>
    Private Sub Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto()
        Try
            frm_Principal.st_Status.Text = ("Aguarde... Verificando dados do documento atual.")
            System.Windows.Forms.Application.DoEvents()
            If Me.dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Verifica Andamento da Nota
            If {Enums.Faturamento.EStatusLancamento.Cancelado,
                Enums.Faturamento.EStatusLancamento.Excluido}.Contains(Me._statusLancamento) Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            Else
                If CDbl(Me.ed_VlTotal.Text) <= 0 Then
                    MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            Call Gravar(0, False)
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = ("Aguarde... Atualizando Itens da Nota Atual.")
            System.Windows.Forms.Application.DoEvents()
            Dim X_Lancamento As Long = CLng(Val(Me.ed_Lancamento.Text))
            Dim X_Rst As New ADODB.Recordset
            Dim X_Sql As String
            With X_Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            X_Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_CME FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & X_Lancamento
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
            Try
            X_Sql = String.Empty
            If X_Rst.RecordCount > 0 Then
                Do While Not X_Rst.EOF
                    ' The only step that differs from the other routine. The price comes from
                    ' Busca_Valor_Venda_Cad_Produto and goes through the same comma-to-dot
                    ' replacement.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_UNITARIO = " & Replace(Funcoes.Busca_Valor_Venda_Cad_Produto(X_Rst.Fields("CD_MATERIAL").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & X_Rst.Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & X_Rst.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & X_Rst.Fields("CD_MATERIAL").Value)
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_LANCAMENTO = " & X_Rst.Fields("CD_LANCAMENTO").Value & " AND CD_ITEM =" & X_Rst.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & X_Rst.Fields("CD_MATERIAL").Value)
                    ConexaoBd.CnBanco.Execute(" SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO " &
                                                  X_Lancamento & " , " &                     '-- Código do Lançamento    - INT - OBRIGATÓRIO
                                                  X_Rst.Fields("CD_ITEM").Value & ", " &     '-- Código do Item no Docto - INT - OBRIGATÓRIO
                                                  X_Rst.Fields("CD_CME").Value & ", " &      '-- Código do CME           - INT - OBRIGATÓRIO
                                                  X_Rst.Fields("CD_MATERIAL").Value)
                    X_Rst.MoveNext()
                Loop
                ' Grava MD5
                Call Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", X_Lancamento), "TBL_NOTAS_FATURAMENTO_ITENS", "")
            End If
            Finally
                ' The recordset is closed whether or not the loop completed.
                If X_Rst.State = ADODB.ObjectStateEnum.adStateOpen Then X_Rst.Close()
            End Try
            X_Rst = Nothing
            '-----------------------------------------------------------------------------------------------------------------------------
            ' Processo para recalcular o Total da Nota de Faturamento
            '-----------------------------------------------------------------------------------------------------------------------------
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & X_Lancamento)
            ' Volumes are recomputed for the company once SP_TOTAL_NOTAS_FATURAMENTO has run.
            ConexaoBd.CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO " & X_Lancamento & " , " & Variaveis.Codigo_Empresa)
            Variaveis.Codigo_Pesquisado = If(IsNumeric(ed_Item.Text), CLng(ed_Item.Text), 1)
            Call Localizar()
            Call Carrega_Totais_Itens()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
