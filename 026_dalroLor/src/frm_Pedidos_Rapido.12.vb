' Turns the sales order shown on the form into a production order. It refuses if a production
' order already exists for that sales order and can check stock of the consumed materials first.
' Then, inside one transaction, it inserts the header, one produced-product row per order item
' and, when the company's consumption flag is on, consumption rows built from each product's
' technical sheet. With X_Finaliza_Ordem_Producao set it also rolls consumption costs into the
' produced rows and runs the stock procedures. After commit it may clear the header observation,
' reports the new code and opens frm_Ordem_Producao on it.
Imports System.Text
Imports ADODB

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Rotina para Gerar Ordem de Produção"
    ''' <summary>
    ''' Every database step goes through ConexaoBd.CnBanco, and every stage first writes a message
    ''' to frm_Principal's status bar. Any exception lands in the Catch, which tries to cancel the
    ''' transaction and then hands the message to Trata_Erros. Early exits before Transacao_Iniciar
    ''' write nothing. Later exits either cancel or commit explicitly.
    ''' </summary>
    Private Sub Gera_Ordem_Producao()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Pedido já gerou Ordem de Produção."
            ' DoEvents lets the status text repaint before the blocking database call that
            ' follows.
            System.Windows.Forms.Application.DoEvents()

            Dim rst As New ADODB.Recordset
            Dim Ssql As String

            With rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set so that RecordCount returns the real row count.
                ' Every RecordCount > 0 test in this method depends on that.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' lbl_Cod.Text is concatenated as a bare numeric literal, so it must hold the numeric
            ' code of a saved order.
            Ssql = "SELECT CD_ENTRADA, CD_PEDIDO FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_PEDIDO = " & lbl_Cod.Text
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Ssql)
            Ssql = String.Empty

            ' Acts as a duplicate guard: if the order already has any production order, the user
            ' is shown that order's CD_ENTRADA and nothing else happens.
            If rst.RecordCount > 0 Then
                MsgBox("Atenção! Ordem de Produção Já Gerada." & vbNewLine & _
                       "Código da Ordem de Produção: " & rst.Fields("CD_ENTRADA").Value, vbInformation + vbOKOnly, My.Application.Info.Title)
                rst.Close()
                rst = Nothing
                Exit Sub
            End If

            rst.Close()
            rst = Nothing
            rst = Nothing


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
            System.Windows.Forms.Application.DoEvents()

            ' The company field comes back as text and is trimmed and compared with "True". Any
            ' other text, including an empty result, leaves consumption generation off.
            Dim Gera_Consumo As Boolean = IIf(Trim(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = "True", True, False)

            ' The stock check runs only when all three flags hold. If it fails, the method leaves
            ' before a transaction is opened, so nothing is written.
            If X_Finaliza_Ordem_Producao And X_Validar_Estoque_Consumo And Gera_Consumo Then

                If Not Me.Tem_Estoque_Produto_Consumo() Then
                    Exit Sub
                End If

            End If

            ' All inserts and updates up to Transacao_Finalizar happen inside this transaction. If
            ' it cannot be opened, the method stops here.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            System.Windows.Forms.Application.DoEvents()

            ' The header takes the literals 19 and 1 for CD_ORIGEM_DADOS and CD_STATUS. CLng on
            ' txt_Cliente throws on non-numeric text, which sends control to the Catch and
            ' cancels. A non-numeric obra or carrier becomes NULL. Both DT_ENTREGA and DT_ENTRADA
            ' are built from txt_DtEntrega in yyyy/MM/dd, which style 102 parses. DS_OBS is the
            ' user text with quotes doubled, then a space and the import tag. Example: "ok" on
            ' order 55 gives "ok IMPORTADO PEDIDO NR. 55", and an empty box gives "IMPORTADO
            ' PEDIDO NR. 55".
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                       "(    CD_USUARIO,             CD_USUARIOAT,           CD_EMPRESA,             CD_FILIAL,         CD_ORIGEM_DADOS, CD_STATUS, CD_CLIENTE,                  CD_OBRA,                                                           CD_PEDIDO,                DS_OBS,                                                                                                      DT_ENTREGA,                                                                          DT_ENTRADA,                                                                           DT_CADASTRO, DT_ATUALIZACAO, CD_TRANSPORTADOR)" &
                                       "VALUES                             " &
                                       "(" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", 19,              1,     " & CLng(txt_Cliente.Text) & ", " & IIf((IsNumeric(txt_Obra.Text)), txt_Obra.Text, "NULL") & "" &
                                       "," & lbl_Cod.Text & ", '" & IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & "IMPORTADO PEDIDO NR. " & lbl_Cod.Text & "', " &
                                       "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                       "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                       " GETDATE(), " &
                                       "  GETDATE(),  " & IIf(Not IsNumeric(txt_Transportador.Text), "NULL", txt_Transportador.Text) & ")")

            ' The new header's identity is read right after the insert on the same connection. It
            ' is kept as a string and later concatenated into every child statement.
            Dim Codigo_OP As String = Busca_Identity("TBL_ORDEM_PRODUCAO")

            Dim ObsItem As String = String.Empty
            Dim NomeItemPedido As String = String.Empty

            ' If the identity is not numeric, all child-row work is skipped and the bare header is
            ' still committed below.
            If IsNumeric(Codigo_OP) Then
                Dim rst_Produtos As New ADODB.Recordset

                With rst_Produtos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Ssql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Produtos, Ssql)
                Ssql = String.Empty

                If rst_Produtos.RecordCount > 0 Then
                    ' Cont_x numbers the produced items 1, 2, 3… in read order. Consumption rows
                    ' later point back to these numbers through CD_ITEM_PRODUZIDO, and the cost
                    ' roll-up matches on them.
                    Dim Cont_x As Long = 1

                    Do While Not rst_Produtos.EOF
                        ' ObsItem is declared outside the loop and is only assigned while the flag
                        ' is on. With the flag off it stays empty and the insert writes NULL.
                        ' Appending "" turns a DBNull observation into an empty string.
                        If X_Gravar_OBS_Item_Ordem_Producao Then
                            ObsItem = rst_Produtos.Fields("DS_OBS").Value & ""
                        End If

                        ' The product name is either the invoice description from the material
                        ' repository or the view's DS_MATERIAL, depending on this setting.
                        If Me._exibirNomeVendaProdutoNfe Then
                            NomeItemPedido = Me._repositorioMaterial.BuscarMaterial(rst_Produtos.Fields("CD_MATERIAL").Value).DescricaoNf
                        Else
                            NomeItemPedido = rst_Produtos.Fields("DS_MATERIAL").Value
                        End If

                        ' Produced and requested quantities are both the ordered quantity. CDbl
                        ' plus replacing "," with "." keeps the SQL decimal valid under a
                        ' comma-decimal culture, so 2,5 becomes 2.5. DBNull lot or warehouse
                        ' values become NULL.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                                   "(    CD_ENTRADA,                  CD_MATERIAL,                         CD_ITEM,         CD_LOTE,                                                                           CD_USUARIO,             CD_USUARIOAT,             DS_MATERIAL,                            DS_UNIDADE,                          NR_QUANTIDADE_PRODUZIDA,                                         NR_QUANTIDADE_SOLICITADA,                                    DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, CD_ALMOXARIFADO)" &
                                                   "VALUES                                               " &
                                                   "(" & Codigo_OP & ", " & rst_Produtos.Fields("CD_MATERIAL").Value & ", " & Cont_x & ", " & IIf(IsDBNull(rst_Produtos.Fields("CD_LOTE").Value), "NULL", rst_Produtos.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & Replace(NomeItemPedido, "'", "''") & "', '" & Replace(rst_Produtos.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " & Replace(CDbl(rst_Produtos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(rst_Produtos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", GETDATE(),   GETDATE(), " & IIf(Trim(ObsItem) <> "", "'" & Replace(ObsItem, "'", "''") & "'", "NULL") & ", " & IIf(IsDBNull(rst_Produtos.Fields("CD_ALMOXARIFADO").Value), "NULL", rst_Produtos.Fields("CD_ALMOXARIFADO").Value) & ")")

                        Cont_x += 1
                        rst_Produtos.MoveNext()
                    Loop
                Else
                    ' An order with no items cancels the transaction, which also undoes the header
                    ' insert, before the user is warned.
                    rst_Produtos.Close()
                    Transacao_Cancelar(Me)
                    MsgBox("Atenção! Pedido sem Itens para Gerar Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                rst_Produtos.Close()
                rst_Produtos = Nothing
                rst_Produtos = Nothing

                ' Everything from here to the consumption-count warning, including finalization,
                ' cost roll-up and stock recalculation, runs only when the company generates
                ' consumption automatically.
                If Gera_Consumo Then
                    Dim Produto As String = ""
                    Dim Quantidade As String = ""
                    Dim Item As String = ""
                    Dim Consumo As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                    System.Windows.Forms.Application.DoEvents()

                    Dim rst_Produzido As New ADODB.Recordset

                    With rst_Produzido
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Reads back the produced rows just inserted on the same connection, so it
                    ' sees them inside the open transaction.
                    Ssql = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Codigo_OP
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Produzido, Ssql)
                    Ssql = String.Empty

                    If rst_Produzido.RecordCount > 0 Then
                        Do While Not rst_Produzido.EOF
                            Produto = rst_Produzido.Fields("CD_MATERIAL").Value
                            Quantidade = rst_Produzido.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                            Item = rst_Produzido.Fields("CD_ITEM").Value
                            ' Only a numeric material code gets a technical-sheet lookup. Any
                            ' other row is skipped without adding consumption.
                            If IsNumeric(Produto) Then

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                System.Windows.Forms.Application.DoEvents()

                                Dim rst_FT As New ADODB.Recordset

                                With rst_FT
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With

                                ' Each technical-sheet row for the produced material is one
                                ' component, and each one becomes one consumption row.
                                Ssql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Produto
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_FT, Ssql)
                                Ssql = String.Empty

                                If rst_FT.RecordCount > 0 Then
                                    rst_FT.MoveFirst()

                                    ' Consumption CD_ITEM numbering continues across produced
                                    ' items because it starts from the current count plus one.
                                    ' Example: a first product with 3 components gets 1–3, and the
                                    ' next product starts at 4.
                                    Dim Contador As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Codigo_OP) + 1

                                    Do While Not rst_FT.EOF
                                        ' The per-unit consumption is the sheet quantity, or 1
                                        ' when that is not numeric. When a rule is present,
                                        ' Get_Regra_Consumo_Sem_Tabela replaces it, using the
                                        ' component, the rule text and the produced quantity.
                                        Consumo = IIf(IsNumeric(rst_FT.Fields("NR_QUANTIDADE").Value), rst_FT.Fields("NR_QUANTIDADE").Value, 1)
                                        If Not IsDBNull(rst_FT.Fields("DS_REGRA_TABELA").Value) Then

                                            Consumo = Get_Regra_Consumo_Sem_Tabela(rst_FT.Fields("CD_MATERIAL_FICHA_TECNICA").Value, _
                                                              rst_FT.Fields("DS_REGRA_TABELA").Value, _
                                                              Quantidade)

                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & rst_FT.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        System.Windows.Forms.Application.DoEvents()

                                        ' The average cost is fetched per component for the
                                        ' current branch, with its decimal comma swapped for a dot
                                        ' for SQL.
                                        Dim CustoMedio As String = Replace(Busca_CustoMedio(rst_FT.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")
                                        Dim Almoxarifado As String = ""

                                        ' The warehouse is only carried over when warehouse
                                        ' control is on and the sheet row has one. Otherwise the
                                        ' insert writes NULL.
                                        If X_Usa_Controle_Almoxarifado Then
                                            If Not IsDBNull(rst_FT.Fields("CD_ALMOXARIFADO").Value) Then
                                                Almoxarifado = rst_FT.Fields("CD_ALMOXARIFADO").Value
                                            End If
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & rst_FT.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        System.Windows.Forms.Application.DoEvents()

                                        ' NR_QUANTIDADE_FT is the per-unit consumption and
                                        ' VL_CUSTO_TOTAL_QUANTIDADE_FT is the sheet's VL_CUSTO.
                                        ' The apontada quantity is consumption × produced
                                        ' quantity, and its cost is VL_CUSTO × that product.
                                        ' Example: consumption 0.5, quantity 10 and VL_CUSTO 4
                                        ' give 5 units costing 20. Item links the row to its
                                        ' produced item.
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                                                    "(    CD_ENTRADA,                  CD_MATERIAL,                                       CD_ITEM,         CD_ITEM_PRODUZIDO,         CD_USUARIO,             CD_USUARIOAT,             DS_MATERIAL,                                          DS_UNIDADE,                          VL_CUSTO_MEDIO,        NR_QUANTIDADE_FT,                                  VL_CUSTO_TOTAL_QUANTIDADE_FT,                               NR_QUANTIDADE_APONTADA,                                                     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, CD_ALMOXARIFADO)" &
                                                                    "VALUES                                     " &
                                                                    "(" & Codigo_OP & ", " & rst_FT.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " & Contador & ", " & Item & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & Replace(rst_FT.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', '" & Replace(rst_FT.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " & CustoMedio & ", " & Replace(CDbl(Consumo), ",", ".") & ", " & Replace(CDbl(rst_FT.Fields("VL_CUSTO").Value), ",", ".") & ", " & Replace(Consumo * Quantidade, ",", ".") & ", " & Replace(CDbl(rst_FT.Fields("VL_CUSTO").Value * (Consumo * Quantidade)), ",", ".") & ", " & IIf(Trim(Almoxarifado) = "", "NULL", rst_FT.Fields("CD_ALMOXARIFADO").Value) & " )")

                                        Contador += 1
                                        rst_FT.MoveNext()
                                    Loop
                                End If

                                ' The sheet recordset is closed whether or not it returned rows.
                                rst_FT.Close()
                                rst_FT = Nothing
                                rst_FT = Nothing
                            End If

                            rst_Produzido.MoveNext()
                        Loop
                    Else
                        Produto = ""
                        Quantidade = ""
                        Item = ""
                    End If

                    rst_Produzido.Close()
                    rst_Produzido = Nothing
                    rst_Produzido = Nothing

                    ' Finalization applies only when the flag is set: it marks the header status,
                    ' rolls up costs and moves stock.
                    If X_Finaliza_Ordem_Producao Then

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 2 WHERE CD_ENTRADA = " & Codigo_OP)

                        Dim rst_Custo_Produto_Produzido As New ADODB.Recordset

                        With rst_Custo_Produto_Produzido
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' Sums apontada cost and quantity per produced item. ISNULL turns an empty
                        ' sum into 0.
                        Ssql = "SELECT CD_ITEM_PRODUZIDO, ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA),0) AS VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, ISNULL(SUM(NR_QUANTIDADE_APONTADA),0) AS NR_QUANTIDADE_APONTADA FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Codigo_OP & ") GROUP BY CD_ITEM_PRODUZIDO"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Custo_Produto_Produzido, Ssql)
                        Ssql = String.Empty

                        If rst_Custo_Produto_Produzido.RecordCount > 0 Then
                            Do While Not rst_Custo_Produto_Produzido.EOF
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Produção."
                                System.Windows.Forms.Application.DoEvents()

                                ' Stores the total consumption cost. It also stores a unit cost as
                                ' total divided by summed apontada quantity, or 0 when that
                                ' quantity is 0.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_TOTAL_CUSTO_CONSUMO = " & Replace(CDbl(rst_Custo_Produto_Produzido.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") & ", VL_UNITARIO_CUSTO_CONSUMO = " & Replace(If(CDbl(rst_Custo_Produto_Produzido.Fields("NR_QUANTIDADE_APONTADA").Value) <> 0, CDbl(rst_Custo_Produto_Produzido.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value) / CDbl(rst_Custo_Produto_Produzido.Fields("NR_QUANTIDADE_APONTADA").Value), 0.0), ",", ".") & " WHERE CD_ENTRADA = " & Codigo_OP & " AND CD_ITEM = " & rst_Custo_Produto_Produzido.Fields("CD_ITEM_PRODUZIDO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Unitário Produção."
                                System.Windows.Forms.Application.DoEvents()

                                ' This second update runs last, so the stored unit cost ends up as
                                ' the total divided by the row's NR_QUANTIDADE_PRODUZIDA, computed
                                ' in SQL. Example: total 20 over 10 produced gives 2.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_UNITARIO_CUSTO_CONSUMO = " & Replace(CDbl(rst_Custo_Produto_Produzido.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") & " / NR_QUANTIDADE_PRODUZIDA WHERE CD_ENTRADA = " & Codigo_OP & " AND CD_ITEM = " & rst_Custo_Produto_Produzido.Fields("CD_ITEM_PRODUZIDO").Value)

                                rst_Custo_Produto_Produzido.MoveNext()
                            Loop
                        End If

                        rst_Custo_Produto_Produzido.Close()
                        rst_Custo_Produto_Produzido = Nothing
                        rst_Custo_Produto_Produzido = Nothing

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Produto Produzido."
                        System.Windows.Forms.Application.DoEvents()

                        Dim rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes As New ADODB.Recordset

                        With rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' The query picks, per produced row, the stock date: DT_FINALIZACAO when
                        ' the branch configuration flag is 1, otherwise DT_ENTRADA. The LEFT JOIN
                        ' with COALESCE falls back to DT_ENTRADA when the company and branch have
                        ' no configuration row.
                        Dim consultaSqlProdutoProduzido As StringBuilder = New StringBuilder()

                        consultaSqlProdutoProduzido.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                        consultaSqlProdutoProduzido.Append("       (CASE ")
                        consultaSqlProdutoProduzido.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                        consultaSqlProdutoProduzido.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                        consultaSqlProdutoProduzido.Append("       END) AS DT_ENTRADA, ")
                        consultaSqlProdutoProduzido.Append("       OP_PRODUTO_PRODUZIDO.CD_MATERIAL, OP_PRODUTO_PRODUZIDO.CD_ID, OP_PRODUTO_PRODUZIDO.CD_LOTE ")
                        consultaSqlProdutoProduzido.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                        consultaSqlProdutoProduzido.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO OP_PRODUTO_PRODUZIDO ")
                        consultaSqlProdutoProduzido.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = OP_PRODUTO_PRODUZIDO.CD_ENTRADA ")
                        consultaSqlProdutoProduzido.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                        consultaSqlProdutoProduzido.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                        consultaSqlProdutoProduzido.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                        consultaSqlProdutoProduzido.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", Codigo_OP))

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes, consultaSqlProdutoProduzido.ToString())

                        If rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.RecordCount > 0 Then

                            Do While Not rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.EOF
                                ' Each produced row is passed to PROCEDURE_CALCULA_ESTOQUE with
                                ' company, the literal 4, the order, the row id, the date as
                                ' yyMMdd, the branch and the material. The consumption loop below
                                ' calls the same procedure with 46 instead.
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_EMPRESA").Value & ", 4," & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_ENTRADA").Value & ", " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_ID").Value & ", '" & Format(rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_FILIAL").Value & ", " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_MATERIAL").Value)

                                ' The lot stock procedure runs only for rows with a numeric lot,
                                ' so rows without a lot are skipped.
                                If IsNumeric(rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_LOTE").Value) Then
                                    ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_LOTE").Value & ", " & rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Fields("CD_MATERIAL").Value)
                                End If

                                rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.MoveNext()
                            Loop

                        End If

                        rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes.Close()
                        rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes = Nothing
                        rst_Movimentar_Estoque_Produto_Produzido_Todos_Lotes = Nothing

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Consumo."
                        System.Windows.Forms.Application.DoEvents()

                        Dim rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes As New ADODB.Recordset

                        With rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' This query is built the same way as the produced-product query but over
                        ' consumption rows. It selects no lot, and only the general stock
                        ' procedure runs for these rows.
                        Dim consultaSqlProdutoConsumido As StringBuilder = New StringBuilder()

                        consultaSqlProdutoConsumido.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                        consultaSqlProdutoConsumido.Append("       (CASE ")
                        consultaSqlProdutoConsumido.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                        consultaSqlProdutoConsumido.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                        consultaSqlProdutoConsumido.Append("       END) AS DT_ENTRADA, ")
                        consultaSqlProdutoConsumido.Append("       ORDEM_PRODUCAO_CONSUMO.CD_ID, ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL ")
                        consultaSqlProdutoConsumido.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                        consultaSqlProdutoConsumido.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_CONSUMO ORDEM_PRODUCAO_CONSUMO ")
                        consultaSqlProdutoConsumido.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA ")
                        consultaSqlProdutoConsumido.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                        consultaSqlProdutoConsumido.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                        consultaSqlProdutoConsumido.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                        consultaSqlProdutoConsumido.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", Codigo_OP))

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes, consultaSqlProdutoConsumido.ToString())

                        If rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.RecordCount > 0 Then

                            Do While Not rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.EOF
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("CD_EMPRESA").Value & ", 46," & rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("CD_ENTRADA").Value & ", " & rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("CD_ID").Value & ", '" & Format(rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("CD_FILIAL").Value & ", " & rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Fields("CD_MATERIAL").Value)

                                rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.MoveNext()
                            Loop

                        End If

                        rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes.Close()
                        rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes = Nothing
                        rst_Movimentar_Estoque_Produto_Consumo_Todos_Lotes = Nothing

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos de Consumo."
                    System.Windows.Forms.Application.DoEvents()

                    ' Only a warning: an order with no consumption rows is still committed.
                    If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Codigo_OP) <= 0 Then
                        MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If
            End If

            ' Commits everything written since Transacao_Iniciar. If the commit fails, the success
            ' message and navigation are skipped.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            If IsNumeric(Codigo_OP) Then
                ' The header observation is cleared after the commit, so this update runs outside
                ' the transaction.
                If Not X_Exportar_OBS_Ordem_Producao Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Observações de Acordo com a Configuração"
                    System.Windows.Forms.Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET DS_OBS = NULL WHERE CD_ENTRADA = " & Codigo_OP)
                End If
            End If

            MsgBox("Ordem de Produção Gerado com Sucesso." & vbNewLine & _
                   "Código da Ordem de Produção: " & Codigo_OP, vbInformation + vbOKOnly, My.Application.Info.Title)

            ' The string code is assigned to Codigo_Pesquisado, and only a positive value opens
            ' the production order screen.
            Codigo_Pesquisado = Codigo_OP

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"

                ' An existing instance of frm_Ordem_Producao is disposed first, so CentraMDIFilho
                ' shows a new instance of the form.
                If Not frm_Ordem_Producao.IsDisposed Then
                    frm_Ordem_Producao.Dispose()
                End If

                Call CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)
            End If
        Catch ex As Exception
            ' Cancelling is wrapped in its own Try, so a failure while rolling back cannot replace
            ' the original exception passed to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
