' Partial form code for quick order entry that moves lot and quantity data between the item fields
' and a Produto object, writes the salesperson commission rows for an order item, and checks the
' item's sale value against a minimum margin. For lots, PopulaObjetoProduto reads the text boxes
' into a Produto, BuscarLoteDisponivel passes that object to the stock check and writes any
' restored quantity back, and RetornarCamposLote puts the fields back and clears the shared item
' state. The commission and margin routines both identify the item by the order code in lbl_Cod
' and the item number in ed_Item, and read and write through the shared CnBanco connection.
' Progress messages go to frm_Principal's status bar, followed by Application.DoEvents so the text
' is drawn before the next query runs.
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Produto it is given and returns that same instance, so callers can pass New
    ''' Produto inline. CDbl throws when the quantity box is empty or not numeric.
    ''' </summary>
    Private Function PopulaObjetoProduto(ByRef produto As Produto) As Produto
        produto.CodigoLancamento = txt_Codigo.Text
        produto.CodigoMaterial = txt_Produto.Text
        produto.NumeroQuantidade = CDbl(txt_NrQuantidade.Text)
        ' A lot code that is not numeric is stored as an empty string, so a blank lot box reaches
        ' the stock check as no lot at all.
        produto.CodigoLote = If(IsNumeric(txt_Lote.Text), txt_Lote.Text, "")
        produto.DescricaoLote = If(lbl_Lote.Text <> "", lbl_Lote.Text, "")
        ' Both quantity lookups receive txt_Lote.Text unchanged, not the filtered CodigoLote set
        ' above.
        produto.QuantidadeLote = BuscarQuantidadeLote(txt_Produto.Text, txt_Lote.Text)
        ' The sum is read from TBL_PEDIDOS_ITENS for this order code, product and lot.
        produto.SomaQuantidadeItemLote = BuscarQuantidadePorLoteItem(txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, "TBL_PEDIDOS_ITENS")

        Return produto
    End Function

    ''' <summary>
    ''' Puts the item fields back after a lot check: writes the quantity, reloads lot data for the
    ''' order items table, then clears the caller's Produto and the searched item code.
    ''' </summary>
    Private Sub RetornarCamposLote(ByRef produto As Produto)
        ' Example: with Numero_Casas_Decimais_Quantidade = 2 and a quantity of 1500.5, the "N2"
        ' format gives "1,500.50" under en-US. The separators follow the current culture.
        txt_NrQuantidade.Text = Convert.ToDouble(produto.NumeroQuantidade).ToString("N" & Numero_Casas_Decimais_Quantidade)
        CarregarDadosLote(txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, lbl_Lote.Text, LotesIndisponiveis, "TBL_PEDIDOS_ITENS", True, False, Nothing)

        ' The parameter is ByRef, so this sets the caller's variable to Nothing, not only a local
        ' copy.
        produto = Nothing

        ' Resetting to 0 means the next lot check starts with no searched item.
        Codigo_Item_Pesquisado = 0
    End Sub

    ''' <summary>
    ''' Builds a new Produto from the fields, runs the stock check limited to the current order, and
    ''' then reformats the fields.
    ''' </summary>
    Private Function BuscarLoteDisponivel()
        produto = PopulaObjetoProduto(New Produto)
        ' The filter limits the check to rows of the order in txt_Codigo. Codigo_Item_Pesquisado
        ' is passed with it and is reset to 0 by RetornarCamposLote.
        VerificaEstoqueDisponivelLote(produto, Codigo_Item_Pesquisado, "TBL_PEDIDOS_ITENS", String.Format("CD_PEDIDO = {0}", txt_Codigo.Text))
        ' If the check leaves a nonzero NumeroQuantidadeOld, that value replaces the typed
        ' quantity. For example, typed 12 with Old 8 shows 8, while Old 0 keeps 12.
        txt_NrQuantidade.Text = If(produto.NumeroQuantidadeOld <> 0 _
                                   , produto.NumeroQuantidadeOld _
                                   , txt_NrQuantidade.Text)

        Formata_Campos()
    End Function

    ''' <summary>
    ''' Writes commission rows for the current order item. One path splits the commission between
    ''' the customer's salesperson and the order's salesperson. Otherwise it copies the order
    ''' salesperson's configured commission rows, first for the material's subgroup and then as a
    ''' general fallback.
    ''' </summary>
    Private Sub Comissao_Vendedor_Agrupado()

        Try
            ' Any existing commission row for this order item ends the routine, so running it
            ' again for the same item adds no duplicates.
            If Busca_Count("TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & lbl_Cod.Text & " AND " &
                                                   "CD_ITEM_PEDIDO = " & ed_Item.Text) > 0 Then
                Exit Sub
            End If

            Dim X_Aux As String
            Dim X_Aux_2 As Long = 0

            ' The material's subgroup is read up front. It selects the subgroup-specific
            ' commission rows further down.
            Dim X_Sub_Grupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Val(txt_Produto.Text), "", "")

            Dim Rst As New ADODB.Recordset
            Dim Rst_2 As New ADODB.Recordset

            Dim X_Sql As String = ""
            ' This is the salesperson registered on the customer, which may differ from the one
            ' typed on the order.
            Dim X_Cod_Vendedor As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

            ' The split applies only when the two salespeople differ and the company's
            ' X_DIVIDE_COMISSAO_VENDEDOR value evaluates as true.
            If X_Cod_Vendedor <> txt_Vendedor.Text Then
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_DIVIDE_COMISSAO_VENDEDOR", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                    Application.DoEvents()

                    ' The customer's salesperson is inserted as CD_ITEM 1 only when the code is
                    ' numeric. X_Aux_2 records whether that row was written.
                    If IsNumeric(X_Cod_Vendedor) Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                            "(    CD_PEDIDO,               CD_ITEM_PEDIDO,      CD_ITEM,    CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" &
                                            "VALUES                                      (" & lbl_Cod.Text & ", " & ed_Item.Text & ", 1,      " &
                                                                                            X_Cod_Vendedor & "," & Codigo_Usuario & "," & Codigo_Usuario & ")")

                        X_Aux_2 = 1
                    End If

                    ' & binds more loosely than +, so X_Aux_2 + 1 is computed first. It gives 2
                    ' after the customer's row and 1 without it, which keeps CD_ITEM sequential.
                    CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                        "(    CD_PEDIDO,               CD_ITEM_PEDIDO,          CD_ITEM,                      CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" &
                                        "VALUES                                      (" & lbl_Cod.Text & ", " & ed_Item.Text & ", " & X_Aux_2 + 1 & ", " &
                                                                                        Val(txt_Vendedor.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & ")")

                    frm_Principal.st_Status.Text = "Pronto."

                    ' Leaving here keeps the grouped commission rules below from adding more rows
                    ' to a split item.
                    Exit Sub
                End If
            End If

            ' X_Aux counts the salesperson's commission rows that are tied to a specific subgroup
            ' (CD_SUBGRUPO > 0).
            X_Aux = Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", String.Format("CD_VENDEDOR = {0} AND CD_SUBGRUPO > 0", Val(txt_Vendedor.Text)))

            If Not IsNumeric(X_Aux) Then X_Aux = 0

            'Existe Grupo e SubGrupos Para o Vendedor
            If Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & Val(txt_Vendedor.Text)) > 0 Then

                ' A client-side cursor makes ADO return the real RecordCount, which the branches
                ' below depend on.
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Comissão Agrupada - Vendedor"
                    Application.DoEvents()

                    If .State = 1 Then .Close()
                    ' The first attempt uses only the rows for this salesperson and the material's
                    ' subgroup.
                    X_Sql = String.Format("SELECT * " &
                                          "FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES " &
                                          "WHERE CD_VENDEDOR = {0} AND CD_SUBGRUPO = {1}", Val(txt_Vendedor.Text), X_Sub_Grupo)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_Sql)
                    X_Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' CD_ITEM numbering restarts at 1 for each item and rises by one for each
                        ' row copied.
                        X_Aux_2 = 1
                        '==============================================================================================================================================
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                        Application.DoEvents()
                        '==============================================================================================================================================
                        While Not .EOF
                            ' Replace turns a decimal comma into a dot for the SQL literal. For
                            ' example, 2,5 under a pt-BR culture is written as 2.5.
                            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                                "(    CD_PEDIDO,               CD_ITEM_PEDIDO,         CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" &
                                                "VALUES                                      (" & lbl_Cod.Text & ", " & ed_Item.Text & "," & X_Aux_2 & ", " & .Fields("CD_ENTIDADE").Value & "," & Codigo_Usuario & "," & Codigo_Usuario & ", " & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")

                            X_Aux_2 = X_Aux_2 + 1

                            .MoveNext()
                        End While
                    Else
                        ' The fallback to every row of the salesperson runs only when none of that
                        ' salesperson's rows has a subgroup. A salesperson with subgroup rows for
                        ' other subgroups only gets no commission rows for this item.
                        If CDbl(X_Aux) <= 0 Then
                            If .State = 1 Then .Close()
                            X_Sql = "SELECT * " & _
                                    "FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES " & _
                                    "WHERE CD_VENDEDOR = " & Val(txt_Vendedor.Text)

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_Sql)
                            X_Sql = String.Empty

                            If .RecordCount > 0 Then
                                X_Aux_2 = 1
                                '==============================================================================================================================================
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                                Application.DoEvents()
                                '==============================================================================================================================================
                                While Not .EOF
                                    CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                                                        "(    CD_PEDIDO,               CD_ITEM_PEDIDO,         CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" &
                                                        "VALUES                                      (" & lbl_Cod.Text & ", " & ed_Item.Text & "," & X_Aux_2 & ", " & .Fields("CD_ENTIDADE").Value & "," & Codigo_Usuario & "," & Codigo_Usuario & ", " & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")

                                    X_Aux_2 = X_Aux_2 + 1

                                    .MoveNext()
                                End While
                            End If
                        End If
                    End If

                    ' The recordset is closed only on this path. On an exception, Trata_Erros
                    ' takes over and the status text is not reset here.
                    .Close()
                    Rst = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the item may stay on the order and False after it has been removed for
    ''' breaking the minimum margin. An exception goes to Trata_Erros and the code falls past End
    ''' Try, so the result is the Boolean default, False.
    ''' </summary>
    Private Function Get_Margem_Minima() As Boolean

        Try

            ' With no numeric product code, no average cost, or an empty item grid there is
            ' nothing to check, so the sale is allowed.
            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Return True
            End If

            If dgv_Detalhamento.RowCount = 0 Then
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto usa Margem Mínima de Venda."
            Application.DoEvents()
            '*******************************************************************************************************************************************************************
            Dim X_Possui As Boolean = False
            ' The String initialised with 0 holds "0" until a configured margin is read. It is
            ' converted with CDbl when compared.
            Dim X_Margem As String = 0

            Dim Rst As New ADODB.Recordset
            Dim X_Sql As String
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Sql = "SELECT VL_MARGEM_MINIMA " & _
                        "FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS " & _
                        "WHERE CD_MATERIAL = " & txt_Produto.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_Sql)
                X_Sql = String.Empty

                ' A product margin counts as set only when it is greater than zero.
                If .RecordCount > 0 Then
                    X_Margem = .Fields("VL_MARGEM_MINIMA").Value

                    If CDbl(X_Margem) > 0 Then
                        X_Possui = True
                    End If
                End If

                .Close()
                Rst = Nothing
            End With
            '*******************************************************************************************************************************************************************
            '*******************************************************************************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
            Application.DoEvents()

            ' The subgroup margin is always looked up, even when the product has its own margin.
            Dim X_SubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Verificando se SubGrupo Produto usa Margem Mínima de Venda."
            Application.DoEvents()

            Dim X_Possui_SubGrupo As Boolean = False
            Dim X_Margem_SubGrupo As String = 0

            Dim Rst_2 As New ADODB.Recordset
            Dim X_Sql_2 As String
            With Rst_2
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Sql_2 = "SELECT VL_MARGEM_MINIMA " & _
                        "FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                        "WHERE CD_SUBGRUPO = " & X_SubGrupo

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_2, X_Sql_2)
                X_Sql_2 = String.Empty

                If .RecordCount > 0 Then
                    X_Margem_SubGrupo = .Fields("VL_MARGEM_MINIMA").Value

                    If CDbl(X_Margem_SubGrupo) > 0 Then
                        X_Possui_SubGrupo = True
                    End If
                End If

                .Close()
                Rst_2 = Nothing
            End With
            '*******************************************************************************************************************************************************************

            If X_Possui Then
                '*******************************************************************************************************************************************************************
                Dim X_CME As String = ""

                ' The product's own margin takes precedence. The subgroup branch below runs only
                ' when the product has no margin of its own.
                Dim Rst_3 As New ADODB.Recordset
                With Rst_3
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Taxes, commission and freight are summed from the saved item row. If the row
                    ' is not found, no comparison is made and the function returns True.
                    X_Sql = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS " & _
                            "FROM DBO.TBL_PEDIDOS_ITENS " & _
                            "WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND " & _
                                  "CD_ITEM = " & ed_Item.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_3, X_Sql)
                    X_Sql = String.Empty

                    If .RecordCount > 0 Then
                        X_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                        If Not IsNumeric(X_CME) Then X_CME = 0

                        ' Example: unit price 100, average cost 60 and deductions 25 give X_CME_2
                        ' = 15. With a minimum margin of 20, the check in the next branch fails.
                        Dim X_CME_2 As String = CDbl(txt_VlUnitario.Text) - CDbl(X_CME) - CDbl(.Fields("VL_DESCONTOS").Value)
                        Dim X_Margem_Item As String = CDbl(X_CME_2) / CDbl(txt_VlUnitario.Text) * 100

                        ' The margin is compared with the amount X_CME_2 itself. A missing or
                        ' non-numeric average cost counts as 0.
                        If CDbl(X_CME_2) < CDbl(X_Margem) Then
                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ' frm_Chamou is set to this form's name plus "_Valor_Margem"
                                ' before the authorization form opens. The result is read from
                                ' X_Autorizou_Credito after that call returns.
                                frm_Chamou = Name & "_Valor_Margem"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito Then
                                    .Close()
                                    frm_Principal.st_Status.Text = "Pronto."
                                    Return True
                                End If
                            End If

                            'Exclui o Item Adicionado
                            If IsNumeric(lbl_ID.Text) Then
                                ' The row is deleted only when lbl_ID holds a number. The line
                                ' counter is then lowered and the order's items are renumbered
                                ' through ReordenarCodigoItens.
                                CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                                'Operação para decrementar Linha_Atual
                                Linha_Atual = Linha_Atual - 1

                                ReordenarCodigoItens("TBL_PEDIDOS_ITENS", String.Format("CD_PEDIDO = {0}", lbl_Cod.Text))
                            End If

                            ' Totals, lbl_ID and the buttons are reset whether or not a row was
                            ' deleted, so the form is ready for a new item.
                            Carrega_Totais_Itens()

                            lbl_ID.Text = ""

                            Controla_Botoes(1)

                            If txt_Produto.Enabled Then txt_Produto.Focus()

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            ' False tells the caller that the item was rejected and removed.
                            Return False
                        End If
                    End If

                    .Close()
                    Rst_3 = Nothing
                End With
                '*******************************************************************************************************************************************************************
            ElseIf X_Possui_SubGrupo Then
                '*******************************************************************************************************************************************************************
                Dim X_CME As String = ""

                ' Same steps as the product branch, but the limit is the subgroup's
                ' VL_MARGEM_MINIMA.
                Dim Rst_3 As New ADODB.Recordset
                With Rst_3
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X_Sql = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS " & _
                            "FROM DBO.TBL_PEDIDOS_ITENS " & _
                            "WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND " & _
                                  "CD_ITEM = " & ed_Item.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_3, X_Sql)
                    X_Sql = String.Empty

                    If .RecordCount > 0 Then

                        X_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                        If Not IsNumeric(X_CME) Then X_CME = 0

                        Dim X_CME_2 As String = CDbl(txt_VlUnitario.Text) - CDbl(X_CME) - CDbl(.Fields("VL_DESCONTOS").Value)
                        Dim X_Margem_Item As String = CDbl(X_CME_2) / CDbl(txt_VlUnitario.Text) * 100

                        ' Same example with a subgroup margin of 10: X_CME_2 = 15 is not below 10,
                        ' so the item stays.
                        If CDbl(X_CME_2) < CDbl(X_Margem_SubGrupo) Then
                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Name & "_Valor_Margem"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito Then
                                    .Close()
                                    frm_Principal.st_Status.Text = "Pronto."
                                    Return True
                                End If
                            End If

                            'Exclui o Item Adicionado
                            If IsNumeric(lbl_ID.Text) Then
                                CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                                'Operação para decrementar Linha_Atual
                                Linha_Atual = Linha_Atual - 1

                                ReordenarCodigoItens("TBL_PEDIDOS_ITENS", String.Format("CD_PEDIDO = {0}", lbl_Cod.Text))
                            End If

                            Carrega_Totais_Itens()

                            lbl_ID.Text = ""

                            Controla_Botoes(1)

                            If txt_Produto.Enabled Then txt_Produto.Focus()

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Return False
                        End If
                    End If

                    .Close()
                    Rst_3 = Nothing
                End With
                '*******************************************************************************************************************************************************************
            End If

            ' Reached when no margin is configured, the item row is missing, the margin is met, or
            ' the sale was authorized.
            frm_Principal.st_Status.Text = "Pronto."

            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

End Class
