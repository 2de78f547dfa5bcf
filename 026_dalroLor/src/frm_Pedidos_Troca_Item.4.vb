' Part of the order-item form that swaps the product on an existing order item, reloads that item
' into the controls, and deletes an item from an order. Trocar_Item writes the form's values into
' the TBL_PEDIDOS_ITENS row whose CD_ID is in lbl_ID, using the shared TbProdutos_Troca recordset.
' It then sets Codigo_Pesquisado and calls Localizar_Item, which reopens that same recordset on
' SEL_PEDIDOS_ITENS and fills the controls. Excluir deletes an item and its dependent rows, then
' calls Atualiza_Item to renumber the order's remaining items from 1 before Localizar reloads the
' order. lbl_Produto holds the description followed by "  Vl. Venda Dois: " and prices, and
' Trocar_Item splits on that marker to get the bare description back.
Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

    Private Sub Trocar_Item()
        Try
            ' Without a grid row and a numeric item id in lbl_ID, the method returns without any
            ' message.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If IsNumeric(lbl_ID.Text) = False Then Exit Sub

            ' A quantity of zero or less is only flagged here; the next check is what blocks the
            ' save, and it looks at the error provider for the whole form, so errors flagged on
            ' other controls also stop the swap. Non-numeric text makes CDbl throw, which lands in
            ' the Catch.
            If CDbl(txt_NrQuantidade.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Both the original code (ed_Produto_Trocar) and the new code (txt_Produto) are passed
            ' to Verifica_Item_Troca, and a False result ends the swap without saving.
            If Verifica_Item_Troca(ed_Produto_Trocar.Text, txt_Produto.Text) = False Then Exit Sub

            ' Element 0 is the description alone, e.g. "PARAFUSO  Vl. Venda Dois: 1,5000000" gives
            ' "PARAFUSO"; if the marker is absent, element 0 is the whole label.
            Dim word_buscada() As String = Split(Me.lbl_Produto.Text, "  Vl. Venda Dois: ")

            If MsgBox("CONFIRMA TROCA DO ITEM?" & vbNewLine & vbNewLine &
                      "Produto Original: " & Me.lab_Produto_Trocar.Text & vbNewLine &
                      "Produto Novo: " & word_buscada(0),
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            Else
                Dim SQL As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                ' DoEvents lets the status bar repaint before the blocking database work starts.
                System.Windows.Forms.Application.DoEvents()

                With TbProdutos_Troca
                    ' State 1 is adStateOpen; the recordset is shared with Localizar_Item, so it
                    ' must be closed before it is reopened with a new query.
                    If .State = 1 Then .Close()

                    SQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_ID = " & lbl_ID.Text & ")"

                    ' The dynamic cursor with pessimistic locking lets the fields below be
                    ' assigned and written back by Update; the assignments act on the first row
                    ' returned for this CD_ID.
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = word_buscada(0)

                    .Fields("DS_UNIDADE").Value = Me.lbl_Unidade.Text
                    ' Each numeric box is parsed with CDbl, so an empty or non-numeric box raises
                    ' here and the Catch discards the pending edit.
                    .Fields("NR_QUANTIDADE").Value = CDbl(Me.txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(ed_VlUnitario.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    .Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                    .Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
                    .Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                    .Fields("AL_ICMS_SUBST").Value = CDbl(ed_AliquotaICMS_ST.Text)
                    .Fields("AL_MARGEM_SUBST").Value = CDbl(ed_PrMargem_ST.Text)
                    .Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                    .Fields("AL_PIS").Value = CDbl(Al_PIS)
                    .Fields("AL_COFINS").Value = CDbl(Al_COFINS)

                    ' An invalid CME code or a blank CME description is stored as NULL rather than
                    ' as text.
                    If IsNumeric(txt_CME.Text) Then .Fields("CD_CME").Value = txt_CME.Text Else .Fields("CD_CME").Value = DBNull.Value
                    If Trim(lbl_CME.Text) <> "" Then .Fields("DS_CME").Value = lbl_CME.Text Else .Fields("DS_CME").Value = DBNull.Value

                    .Update()
                End With

                ' Localizar_Item reads Codigo_Pesquisado, so it must be set first for the reload
                ' to read the row just written.
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)

                Call Localizar_Item()

                MsgBox("TROCA DO PRODUTO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                Call Controla_Botoes(4)
                Call Carrega_Grid_Itens()

                Exit Sub
            End If

        Catch ex As Exception
            Try
                ' CancelUpdate drops field assignments not yet written; it sits in its own Try
                ' because the recordset may be closed or have no pending edit, and a second error
                ' there would replace the first.
                TbProdutos_Troca.CancelUpdate()
            Catch ex2 As Exception
            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the item whose CD_ID is Codigo_Pesquisado and fills the controls; a value of 0, which
    ''' equals Nothing for a number, makes it return at once.
    ''' </summary>
    Private Sub Localizar_Item()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            Dim SQL As String = ""

            With TbProdutos_Troca
                If .State = 1 Then .Close()

                SQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                SQL = String.Empty

                ' Each column is copied only when it is numeric, a date or not NULL, so a NULL
                ' column leaves the control's previous text in place.
                If IsNumeric(.Fields("CD_PEDIDO").Value) Then Me.txt_Codigo.Text = .Fields("CD_PEDIDO").Value
                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then Me.txt_Produto.Text = .Fields("CD_MATERIAL").Value
                ' Both product boxes start with the current material code, and Trocar_Item later
                ' passes this pair to Verifica_Item_Troca.
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then Me.ed_Produto_Trocar.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then Me.txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_UNITARIO").Value) Then Me.ed_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                If IsNumeric(.Fields("VL_TOTAL").Value) Then Me.ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                If IsNumeric(.Fields("PR_REDUCAO").Value) Then Me.txt_PrReducao.Text = .Fields("PR_REDUCAO").Value
                If IsNumeric(.Fields("PR_REDUCAO_ST").Value) Then Me.txt_PrReducaoST.Text = .Fields("PR_REDUCAO_ST").Value
                If IsNumeric(.Fields("AL_ICMS").Value) Then Me.txt_Aliquota_ICMS.Text = .Fields("AL_ICMS").Value
                If IsNumeric(.Fields("AL_ICMS_SUBST").Value) Then Me.ed_AliquotaICMS_ST.Text = .Fields("AL_ICMS_SUBST").Value
                If IsNumeric(.Fields("AL_MARGEM_SUBST").Value) Then Me.ed_PrMargem_ST.Text = .Fields("AL_MARGEM_SUBST").Value
                If IsNumeric(.Fields("AL_IPI").Value) Then Me.txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                If IsNumeric(.Fields("CD_CME").Value) Then Me.txt_CME.Text = .Fields("CD_CME").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_CME").Value) = False Then Me.lbl_CME.Text = .Fields("DS_CME").Value

                If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then Me.lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                ' lab_Produto_Trocar keeps the description as loaded, and the confirmation in
                ' Trocar_Item shows it as the original product.
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lab_Produto_Trocar.Text = .Fields("DS_MATERIAL").Value

                ' Unlike the guarded copies above, these CDbl calls throw on NULL prices and send
                ' the reload to Trata_Erros. The marker text must match the Split in Trocar_Item
                ' exactly.
                Me.lbl_Produto.Text = Me.lbl_Produto.Text & "  Vl. Venda Dois: " & Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                Me.lbl_Produto.Text = Me.lbl_Produto.Text & "  Vl. Custo Gerencial: " & Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000")

                ' The minimum sale price shown here is replaced below whenever the stock query
                ' returns a row.
                Me.lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                Dim Ds_Retorno As New Data.DataSet

                Ds_Retorno = Get_Estoque_Produto(Me.txt_Produto.Text, CStr(Codigo_Filial), "")

                If Ds_Retorno.Tables.Count > 0 Then
                    If Ds_Retorno.Tables(0).Rows.Count > 0 Then
                        ' Permitted stock is available stock minus quantity on pending orders,
                        ' e.g. 100 in stock and 30 pending gives 70,0000000.
                        lbl_Estoque.Text = "   Estoque Disponível: " & Ds_Retorno.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString &
                                           "   Pedidos Pendentes: " & Ds_Retorno.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString &
                                           "  Estoque Permitido: " & Format(CDbl(Ds_Retorno.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(Ds_Retorno.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString), "#,#######0.0000000")
                    End If
                End If

            End With

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Controls are set to button mode 3 after a load; Trocar_Item sets mode 4 after this
            ' returns.
            Call Controla_Botoes(3)
            Call Formata_Campos()
            Call Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Both the order code and the item id must be numeric before anything is deleted.
            If IsNumeric(Me.txt_Codigo.Text) = False Then Exit Sub
            If IsNumeric(lbl_ID.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Produto : " & Me.lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' The CLng round trip turns the text into a plain integer, e.g. "0012" becomes
                ' "12", before it is joined into the SQL.
                Dim Codigo_Pedido As String = CStr(CLng(Me.txt_Codigo.Text))
                Dim Codigo_Item As String = CStr(CLng(Me.ed_Item.Text))

                Call Loading_Inicia(False)

                ' The order-level discount value and percentage are set to zero whenever an item
                ' is removed.
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " & Codigo_Pedido)

                ' Serial numbers, commissions and technical details are deleted before the item
                ' row itself. The last call then removes volume rows no longer referenced by any
                ' item's CD_ID_VOLUME, across every order, not just this one.
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "(CD_PEDIDO = " & Codigo_Pedido & ") AND (CD_ITEM_PEDIDO = " & Codigo_Item & ")")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & Codigo_Pedido & " AND CD_ITEM_PEDIDO = " & Codigo_Item)
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "(CD_PEDIDO = " & Codigo_Pedido & ") AND (CD_ITEM = " & Codigo_Item & ")")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS", "(CD_PEDIDO = " & Codigo_Pedido & ") AND (CD_ITEM = " & Codigo_Item & ")")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_VOLUMES", "CD_ID NOT IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID_VOLUME IS NOT NULL)")

                ' Renumbering must come after the delete so that the gap left by the removed
                ' CD_ITEM is closed.
                Call Atualiza_Item()

                ' Codigo_Pesquisado now holds the order code rather than an item id, because
                ' Localizar reloads the whole order.
                Codigo_Pesquisado = CLng(Me.txt_Codigo.Text)

                Call Localizar()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Pairs with Loading_Inicia and is reached only when no exception is raised.
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the CD_ITEM values of every item in the order to 1..n, keeping their ascending
    ''' order.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim Item_Pedido As New ADODB.Recordset
        Try
            Dim SQL As String = ""
            Dim Tb_Itens_Pedidos As ADODB.Recordset = Item_Pedido

            With Tb_Itens_Pedidos
                .ActiveConnection = CnBanco
                ' The client-side cursor makes RecordCount available for the check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Codigo_Pedido As String = CStr(CLng(Me.txt_Codigo.Text))

                SQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS" &
                      " WHERE (CD_PEDIDO = " & Codigo_Pedido & ") ORDER BY CD_ITEM"

                ' Abrir_RecordSet opens Item_Pedido, the same object as Tb_Itens_Pedidos, so the
                ' With block reads the rows it loaded.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Item_Pedido, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim Item_Temp As Integer = 1

                    .MoveFirst()

                    Do While .EOF = False
                        ' Items 1, 2 and 4 become 1, 2 and 3. The client snapshot keeps the old
                        ' numbers for the WHERE clause. With ascending distinct numbers, no new
                        ' number lands on a row still waiting to be renumbered.
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET" &
                                        " CD_ITEM = " & Item_Temp & " WHERE (CD_PEDIDO = " & Codigo_Pedido & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        Item_Temp += 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Item_Pedido = Nothing
            Tb_Itens_Pedidos = Nothing

        Catch ex As Exception
            ' On failure the recordset is closed through Fechar_Recordset before the error is
            ' reported.
            Fechar_Recordset(Item_Pedido)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
