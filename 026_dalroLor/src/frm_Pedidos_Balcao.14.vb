' Turns the order whose code is shown in lbl_Cod into a production order, writing its header,
' produced items, consumption lines and, optionally, its stock movements inside one transaction.
' Control runs in a fixed sequence. First it checks for an existing order. Then it inserts the
' header, copies the order items as produced products, and expands each produced product through
' its technical sheet into consumption rows. When X_Finaliza_Ordem_Producao is set, it also closes
' the order, rolls consumption costs back onto the produced rows and calls the stock procedures.
' The whole run is tied together by the new order's identity, kept as a string in strRetId, and by
' the shared connection ConexaoBd.CnBanco, which every query and command uses.
Imports System.Text
Imports ADODB

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' Runs the full generation for the order in lbl_Cod. Every SQL statement is built by
    ''' concatenating form text and recordset values, so lbl_Cod, txt_Cliente, txt_Obra,
    ''' txt_Transportador and txt_DtEntrega must already hold values the database accepts. A bad
    ''' value raises an error, and the Catch block below then cancels the transaction.
    ''' </summary>
    Private Sub Gera_Ordem_Producao()
        Try
            ' Each status update is followed by DoEvents so the main form's status bar repaints
            ' while this long synchronous routine keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Pedido já gerou Ordem de Produção."
            System.Windows.Forms.Application.DoEvents()

            Dim Rst_OP As ADODB.Recordset = New ADODB.Recordset
            Dim strSQL As String
            Dim strRetId As String

            With Rst_OP
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used so that RecordCount returns the real row count,
                ' which the If checks below depend on.
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' Looks up any production order already linked to this order code. One production
                ' order per order is the rule this check enforces.
                strSQL = "SELECT CD_ENTRADA, CD_PEDIDO " &
                         "FROM DBO.TBL_ORDEM_PRODUCAO " &
                         "WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_OP, strSQL)

                strSQL = String.Empty

                ' When an order already exists, the method reports its CD_ENTRADA and returns
                ' before Loading_Inicia or any transaction is started, so nothing is written.
                If .RecordCount > 0 Then
                    MsgBox("Atenção! Ordem de Produção Já Gerada." & vbCrLf & "Código da Ordem de Produção: " & .Fields("CD_ENTRADA").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    .Close()
                    Rst_OP = Nothing
                    Exit Sub
                End If

                .Close()
                Rst_OP = Nothing
            End With

            Loading_Inicia(False)

            ' All inserts and updates from here until Transacao_Finalizar belong to one
            ' transaction. If it cannot be started, the method returns without a message of its
            ' own.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            System.Windows.Forms.Application.DoEvents()

            ' Inserts the header with CD_ORIGEM_DADOS 19 and CD_STATUS 1. Both DT_ENTREGA and
            ' DT_ENTRADA take the delivery date, sent as yyyy/MM/dd through CONVERT style 102, so
            ' the server does not depend on the client's date format. Obra and transportador fall
            ' back to SQL NULL when their text is not numeric. CLng on the client text throws for
            ' non-numeric input.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (    CD_USUARIO," &
                                      "             CD_USUARIOAT," &
                                      "           CD_EMPRESA," &
                                      "             CD_FILIAL," &
                                      "         CD_ORIGEM_DADOS," &
                                      " CD_STATUS," &
                                      " CD_CLIENTE," &
                                      "                  CD_OBRA," &
                                      "                                                            CD_PEDIDO," &
                                      "            DS_OBS," &
                                      "                                        DT_ENTREGA," &
                                      "                                                                          DT_ENTRADA," &
                                      "                                                                           DT_CADASTRO," &
                                      " DT_ATUALIZACAO," &
                                      " CD_TRANSPORTADOR)" &
                                      "VALUES                             (" & Codigo_Usuario & ", " &
                                                    Codigo_Usuario & ", " &
                                                    Codigo_Empresa & ", " &
                                                    Codigo_Filial & ", " &
                                      "19,              1," &
                                      "     " & CLng(txt_Cliente.Text) & ", " &
                                  IIf(IsNumeric(txt_Obra.Text), txt_Obra.Text, "NULL") & ", " &
                                                    lbl_Cod.Text & ", " &
                                      "'IMPORTADO PEDIDO NR. " & lbl_Cod.Text & "', " &
                                  "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                  "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                                  " GETDATE(), " &
                                  "  GETDATE(), " &
                                  " " & IIf(Not IsNumeric(txt_Transportador.Text), "NULL", txt_Transportador.Text) & ")")

            ' Reads back the identity generated by the header insert. Every later child row and
            ' stock call is keyed on this value.
            strRetId = Busca_Identity("TBL_ORDEM_PRODUCAO")

            ' If the returned identity is not numeric, all item, consumption, cost and stock work
            ' is skipped. Execution still falls through to Transacao_Finalizar and the success
            ' message.
            If IsNumeric(strRetId) Then
                Dim Rst_ItensPedidos As ADODB.Recordset = New ADODB.Recordset

                With Rst_ItensPedidos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' Source items come from the SEL_PEDIDOS_ITENS view, filtered by the same
                    ' order code used for the header.
                    strSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_ItensPedidos, strSQL)

                    strSQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Produced rows are numbered 1, 2, 3… in the view's row order. The number
                        ' is stored as CD_ITEM and is later referenced by the consumption rows as
                        ' CD_ITEM_PRODUZIDO.
                        Dim Ln As Long = 1

                        Do While Not .EOF
                            ' Each order item becomes a produced product, with the ordered
                            ' quantity written as both produced and requested quantity. CDbl then
                            ' Replace turns a culture-formatted number such as 2,5 into 2.5 for
                            ' SQL. Text fields have single quotes doubled, and a null lot or
                            ' warehouse becomes SQL NULL.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA," &
                                                      "                  CD_MATERIAL," &
                                                      "                         CD_ITEM," &
                                                      "         CD_LOTE," &
                                                      "                                                                           CD_USUARIO," &
                                                      "             CD_USUARIOAT," &
                                                      "             DS_MATERIAL," &
                                                      "                            DS_UNIDADE," &
                                                      "                          NR_QUANTIDADE_PRODUZIDA," &
                                                      "                                         NR_QUANTIDADE_SOLICITADA," &
                                                      "                                    DT_CADASTRO," &
                                                      " DT_ATUALIZACAO," &
                                                      " CD_ALMOXARIFADO)" &
                                                      "VALUES                                               (" & strRetId & ", " &
                                                          .Fields("CD_MATERIAL").Value & ", " &
                                                                  Ln & ", " &
                                                                  IIf(IsDBNull(.Fields("CD_LOTE").Value), "NULL", .Fields("CD_LOTE").Value) & ", " &
                                                                  Codigo_Usuario & ", " &
                                                                  Codigo_Usuario & ", " &
                                                          "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                          "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                  Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                                  Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                                  "GETDATE(), " &
                                                                  "  GETDATE(), " &
                                                                  IIf(IsDBNull(.Fields("CD_ALMOXARIFADO").Value), "NULL", .Fields("CD_ALMOXARIFADO").Value) & " )")

                            Ln += 1

                            .MoveNext()
                        Loop
                    Else
                        ' An order with no items rolls back the transaction, which discards the
                        ' header already inserted. It also ends the loading state before warning
                        ' the user.
                        .Close()
                        Rst_ItensPedidos = Nothing
                        Transacao_Cancelar(Me)
                        Loading_Fim(False)
                        MsgBox("Atenção! Pedido sem Itens para Gerar Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    .Close()
                    Rst_ItensPedidos = Nothing
                End With
                ' ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                ' ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                ' ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                Dim Produto_Produzido As String
                ' These three strings carry the current produced row's material, quantity and item
                ' number into the technical-sheet loop. The quantity is converted to a number
                ' implicitly when it is multiplied below.
                Dim Produto_Produzido_Qtde As String
                Dim Produto_Produzido_Item As String

                Produto_Produzido = ""
                Produto_Produzido_Qtde = ""
                Produto_Produzido_Item = ""

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Produto_Produzido As ADODB.Recordset = New ADODB.Recordset

                With Rst_Produto_Produzido
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' Re-reads the produced rows just inserted for this order, inside the same
                    ' transaction, so the technical sheet expansion works from the stored CD_ITEM
                    ' numbers.
                    strSQL = "SELECT CD_MATERIAL," &
                             " CD_ITEM," &
                             " NR_QUANTIDADE_PRODUZIDA" &
                             " FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO" &
                             " WHERE CD_ENTRADA = " & strRetId
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Produto_Produzido, strSQL)

                    strSQL = String.Empty

                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            Produto_Produzido = Rst_Produto_Produzido.Fields("CD_MATERIAL").Value
                            Produto_Produzido_Qtde = Rst_Produto_Produzido.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                            Produto_Produzido_Item = Rst_Produto_Produzido.Fields("CD_ITEM").Value

                            ' A produced row whose material code is not numeric gets no
                            ' technical-sheet lookup and therefore no consumption rows.
                            If IsNumeric(Produto_Produzido) Then
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                System.Windows.Forms.Application.DoEvents()

                                Dim Rst_FichaTecnica As ADODB.Recordset = New ADODB.Recordset

                                With Rst_FichaTecnica
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                                    ' Loads the components of the produced material from the
                                    ' technical sheet. A material without a sheet produces no
                                    ' consumption rows and is skipped silently.
                                    strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Produto_Produzido
                                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_FichaTecnica, strSQL)

                                    strSQL = String.Empty

                                    If .RecordCount > 0 Then
                                        .MoveFirst()

                                        ' Consumption numbering continues across produced items.
                                        ' It starts one past the value Busca_Count reports for
                                        ' this order's consumption rows. For example, if the first
                                        ' produced item inserted 3 components and Busca_Count
                                        ' reports 3, the next item's components are numbered 4, 5
                                        ' and so on.
                                        Dim Ln As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & strRetId) + 1

                                        Do While Not .EOF
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & Rst_FichaTecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            System.Windows.Forms.Application.DoEvents()

                                            ' The component's average cost for the current branch
                                            ' is fetched once per component and converted to
                                            ' dot-decimal text for the insert.
                                            Dim Svl_CustoMedio As String = Replace(Busca_CustoMedio(Rst_FichaTecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")

                                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & Rst_FichaTecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Stores the component both as specified per unit and
                                            ' as scaled to the produced quantity. For example,
                                            ' with sheet quantity 0,5, sheet cost 2 and produced
                                            ' quantity 10, the row gets NR_QUANTIDADE_FT 0.5,
                                            ' VL_CUSTO_TOTAL_QUANTIDADE_FT 2,
                                            ' NR_QUANTIDADE_APONTADA 5 and
                                            ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA 20.
                                            ' CD_ITEM_PRODUZIDO ties the row to its produced item.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA," &
                                                                      "                  CD_MATERIAL," &
                                                                      "                                       CD_ITEM," &
                                                                      "         CD_ITEM_PRODUZIDO," &
                                                                      "         CD_USUARIO," &
                                                                      "             CD_USUARIOAT," &
                                                                      "             DS_MATERIAL," &
                                                                      "                                          DS_UNIDADE," &
                                                                      "                          VL_CUSTO_MEDIO," &
                                                                      "        NR_QUANTIDADE_FT," &
                                                                      "                                                VL_CUSTO_TOTAL_QUANTIDADE_FT," &
                                                                      "                               NR_QUANTIDADE_APONTADA," &
                                                                      "                                                                   VL_CUSTO_TOTAL_QUANTIDADE_APONTADA," &
                                                                      " CD_ALMOXARIFADO)" &
                                                                      "VALUES                                     (" & strRetId & ", " &
                                                                                    Rst_FichaTecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                                                    Ln & ", " &
                                                                                    Produto_Produzido_Item & ", " &
                                                                                    Codigo_Usuario & ", " &
                                                                                    Codigo_Usuario & ", " &
                                                      "'" & Replace(Rst_FichaTecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                                      "'" & Replace(Rst_FichaTecnica.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                                    Svl_CustoMedio & ", " &
                                                                                    Replace(CDbl(Rst_FichaTecnica.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                                                    Replace(CDbl(Rst_FichaTecnica.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                                                                    Replace(CDbl(Rst_FichaTecnica.Fields("NR_QUANTIDADE").Value * Produto_Produzido_Qtde), ",", ".") & ", " &
                                                                                    Replace(CDbl(Rst_FichaTecnica.Fields("VL_CUSTO").Value * Produto_Produzido_Qtde), ",", ".") & " , " &
                                                                                    IIf(IsDBNull(Rst_FichaTecnica.Fields("CD_ALMOXARIFADO").Value), "NULL", Rst_FichaTecnica.Fields("CD_ALMOXARIFADO").Value) & " )")

                                            Ln += 1

                                            .MoveNext()
                                        Loop
                                    End If

                                    .Close()
                                    Rst_FichaTecnica = Nothing
                                End With
                            End If
                            ' The inner With block has ended, so this MoveNext advances the
                            ' produced-product recordset, not the technical sheet.
                            .MoveNext()
                        Loop
                    Else
                        ' With no produced rows, the holders are reset to empty. The later
                        ' Busca_Count check then warns that nothing was consumed.
                        Produto_Produzido = ""
                        Produto_Produzido_Qtde = ""
                        Produto_Produzido_Item = ""
                    End If

                    .Close()
                    Rst_Produto_Produzido = Nothing
                End With

                ' Only when this setting is on is the order closed (CD_STATUS 2), costed and
                ' posted to stock. Otherwise it stays at status 1 with only its rows written.
                If X_Finaliza_Ordem_Producao Then
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 2 WHERE CD_ENTRADA = " & strRetId)

                    Dim Rst_Produto_Produzido_Custo As ADODB.Recordset = New ADODB.Recordset

                    With Rst_Produto_Produzido_Custo
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        ' Aggregates consumption per produced item. ISNULL makes an item with null
                        ' totals come back as zero rather than NULL.
                        strSQL = "SELECT CD_ITEM_PRODUZIDO, ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA),0) AS VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, ISNULL(SUM(NR_QUANTIDADE_APONTADA),0) AS NR_QUANTIDADE_APONTADA FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & strRetId & ") GROUP BY CD_ITEM_PRODUZIDO"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Produto_Produzido_Custo, strSQL)

                        strSQL = String.Empty

                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Produção."
                                System.Windows.Forms.Application.DoEvents()

                                ' Writes the total consumption cost and a unit cost per consumed
                                ' quantity, guarding against a zero quantity. For example, a total
                                ' of 20 over 5 consumed units gives 4. If the quantity is 0, the
                                ' unit cost is 0.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_TOTAL_CUSTO_CONSUMO = " & Replace(CDbl(Rst_Produto_Produzido_Custo.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") &
                                                                                                                                        ", VL_UNITARIO_CUSTO_CONSUMO = " & Replace(If(CDbl(Rst_Produto_Produzido_Custo.Fields("NR_QUANTIDADE_APONTADA").Value) <> 0, CDbl(Rst_Produto_Produzido_Custo.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value) / CDbl(Rst_Produto_Produzido_Custo.Fields("NR_QUANTIDADE_APONTADA").Value), 0.0), ",", ".") &
                                                                                                                                        " WHERE CD_ENTRADA = " & strRetId &
                                                                                                                                        " AND CD_ITEM = " & Rst_Produto_Produzido_Custo.Fields("CD_ITEM_PRODUZIDO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Unitário Produção."
                                System.Windows.Forms.Application.DoEvents()

                                ' Overwrites the unit cost just written. It is now the total
                                ' divided by the produced row's own NR_QUANTIDADE_PRODUZIDA,
                                ' computed by the server. With total 20 and produced quantity 10,
                                ' the stored value becomes 2, replacing the 4 written above.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_UNITARIO_CUSTO_CONSUMO = " & Replace(CDbl(Rst_Produto_Produzido_Custo.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") & " / " & "NR_QUANTIDADE_PRODUZIDA" &
                                                            " WHERE CD_ENTRADA = " & strRetId &
                                                            " AND CD_ITEM = " & Rst_Produto_Produzido_Custo.Fields("CD_ITEM_PRODUZIDO").Value)

                                .MoveNext()
                            Loop
                        End If

                        .Close()
                        Rst_Produto_Produzido_Custo = Nothing
                    End With

                    ' ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    ' ------------------ ATUALIZACAO DE ESTOQUE ------------------
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Produto Produzido."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Produto_Produzido_Estq As ADODB.Recordset = New ADODB.Recordset

                    With Rst_Produto_Produzido_Estq
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        ' The movement date is DT_FINALIZACAO only when the branch's configuration
                        ' flag equals 1. Because of the LEFT JOIN and COALESCE, a company and
                        ' branch with no configuration row falls back to DT_ENTRADA.
                        Dim estoqueSQL As StringBuilder = New StringBuilder()
                        estoqueSQL.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                        estoqueSQL.Append("       (CASE ")
                        estoqueSQL.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                        estoqueSQL.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                        estoqueSQL.Append("       END) AS DT_ENTRADA, ")
                        estoqueSQL.Append("       OP_PRODUTO_PRODUZIDO.CD_MATERIAL, OP_PRODUTO_PRODUZIDO.CD_ID, OP_PRODUTO_PRODUZIDO.CD_LOTE ")
                        estoqueSQL.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                        estoqueSQL.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO OP_PRODUTO_PRODUZIDO ")
                        estoqueSQL.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = OP_PRODUTO_PRODUZIDO.CD_ENTRADA ")
                        estoqueSQL.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                        estoqueSQL.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                        estoqueSQL.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                        estoqueSQL.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", strRetId))

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Produto_Produzido_Estq, estoqueSQL.ToString())

                        If .RecordCount > 0 Then
                            ' Calls PROCEDURE_CALCULA_ESTOQUE once per produced row. It passes
                            ' company, the code 4, order, row id, the date as yyMMdd text, branch
                            ' and material, and the rows are handled in the order the query
                            ' returns them.
                            Do While Not .EOF
                                ' Processo procedure para o cálculo de estoque
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 4," & .Fields("CD_ENTRADA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                                ' Lot stock is recalculated only for produced rows that carry a
                                ' numeric lot code. Consumption rows never trigger this call.
                                If IsNumeric(.Fields("CD_LOTE").Value) Then
                                    ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                                End If

                                .MoveNext()
                            Loop
                        End If

                        .Close()
                        Rst_Produto_Produzido_Estq = Nothing
                    End With

                    ' ------------------ ATUALIZACAO DE ESTOQUE ------------------
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Consumo."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Produto_Consumo_Estq As ADODB.Recordset = New ADODB.Recordset

                    With Rst_Produto_Consumo_Estq
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClientBatch

                        ' Uses the same date rule as the produced-product query, but joins the
                        ' consumption rows of this order instead.
                        Dim estoqueSQL2 As StringBuilder = New StringBuilder()
                        estoqueSQL2.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                        estoqueSQL2.Append("       (CASE ")
                        estoqueSQL2.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                        estoqueSQL2.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                        estoqueSQL2.Append("       END) AS DT_ENTRADA, ")
                        estoqueSQL2.Append("       ORDEM_PRODUCAO_CONSUMO.CD_ID, ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL ")
                        estoqueSQL2.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                        estoqueSQL2.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_CONSUMO ORDEM_PRODUCAO_CONSUMO ")
                        estoqueSQL2.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA ")
                        estoqueSQL2.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                        estoqueSQL2.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                        estoqueSQL2.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                        estoqueSQL2.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", strRetId))

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Produto_Consumo_Estq, estoqueSQL2.ToString())

                        If .RecordCount > 0 Then
                            ' Posts each consumption row through the same procedure with the code
                            ' 46 in place of 4, passing the same argument order.
                            Do While Not .EOF
                                ' Processo procedure para o cálculo de estoque
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 46," & .Fields("CD_ENTRADA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                                .MoveNext()
                            Loop
                        End If

                        .Close()
                        Rst_Produto_Consumo_Estq = Nothing
                    End With
                End If

                ' An order that ends up without consumption rows is still committed. The user only
                ' gets a warning, unlike the empty-order case, which rolls back.
                If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & strRetId) <= 0 Then
                    MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            ' Commits everything written since Transacao_Iniciar. If this fails, the method
            ' returns before the loading state ends and before any message is shown.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Loading_Fim(False)

            ' The header note is cleared after the commit when the configuration says not to
            ' export it. This update therefore runs on its own, outside the transaction.
            If IsNumeric(strRetId) AndAlso Not X_Exportar_OBS_Ordem_Producao Then
                frm_Principal.st_Status.Text = "Aguarde... Limpando Observações de Acordo com a Configuração"
                System.Windows.Forms.Application.DoEvents()

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET DS_OBS = NULL WHERE CD_ENTRADA = " & strRetId)
            End If

            MsgBox("Ordem de Produção Gerado com Sucesso." & vbCrLf & "Código da Ordem de Produção: " & strRetId, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado takes the new order's identity so the production order form can
            ' find it. The > 0 comparison relies on implicit conversion of the stored value.
            Codigo_Pesquisado = strRetId

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"

                ' Disposes any live instance of the production order form before CentraMDIFilho is
                ' given frm_Ordem_Producao and frm_Principal. frm_Nome is set to CHAMOU_CADASTRO
                ' just before this call.
                If Not frm_Ordem_Producao.IsDisposed Then frm_Ordem_Producao.Dispose()
                CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)
            End If

        Catch ex As System.Exception
            ' The rollback sits in its own empty Try so that a failing cancel, for example when no
            ' transaction was started yet, cannot hide the original exception.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try

            ' The error text is extended with this method's name before it is passed to
            ' Trata_Erros along with the form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
