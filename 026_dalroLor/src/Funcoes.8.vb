' Checks whether a requested quantity of a material can be taken from stock for a branch and the
' current company, returning True when it can. It reads two configuration flags, then, unless the
' CME's X_ESTOQUE turns stock off, runs up to three checks in order: per lot, per warehouse, and a
' total-stock check used only when neither of those applies. Each check compares kardex stock with
' the request and, when both flags are set, with the request plus open-order quantities. A failure
' either shows a message or, in silent mode, appends to the shared txt_DescCampo and inserts a
' TMP_VALIDACAO_ESTOQUE row for the current user.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities

Partial Public Module Funcoes

    ''' <summary>
    ''' Nr_Quantidade, Cod_Lote and Cod_Almoxarifado arrive as strings and are used both in
    ''' arithmetic and pasted into SQL text. X_Exibir_MSG chooses between message boxes (True) and
    ''' silent collection for a later report (False). A positive codigoPedido is left out of the
    ''' open-order sums. atualizarLotes forces the lot check even when lots are picked
    ''' automatically. The result starts True, and a failing check sets it to False without stopping
    ''' the later checks, so one call can record both a lot failure and a warehouse failure.
    ''' </summary>
    Public Function Verifica_Estoque_Material(Cd_CME As Long, Cd_Material As Long, Cd_Filial As Long, Nr_Quantidade As String, Cod_Lote As String, Cod_Almoxarifado As String, X_Exibir_MSG As Boolean, Optional validaDiferenca As Boolean = False, Optional codigoPedido As Integer = 0, Optional atualizarLotes As Boolean = False) As Boolean
        ' Declared outside the Try so the Finally block can pass it to Fechar_Recordset on every
        ' exit path, including exceptions raised before the recordset is created.
        Dim Rst_Pesq As ADODB.Recordset = Nothing
        Try
            ' A non-numeric lot, such as an empty string, is treated as lot 0. Lot 0 skips the lot
            ' check, and the normalisation lets the CInt conversions further down succeed.
            If Not IsNumeric(Cod_Lote) Then
                Cod_Lote = "0"
            End If

            ' The warehouse gets the same treatment: anything non-numeric becomes 0, which means
            ' no warehouse check.
            If Not IsNumeric(Cod_Almoxarifado) Then
                Cod_Almoxarifado = "0"
            End If

            ' Both flags stay False when the configuration tables return no rows. Every comparison
            ' below combines them with And, so open-order quantities count only when both end up
            ' True.
            Dim X_SubtrairPedidosEmAberto As Boolean = False
            Dim X_SubtrairOrcamentosEmAberto As Boolean = False
            ' The new DataSet is replaced at once by the one returned from
            ' Get_Configuracoes_Pedidos, and only the first row of its first table is read.
            Dim Rst_Parametros_Pedidos As New DataSet
            Rst_Parametros_Pedidos = Get_Configuracoes_Pedidos()
            If Rst_Parametros_Pedidos.Tables.Count > 0 Then
                If Rst_Parametros_Pedidos.Tables(0).Rows.Count > 0 Then
                    ' CBool converts the column's text, such as "True" or "1". A value it cannot
                    ' convert raises an exception, which lands in the general Catch and makes the
                    ' function return False.
                    X_SubtrairPedidosEmAberto = CBool(Rst_Parametros_Pedidos.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").ToString)
                End If
            End If

            ' The quotation configuration supplies the second flag and is read the same way as the
            ' order configuration above.
            Dim Rst_Parameto_Orcamentos As New DataSet
            Rst_Parameto_Orcamentos = Get_Configuracoes_Orcamentos()
            If Rst_Parameto_Orcamentos.Tables.Count > 0 Then
                If Rst_Parameto_Orcamentos.Tables(0).Rows.Count > 0 Then
                    X_SubtrairOrcamentosEmAberto = CBool(Rst_Parameto_Orcamentos.Tables(0).Rows(0)("X_VALIDAR_ESTOQUE_GERAR_PEDIDO").ToString)
                End If
            End If

            'Variaveis do Procedimento
            Dim x_Strsql As String
            ' This is only ever set to False below, so at the end it tells whether any of the
            ' checks failed.
            Dim Retorno_Validacao As Boolean = True

            'Atribuicao de Variaveis

            'Processamento
            frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza Processa Estoque."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            Application.DoEvents()

            ' With a positive CME code, the X_ESTOQUE field of that TBL_CME row decides whether
            ' stock is checked at all. When it converts to False, the whole block below is skipped
            ' and the function returns True without querying stock.
            Dim X_Atualiza_Estoque As Boolean = False
            If Cd_CME > 0 Then
                X_Atualiza_Estoque = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "X_ESTOQUE", "TBL_CME", "CD_CME = " & Cd_CME, "", ""))
            Else
                ' A CME code of 0 or less always leads to a stock check.
                X_Atualiza_Estoque = True
            End If

            ' Every stock query, and also the final status reset and the clearing of
            ' Variaveis.frm_Chamou, happens inside this block.
            If X_Atualiza_Estoque Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Disponível."
                Application.DoEvents()

                'Abri o Recordset
                Rst_Pesq = New ADODB.Recordset
                x_Strsql = ""

                ' A client-side cursor makes RecordCount return the real row count. Each check
                ' relies on that count to tell a missing kardex row from a found one.
                Rst_Pesq.ActiveConnection = ConexaoBd.CnBanco
                Rst_Pesq.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Example: codigoPedido = 57 gives " AND CD_PEDIDO <> 57 ". This clause is
                ' appended to every open-order sum so the order being edited is not counted
                ' against itself. With 0 the clause stays empty and all open orders count.
                Dim clausulaCodigoPedidoAtual As String = ""


                If codigoPedido > 0 Then
                    clausulaCodigoPedidoAtual = String.Format(" AND CD_PEDIDO <> {0} ", codigoPedido)
                End If

                ' The lot check runs only for a positive lot code. Lot 0, including any value
                ' normalised above, skips it.
                If CInt(Cod_Lote) > 0 Then
                    ' When lots are picked automatically (the setting is not 0), the lot is
                    ' checked only if atualizarLotes is True. The total-stock check below also
                    ' requires lot <= 0. So a positive lot with automatic picking and warehouse
                    ' control off leads to no check at all and a True result.
                    If BuscarConfiguracaoFaturamentoBuscaLotesAutomaticamente() = 0 OrElse atualizarLotes Then
                        'Vamos procurar com os lotes foram informados.
                        If Rst_Pesq.State = 1 Then Rst_Pesq.Close()
                        ' Lot stock is the sum of entries minus the sum of exits for this
                        ' material, lot, branch and company. The grouping yields at most one row
                        ' per lot and material. The codes are concatenated straight into the SQL,
                        ' so they must already be numeric, which the normalisation above ensures
                        ' for the lot.
                        x_Strsql = "SELECT CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cd_Material & ") AND (CD_LOTE = " & Cod_Lote & ") AND (CD_FILIAL = " & Cd_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"
                        ' Abrir_RecordSet receives the current method name, as every call in this
                        ' function does, together with the recordset and the query to open.
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Pesq, x_Strsql)
                        'Zerar a Variável
                        x_Strsql = String.Empty

                        'Somatório da Quantidade dos Pedido em Aberto
                        Dim vSumPedidosAberto As String

                        ' Sums the quantity on open order items (not finalised, not lost, not
                        ' quotations) for this material and lot. Like the stock query, this sum
                        ' filters by the Cd_Filial argument.
                        vSumPedidosAberto = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & Cd_Material & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND CD_LOTE = " & Cod_Lote & clausulaCodigoPedidoAtual)
                        'Analisar o Retorno do Recordset
                        If Rst_Pesq.RecordCount > 0 Then

                            ' Calculo is late-bound: subtracting two numeric strings from the
                            ' field value converts them to numbers at run time. Example: stock 10,
                            ' request "4" and open orders "7" give 10 - 4 - 7 = -1, the shortfall
                            ' once other open orders are reserved.
                            Dim Calculo As Object = (Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value - Nr_Quantidade - vSumPedidosAberto)

                            ' This first test ignores other orders and fails whenever the lot
                            ' alone cannot cover the request, for example stock 3 against a
                            ' request of 4, whatever the flags say.
                            If CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(Nr_Quantidade) Then

                                ' Interactive mode shows the figures and the lot details in a
                                ' message box and writes nothing to the temporary table.
                                If X_Exibir_MSG = True Then
                                    MsgBox("Quantidade Solicitada Indisponível no Lote." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto _
                                           & vbNewLine & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                           & "LOTE: " & Rst_Pesq.Fields("CD_LOTE").Value & " - " & Rst_Pesq.Fields("DS_LOTE").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Else
                                    ' Silent mode appends one text block per failure to the shared
                                    ' txt_DescCampo, so callers validating many items can show
                                    ' every failure together. This function only appends to it and
                                    ' never clears it.
                                    txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                                    & "LOTE: " & Rst_Pesq.Fields("CD_LOTE").Value & " - " & Rst_Pesq.Fields("DS_LOTE").Value & vbNewLine _
                                                    & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                                    ' The row inserted below stores user, product, lot, available,
                                    ' requested, other-order quantity and difference, so failures
                                    ' can be listed later per Codigo_Usuario. Descriptions have
                                    ' single quotes doubled so they cannot end the SQL literal.
                                    ' Numbers pass through CDbl and then have a comma replaced by
                                    ' a dot, so 12,5 printed under a comma-decimal culture reaches
                                    ' SQL as 12.5.
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                    Application.DoEvents()

                                    'Gravamos Todos os Dados que não pode ser Encontrado
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                              & "    CD_USUARIO, " _
                                                              & "            CD_MATERIAL, " _
                                                              & "                           DS_MATERIAL, " _
                                                              & "                          CD_LOTE, " _
                                                              & "                          DS_LOTE, " _
                                                              & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                              & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                              & "                      NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                              & "                            VL_DIFERENCA) VALUES " _
                                                              & "                                     (" & Codigo_Usuario & ", " _
                                                              & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                              & Rst_Pesq.Fields("CD_LOTE").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_LOTE").Value & "", "'", "''") & "', " _
                                                              & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                              & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                              & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                              & Replace(CDbl(Calculo), ",", ".") & ")")
                                End If

                                ' This is reached after either the message or the insert, so the
                                ' result is False in both modes.
                                Retorno_Validacao = False

                            ElseIf (X_SubtrairPedidosEmAberto And X_SubtrairOrcamentosEmAberto) And Calculo < 0 Then

                                ' This branch is reached only when the lot covers the request on
                                ' its own, but with both flags set the request plus open orders
                                ' exceed it. With the numbers above, 10 >= 4 passes the first test
                                ' and Calculo = -1 fails here. With either flag off, the same item
                                ' passes.
                                If X_Exibir_MSG = True Then
                                    MsgBox("Quantidade Solicitada Indisponível no Lote." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto _
                                           & vbNewLine & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                           & "LOTE: " & Rst_Pesq.Fields("CD_LOTE").Value & " - " & Rst_Pesq.Fields("DS_LOTE").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Else
                                    ' This silent text also reports the other-order quantity and
                                    ' the negative difference that caused the failure.
                                    txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                                    & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine _
                                                    & "Quantidade Outros Pedidos: " & vSumPedidosAberto & "     Diferença: " & Calculo & vbNewLine

                                    ' The insert that follows matches the first lot failure, and
                                    ' VL_DIFERENCA again comes from Calculo.
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                    Application.DoEvents()

                                    'Gravamos Todos os Dados que não pode ser Encontrado
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                              & "    CD_USUARIO, " _
                                                              & "            CD_MATERIAL, " _
                                                              & "                           DS_MATERIAL, " _
                                                              & "                          CD_LOTE, " _
                                                              & "                          DS_LOTE, " _
                                                              & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                              & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                              & "                      NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                              & "                            VL_DIFERENCA) VALUES " _
                                                              & "                                     (" & Codigo_Usuario & ", " _
                                                              & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                              & Rst_Pesq.Fields("CD_LOTE").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_LOTE").Value & "", "'", "''") & "', " _
                                                              & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                              & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                              & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                              & Replace(CDbl(Calculo), ",", ".") & ")")
                                End If

                                ' A failure here also turns the final result False, even though
                                ' the lot stock alone was enough.
                                Retorno_Validacao = False

                            End If

                        Else
                            ' With no kardex row for the lot, stock is taken as 0 and this case
                            ' always fails, regardless of the flags.
                            Dim Calculo_Sem_Registro As Double

                            ' Example: request "5" with open orders "3" gives 0 - 5 - 3 = -8.
                            Calculo_Sem_Registro = (0 - Nr_Quantidade - vSumPedidosAberto)

                            ' Without a row there are no descriptions, so the message shows only
                            ' the material and lot codes that were passed in.
                            If X_Exibir_MSG = True Then
                                MsgBox("Não Existe Estoque para o Lote Solicitado." & vbNewLine & vbNewLine _
                                   & "Estoque Disponível: 0,00" & vbNewLine _
                                   & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine _
                                   & "PRODUTO: " & Cd_Material & vbNewLine _
                                   & "LOTE: " & Cod_Lote, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & Cd_Material & vbNewLine _
                                & "LOTE: " & Cod_Lote & vbNewLine _
                                & "Estoque Disponível: 0,00     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                                ' The inserted row uses 'NAO ENCONTRADO NO ESTOQUE' for both
                                ' descriptions and 0 as the available quantity, with the codes
                                ' taken from the arguments.
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                Application.DoEvents()

                                'Gravamos Todos os Dados que não pode ser Encontrado
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                          & "    CD_USUARIO, " _
                                                          & "            CD_MATERIAL, " _
                                                          & "     DS_MATERIAL, " _
                                                          & "                   CD_LOTE, " _
                                                          & "      DS_LOTE, " _
                                                          & "                   NR_QUANTIDADE_DISPONIVEL, " _
                                                          & "NR_QUANTIDADE_SOLICITADA, " _
                                                          & "                       NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                          & "                            VL_DIFERENCA) VALUES " _
                                                          & "                                     (" & Codigo_Usuario & ", " _
                                                          & Cd_Material & ", 'NAO ENCONTRADO NO ESTOQUE', " _
                                                          & Cod_Lote & ", 'NAO ENCONTRADO NO ESTOQUE', 0, " _
                                                          & "                   " & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                          & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                          & Replace(CDbl(Calculo_Sem_Registro), ",", ".") & ")")
                            End If

                            ' A lot with no stock row fails whether it was reported by message or
                            ' by insert.
                            Retorno_Validacao = False

                        End If

                    End If
                End If

                'Variaveis por Almoxarifado

                If Variaveis.X_Controle_por_Almoxarifado = 1 Then

                    ' This check runs only when warehouse control is on globally and a positive
                    ' warehouse code was given. It does not depend on the lot check above, so both
                    ' can run for one item and both can fail.
                    If CDbl(Cod_Almoxarifado) > 0 Then

                        ' ValidarEstoqueAlmoxarifadoLote receives the material, warehouse, lot,
                        ' quantity and False before the warehouse query runs. If it raises
                        ' EstoqueExcessao, the first Catch shows the message and returns False.
                        ValidarEstoqueAlmoxarifadoLote(Cd_Material, Cod_Almoxarifado, Cod_Lote, Nr_Quantidade, False)

                        'Abri o Recordset
                        If Rst_Pesq.State = 1 Then Rst_Pesq.Close()
                        ' Warehouse stock is entries minus exits from the warehouse kardex view
                        ' for this material, warehouse, branch and company. The lot is not part of
                        ' this filter.
                        x_Strsql = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & Cd_Material & ") AND (CD_ALMOXARIFADO = " & Cod_Almoxarifado & ") AND (CD_FILIAL = " & Cd_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Pesq, x_Strsql)
                        'Zerar a Variável
                        x_Strsql = String.Empty

                        'Somatório da Quantidade dos Pedido em Aberto
                        Dim vSumPedidosAberto As String

                        ' Here the open-order sum is filtered by warehouse instead of lot, and the
                        ' current order is still excluded through clausulaCodigoPedidoAtual.
                        vSumPedidosAberto = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & Cd_Material & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND CD_ALMOXARIFADO = " & Cod_Almoxarifado & clausulaCodigoPedidoAtual)
                        'Analisar o Retorno do Recordset
                        If Rst_Pesq.RecordCount > 0 Then

                            ' This is the same late-bound difference as in the lot check, computed
                            ' from the warehouse stock.
                            Dim Calculo As Object = (Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value - Nr_Quantidade - vSumPedidosAberto)

                            ' This fails whenever the warehouse alone cannot cover the request,
                            ' regardless of the flags.
                            If CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(Nr_Quantidade) Then

                                If X_Exibir_MSG = True Then
                                    MsgBox("Quantidade Solicitada Indisponível no Almoxarifado." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto _
                                       & vbNewLine & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                       & "ALMOXARIFADO: " & Rst_Pesq.Fields("CD_ALMOXARIFADO").Value & " - " & Rst_Pesq.Fields("DS_ALMOXARIFADO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Else
                                    ' Unlike the lot and total branches, this branch deletes the
                                    ' user's TMP_VALIDACAO_ESTOQUE rows for this material and
                                    ' warehouse before inserting. txt_DescCampo keeps its accumulated
                                    ' text.
                                    txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                       & "ALMOXARIFADO: " & Rst_Pesq.Fields("CD_ALMOXARIFADO").Value & " - " & Rst_Pesq.Fields("DS_ALMOXARIFADO").Value & vbNewLine _
                                       & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                                    'Deletamnos Caso exista item na temporaria referente a este erro, para não duplicar as informações.
                                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & Cd_Material & " AND CD_ALMOXARIFADO = " & Cod_Almoxarifado)

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                    Application.DoEvents()

                                    'Gravamos Todos os Dados que não pode ser Encontrado
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                              & "    CD_USUARIO, " _
                                                              & "            CD_MATERIAL, " _
                                                              & "                           DS_MATERIAL, " _
                                                              & "                          CD_ALMOXARIFADO, " _
                                                              & "                          DS_ALMOXARIFADO, " _
                                                              & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                              & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                              & "                       NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                              & "                            VL_DIFERENCA) VALUES " _
                                                              & "                                     (" & Codigo_Usuario & ", " _
                                                              & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                              & Rst_Pesq.Fields("CD_ALMOXARIFADO").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_ALMOXARIFADO").Value & "", "'", "''") & "', " _
                                                              & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                              & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                              & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                              & Replace(CDbl(Calculo), ",", ".") & ")")
                                End If

                                ' A warehouse shortfall fails in both display modes.
                                Retorno_Validacao = False

                            ElseIf (X_SubtrairPedidosEmAberto And X_SubtrairOrcamentosEmAberto) And Calculo < 0 Then

                                ' As with the lot check, this branch is reached only when the
                                ' flags are both on and the warehouse covers the request but not
                                ' the request plus open orders.
                                If X_Exibir_MSG = True Then
                                    MsgBox("Quantidade Solicitada Indisponível no Almoxarifado." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto _
                                       & vbNewLine & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                       & "ALMOXARIFADO: " & Rst_Pesq.Fields("CD_ALMOXARIFADO").Value & " - " & Rst_Pesq.Fields("DS_ALMOXARIFADO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Else
                                    ' The silent text lists the product, stock, request,
                                    ' other-order quantity and difference. No delete runs before
                                    ' the insert below, so earlier rows for the same material and
                                    ' warehouse stay.
                                    txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                                    & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine _
                                                    & "Quantidade Outros Pedidos: " & vSumPedidosAberto & "     Diferença: " & Calculo & vbNewLine

                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                    Application.DoEvents()

                                    'Gravamos Todos os Dados que não pode ser Encontrado
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                              & "    CD_USUARIO, " _
                                                              & "            CD_MATERIAL, " _
                                                              & "                           DS_MATERIAL, " _
                                                              & "                          CD_ALMOXARIFADO, " _
                                                              & "                          DS_ALMOXARIFADO, " _
                                                              & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                              & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                              & "                       NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                              & "                            VL_DIFERENCA) VALUES " _
                                                              & "                                     (" & Codigo_Usuario & ", " _
                                                              & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                              & Rst_Pesq.Fields("CD_ALMOXARIFADO").Value & ", '" _
                                                              & Replace(Rst_Pesq.Fields("DS_ALMOXARIFADO").Value & "", "'", "''") & "', " _
                                                              & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                              & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                              & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                              & Replace(CDbl(Calculo), ",", ".") & ")")
                                End If

                                ' The open-order shortfall also makes the result False.
                                Retorno_Validacao = False

                            End If

                        Else
                            ' A warehouse with no kardex row counts as zero stock and always
                            ' fails. The user's earlier rows for this material and warehouse are
                            ' deleted here as well.
                            Dim Calculo_Sem_Registro As Double

                            ' Example: a request of "2" with no open orders ("0") gives 0 - 2 - 0
                            ' = -2.
                            Calculo_Sem_Registro = (0 - Nr_Quantidade - vSumPedidosAberto)

                            If X_Exibir_MSG = True Then
                                MsgBox("Não Existe Estoque para o Almoxarifado Solicitado." & vbNewLine & vbNewLine & "Estoque Disponível: 0,00" & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "PRODUTO: " & Cd_Material & vbNewLine _
                                    & "ALMOXARIFADO: " & Cod_Almoxarifado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & Cd_Material & vbNewLine _
                                & "ALMOXARIFADO: " & Cod_Almoxarifado & vbNewLine _
                                & "Estoque Disponível: 0,00     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                                'Deletamnos Caso exista item na temporaria referente a este erro, para não duplicar as informações.
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & Cd_Material & " AND CD_ALMOXARIFADO = " & Cod_Almoxarifado)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                Application.DoEvents()

                                'Gravamos Todos os Dados que não pode ser Encontrado
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                          & "    CD_USUARIO, " _
                                                          & "            CD_MATERIAL, " _
                                                          & "     DS_MATERIAL, " _
                                                          & "                   CD_ALMOXARIFADO, " _
                                                          & "      DS_ALMOXARIFADO, " _
                                                          & "           NR_QUANTIDADE_DISPONIVEL, " _
                                                          & "NR_QUANTIDADE_SOLICITADA, " _
                                                          & "                       NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                          & "                            VL_DIFERENCA) VALUES " _
                                                          & "                                     (" & Codigo_Usuario & ", " _
                                                          & Cd_Material & ", 'NAO ENCONTRADO NO ESTOQUE', " _
                                                          & Cod_Almoxarifado & ", 'NAO ENCONTRADO NO ESTOQUE', 0, " _
                                                          & "                   " & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                          & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                          & Replace(CDbl(Calculo_Sem_Registro), ",", ".") & ")")
                            End If

                            ' A warehouse with no stock row fails in both modes.
                            Retorno_Validacao = False

                        End If

                    End If
                End If

                ' The total-stock check runs only when there is no lot and either warehouse
                ' control is off or no warehouse was given. Example: lot 0 with warehouse 3 and
                ' control on makes the bracket False, so only the warehouse check applies. Lot 0
                ' with warehouse 0 runs this check.
                If CInt(Cod_Lote) <= 0 And (Variaveis.X_Controle_por_Almoxarifado = 0 Or CInt(Cod_Almoxarifado) <= 0) Then
                    'Se chegou até aqui então não tem estoque parametrizado por lote ou almoxarifado

                    'Abri o Recordset
                    If Rst_Pesq.State = 1 Then Rst_Pesq.Close()
                    ' Total stock comes from NR_ESTOQUE in SEL_CONSULTA_ESTOQUE_KARDEX for this
                    ' material, branch and company. It is aliased so the code below reads the same
                    ' field name as the other checks.
                    x_Strsql = "SELECT CD_MATERIAL, DS_MATERIAL, NR_ESTOQUE AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE CD_MATERIAL = " & Cd_Material & " AND CD_FILIAL = " & Cd_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Pesq, x_Strsql)
                    'Zerar a Variável
                    x_Strsql = String.Empty

                    'Somatório da Quantidade dos Pedido em Aberto
                    Dim vSumPedidosAberto As String

                    ' This open-order sum has no lot or warehouse filter, so it covers every open
                    ' item of the material in the branch except the current order.
                    vSumPedidosAberto = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & Cd_Material & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Cd_Filial & clausulaCodigoPedidoAtual)
                    'Analisar o Retorno do Recordset
                    If Rst_Pesq.RecordCount > 0 Then

                        ' Example: stock 20, request "5" and open orders "18" give Calculo = -3.
                        Dim Calculo As Object = (Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value - Nr_Quantidade - vSumPedidosAberto)

                        ' This fails when total stock is below the request, for example 4 against
                        ' 5, regardless of the flags.
                        If CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(Nr_Quantidade) Then

                            If X_Exibir_MSG = True Then
                                ' This message leaves out the other-order quantity, since this
                                ' failure does not depend on it.
                                MsgBox("Quantidade Solicitada Indisponível no Estoque." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine _
                                       & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                                & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                                ' The row inserted below has no lot or warehouse columns and is
                                ' otherwise built like the rows in the checks above.
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                Application.DoEvents()

                                'Gravamos Todos os Dados que não pode ser Encontrado
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                          & "    CD_USUARIO, " _
                                                          & "            CD_MATERIAL, " _
                                                          & "                           DS_MATERIAL, " _
                                                          & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                          & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                          & "                      NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                          & "                            VL_DIFERENCA) VALUES " _
                                                          & "                                     (" & Codigo_Usuario & ", " _
                                                          & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                          & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                          & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                          & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                          & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                          & Replace(CDbl(Calculo), ",", ".") & ")")
                            End If

                            ' A total-stock shortfall fails in both modes.
                            Retorno_Validacao = False

                        ElseIf (X_SubtrairPedidosEmAberto And X_SubtrairOrcamentosEmAberto) And Calculo < 0 Then
                            ' This branch is reached when total stock covers the request, but not
                            ' the request plus open orders, with both flags on. With the example
                            ' above, 20 >= 5 passes the first test and -3 fails here. The message
                            ' shows only the material code.
                            If X_Exibir_MSG = True Then
                                MsgBox("Quantidade Solicitada Indisponível no Estoque." & vbNewLine & vbNewLine & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto & vbNewLine _
                                       & "PRODUTO: " & Cd_Material, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & Rst_Pesq.Fields("CD_MATERIAL").Value & " - " & Rst_Pesq.Fields("DS_MATERIAL").Value & vbNewLine _
                                & "Estoque Disponível: " & Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine _
                                & "Quantidade Outros Pedidos: " & vSumPedidosAberto & "     Diferença: " & Calculo & vbNewLine

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                Application.DoEvents()

                                'Gravamos Todos os Dados que não pode ser Encontrado
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                          & "    CD_USUARIO, " _
                                                          & "            CD_MATERIAL, " _
                                                          & "                           DS_MATERIAL, " _
                                                          & "                         NR_QUANTIDADE_DISPONIVEL, " _
                                                          & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                          & "                      NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                          & "                            VL_DIFERENCA) VALUES " _
                                                          & "                                     (" & Codigo_Usuario & ", " _
                                                          & Rst_Pesq.Fields("CD_MATERIAL").Value & ", '" _
                                                          & Replace(Rst_Pesq.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " _
                                                          & Replace(CDbl(Rst_Pesq.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " _
                                                          & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                          & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                          & Replace(CDbl(Calculo), ",", ".") & ")")
                            End If

                            ' This failure depends on the open-order sum, so it can only occur
                            ' when both configuration flags were read as True.
                            Retorno_Validacao = False

                        End If

                    Else
                        ' With no total-stock row, stock counts as 0, and this case always fails.
                        Dim Calculo_Sem_Registro As Double

                        ' The difference is minus the request minus open orders. Example: request
                        ' "1" and open orders "4" give -5.
                        Calculo_Sem_Registro = (0 - Nr_Quantidade - vSumPedidosAberto)

                        If X_Exibir_MSG = True Then
                            ' The message reports 0,00 as available, together with the request and
                            ' the other-order quantity.
                            MsgBox("Quantidade Solicitada Indisponível no Estoque." & vbNewLine & vbNewLine & "Estoque Disponível: 0,00" & vbNewLine & "Quantidade Solicitada: " & Nr_Quantidade & vbNewLine & "Quantidade Outros Pedidos: " & vSumPedidosAberto & vbNewLine _
                               & "PRODUTO: " & Cd_Material, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Else
                            txt_DescCampo = txt_DescCampo & "PRODUTO: " & Cd_Material & vbNewLine _
                                & "Estoque Disponível: 0,00     Quantidade Solicitada: " & Nr_Quantidade & vbNewLine

                            ' The inserted row uses 'NAO ENCONTRADO NO ESTOQUE' as the description
                            ' and 0 as available, with no lot or warehouse columns.
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                            Application.DoEvents()

                            'Gravamos Todos os Dados que não pode ser Encontrado
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (" _
                                                          & "    CD_USUARIO, " _
                                                          & "            CD_MATERIAL, " _
                                                          & "                                DS_MATERIAL, " _
                                                          & "                                         NR_QUANTIDADE_DISPONIVEL, " _
                                                          & "                                               NR_QUANTIDADE_SOLICITADA, " _
                                                          & "                      NR_QUANTIDADE_OUTROS_PEDIDOS, " _
                                                          & "                            VL_DIFERENCA) VALUES " _
                                                          & "                                     (" & Codigo_Usuario & ", " _
                                                          & Cd_Material & ", 'NAO ENCONTRADO NO ESTOQUE', 0, " _
                                                          & "                   " & Replace(CDbl(Nr_Quantidade), ",", ".") & ", " _
                                                          & Replace(CDbl(vSumPedidosAberto), ",", ".") & ", " _
                                                          & Replace(CDbl(Calculo_Sem_Registro), ",", ".") & ")")
                        End If

                        ' A material with no stock row fails in both display modes.
                        Retorno_Validacao = False

                    End If

                End If

                ' Rst_Pesq is only created inside this block, so the normal path closes it here.
                If Rst_Pesq.State = 1 Then Rst_Pesq.Close()
                ' After this, the Finally block receives Nothing on the normal path. An exception
                ' thrown in mid-check leaves the recordset as it was for Finally.
                Rst_Pesq = Nothing

                ' Variaveis.frm_Chamou is cleared and the status restored only when the stock
                ' block ran. When the CME turns stock off, neither is changed.
                Variaveis.frm_Chamou = ""
                frm_Principal.st_Status.Text = "Pronto."

            End If

            ' This is True unless some check above failed.
            Return Retorno_Validacao

        Catch ex2 As Mivorio.Empresarial.Entities.Excecoes.EstoqueExcessao
            ' A stock exception is shown as a message even when X_Exibir_MSG is False, and the
            ' validation counts as failed.
            frm_Principal.st_Status.Text = "Pronto."
            MsgBox(ex2.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        Catch ex As Exception
            ' Other errors go to Trata_Erros with the method name, and execution then falls
            ' through to the final Return False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        Finally
            ' Finally runs on every exit, including the returns inside the Try and both Catch
            ' paths.
            Fechar_Recordset(Rst_Pesq)
        End Try
        ' This line is reached only after the general Catch, so any unexpected error counts as a
        ' failed validation.
        Return False
    End Function

End Module
