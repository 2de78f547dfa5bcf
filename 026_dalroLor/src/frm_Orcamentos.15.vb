' Turns the quote shown on the form into a production order, within the transaction opened by
' Transacao_Iniciar. It inserts the order header, copies each quote item in as a produced product
' and, when the company flag X_GERA_MSG_CONSUMO_OP is true, expands each produced product through
' its technical sheet into consumption rows with quantities and costs. Materials the user accepts
' for aggregated costs are collected during the item loop and handled only after the consumption
' rows exist, because GravarCustosAgregadosAutomatico takes the order's summed applied cost from
' BuscarValorCustoTotalApontado. All SQL runs on the shared connection ConexaoBd.CnBanco, and
' Transacao_Finalizar or Transacao_Cancelar closes the transaction.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Runs from the generate button. Writes go in a fixed order: header, then produced items, then
    ''' consumption rows, then aggregated costs. Each later step reads back what the earlier step
    ''' wrote.
    ''' </summary>
    Private Sub Gera_Ordem_Producao() Handles btn_GerarOrdemDeProducao.Click
        Try  ' Tratamento de Erros.
            ' If the transaction cannot be started, nothing is written and this method shows no
            ' message of its own.
            If Transacao_Iniciar(Me) = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            ' DoEvents lets the status bar repaint before the database work blocks the form.
            System.Windows.Forms.Application.DoEvents()
            ' The observation doubles single quotes and gets a space plus the import text
            ' appended. For example, "Urgente" on quote 57 becomes 'Urgente IMPORTADO ORCAMENTO
            ' NR. 57', while a blank observation gives only the import text. Both DT_ENTREGA and
            ' DT_ENTRADA take txt_DtEntrega, written as yyyy/MM/dd with CONVERT style 102. A
            ' non-numeric client or date makes CLng/CDate throw, which lands in the Catch and
            ' cancels.
            Dim strExecuta As String = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO ( " &
                            "    CD_USUARIO, " &
                            "    CD_USUARIOAT, " &
                            "    CD_EMPRESA, " &
                            "    CD_FILIAL, " &
                            "    CD_ORIGEM_DADOS, CD_STATUS, CD_CLIENTE, " &
                            "    CD_ORCAMENTO, " &
                            "    DS_OBS, " &
                            "    DT_ENTREGA, " &
                            "    DT_ENTRADA, " &
                            "    DT_CADASTRO, DT_ATUALIZACAO)" &
                            "VALUES " &
                            "(" & CStr(Codigo_Usuario) & ", " &
                             CStr(Codigo_Usuario) & ", " &
                             CStr(Codigo_Empresa) & ", " &
                             CStr(Codigo_Filial) & ", 18, " &
                             "1,     " &
                             CStr(CLng(txt_Cliente.Text)) & ", " &
                             lbl_Cod.Text & ", '" &
                             IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") &
                             "IMPORTADO ORCAMENTO NR. " & lbl_Cod.Text & "', " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " &
                             " GETDATE(), " &
                             "  GETDATE())"
            ConexaoBd.CnBanco.Execute(strExecuta, , -1)
            ' The new order key is kept as a string because it is concatenated into every later
            ' statement. If it is not numeric, the whole item section is skipped, but the
            ' transaction is still finalized and the value is shown in the success message.
            Dim strOrdemProducao = CStr(Busca_Identity("TBL_ORDEM_PRODUCAO"))
            '
            ' Verifica se o Valor Retornado é Numerico.
            '
            If IsNumeric(strOrdemProducao) Then
                '
                ' Grava a Ordem de Producao.
                '
                Dim listaProdutosCustosAgregados As New System.Collections.Generic.List(Of Integer)
                ' Quote items are read from SEL_ORCAMENTOS_ITENS for the quote code in lbl_Cod.
                Dim objOrdemProducao_Produto_Produzido As New ADODB.Recordset
                With objOrdemProducao_Produto_Produzido
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' 3 is the ADO client-side cursor, which gives the RecordCount tested below a
                    ' real count.
                    .CursorLocation = 3
                    strExecuta = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS " &
                                 "WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objOrdemProducao_Produto_Produzido, strExecuta)
                    strExecuta = String.Empty
                    ' A quote with no items cancels the transaction and leaves without any
                    ' message.
                    If .RecordCount > 0 Then
                        ' Produced items are numbered 1, 2, 3… in the order the view returns them,
                        ' and this number becomes CD_ITEM.
                        Dim intCountRegistros As Int64 = 1
                        ' CD_LOTE and CD_ALMOXARIFADO are written as NULL when the view returns
                        ' DBNull. The quote quantity goes into both the produced and the requested
                        ' quantity. CDbl followed by replacing the comma turns a comma-decimal
                        ' like 2,5 into 2.5 for SQL.
                        While Not .EOF
                            '
                            ' Acrescenta Itens na Ordem de Producao.
                            '
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO ( " &
                                                      "    CD_ENTRADA, " &
                                                      "    CD_MATERIAL, " &
                                                      "    CD_ITEM, " &
                                                      "    CD_LOTE, " &
                                                      "    CD_USUARIO, " &
                                                      "    CD_USUARIOAT, " &
                                                      "    DS_MATERIAL, " &
                                                      "    DS_UNIDADE, " &
                                                      "    NR_QUANTIDADE_PRODUZIDA, " &
                                                      "    NR_QUANTIDADE_SOLICITADA, " &
                                                      "    DT_CADASTRO, DT_ATUALIZACAO, CD_ALMOXARIFADO)" &
                                                      "VALUES " &
                                                      "(" & strOrdemProducao & ", " &
                                                            .Fields("CD_MATERIAL").Value & ", " &
                                                            intCountRegistros & ", " &
                                                         IIf(IsDBNull(.Fields("CD_LOTE").Value), "NULL", .Fields("CD_LOTE").Value) & ", " &
                                                            Codigo_Usuario & ", " &
                                                            Codigo_Usuario & ", " &
                                                         "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                         "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                         Replace(CStr(CDbl(.Fields("NR_QUANTIDADE").Value)), ",", ".") & ", " &
                                                         Replace(CStr(CDbl(.Fields("NR_QUANTIDADE").Value)), ",", ".") & ", " &
                                                         "GETDATE(), " &
                                                         "  GETDATE(), " & IIf(IsDBNull(.Fields("CD_ALMOXARIFADO").Value), "NULL", .Fields("CD_ALMOXARIFADO").Value) & " )", , -1)
                            ' The question is asked once per item inside the loop, so three items
                            ' mean three prompts. If the same material appears twice and both
                            ' answers are Yes, it is listed twice and processed twice later.
                            If MsgBox("Gerar Custos Agregados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                listaProdutosCustosAgregados.Add(CInt(.Fields("CD_MATERIAL").Value))
                            End If
                            intCountRegistros += 1
                            .MoveNext()
                        End While
                    Else
                        Transacao_Cancelar(Me) : Exit Sub
                    End If

                    .Close()
                End With
                ' Limpa Variaveis de Objeto.
                objOrdemProducao_Produto_Produzido = Nothing

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
                System.Windows.Forms.Application.DoEvents()

                ' Consumption is generated only when the company's flag, read through
                ' Busca_Campo_Tabela and converted with CBool, is true.
                If CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & CStr(Codigo_Empresa), "", "")) Then
                    Dim strCodigoProduto As String = "", strQuantidade As String = "", strCodigoItem As String = ""
                    Dim strQuantidadeFicha As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                    System.Windows.Forms.Application.DoEvents()
                    ' Verifica de Empresa Gera Movimento Automatico nas OPs Itens Produtos Produzidos (X_GERA_MSG_CONSUMO_OP).
                    Dim objRecordSet_Produto_Produzido As New ADODB.Recordset
                    With objRecordSet_Produto_Produzido
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                        ' Reads back the produced rows just inserted, so each consumption row can
                        ' reference the CD_ITEM and quantity stored above.
                        strExecuta = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                     "WHERE CD_ENTRADA = " & strOrdemProducao
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRecordSet_Produto_Produzido, strExecuta)
                        strExecuta = String.Empty
                        If .RecordCount > 0 Then
                            While Not .EOF
                                '
                                ' Pega os Dados de Produto e Quantidade.
                                '
                                strCodigoProduto = .Fields("CD_MATERIAL").Value
                                strQuantidade = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                                strCodigoItem = .Fields("CD_ITEM").Value
                                '
                                ' Verifica se o Codigo do Produto e Numerico.
                                '
                                If IsNumeric(strCodigoProduto) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                    System.Windows.Forms.Application.DoEvents()
                                    Dim objOrdemProducaoConsumo As New ADODB.Recordset
                                    With objOrdemProducaoConsumo
                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CursorLocation = 3
                                        strExecuta = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA " &
                                                     "WHERE CD_MATERIAL = " & strCodigoProduto
                                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objOrdemProducaoConsumo, strExecuta)
                                        strExecuta = String.Empty
                                        If .RecordCount > 0 Then
                                            .MoveFirst()
                                            ' Consumption item numbers continue after the rows
                                            ' already saved for this order. For example, if the
                                            ' first product has three components (items 1 to 3),
                                            ' the count for the second product is 3, so it starts
                                            ' at 4.
                                            Dim intCd_Item_Ord_Consumo As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & strOrdemProducao) + 1
                                            While Not .EOF
                                                ' Verifica Regra de Tabela.
                                                strQuantidadeFicha = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("NR_QUANTIDADE").Value, 1)
                                                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                    strQuantidadeFicha = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, strQuantidade)
                                                End If

                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                System.Windows.Forms.Application.DoEvents()
                                                ' Takes the component's average cost for the current
                                                ' branch and changes any decimal comma to a dot.
                                                Dim strCustoMedioFicha As String = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")

                                                frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                System.Windows.Forms.Application.DoEvents()

                                                Dim strValorAlmoxarifado As String = ""

                                                ' The storage location is written only when the
                                                ' form's X_Usa_Controle_Almoxarifado is set;
                                                ' otherwise the blank value becomes NULL in the
                                                ' insert.
                                                If Me.X_Usa_Controle_Almoxarifado = True Then
                                                    strValorAlmoxarifado = .Fields("CD_ALMOXARIFADO").Value & ""
                                                End If

                                                ' CD_ITEM_PRODUZIDO links each component to its
                                                ' produced item. NR_QUANTIDADE_APONTADA is the sheet
                                                ' quantity times the produced quantity, and the
                                                ' applied total cost is VL_CUSTO times that. For
                                                ' example, sheet 0.5 with produced 4 and VL_CUSTO 10
                                                ' gives 2 and 20. VL_CUSTO_TOTAL_QUANTIDADE_FT
                                                ' receives VL_CUSTO unchanged.
                                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO ( " &
                                                                          "    CD_ENTRADA, CD_MATERIAL, CD_ITEM, CD_ITEM_PRODUZIDO, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, VL_CUSTO_MEDIO, NR_QUANTIDADE_FT, VL_CUSTO_TOTAL_QUANTIDADE_FT, NR_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, CD_ALMOXARIFADO)" &
                                                                          "VALUES " &
                                                                          "(" & strOrdemProducao & ", " &
                                                                                .Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                                                intCd_Item_Ord_Consumo & ", " &
                                                                                strCodigoItem & ", " &
                                                                                Codigo_Usuario & ", " &
                                                                                Codigo_Usuario & ", " &
                                                                                "'" & Replace(.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                                                                "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                                Replace(CStr(CDbl(strCustoMedioFicha)), ",", ".") & ", " &
                                                                                Replace(CStr(CDbl(strQuantidadeFicha)), ",", ".") & ", " &
                                                                                Replace(CStr(CDbl(.Fields("VL_CUSTO").Value)), ",", ".") & ", " &
                                                                                Replace(CStr(CDbl(strQuantidadeFicha) * CDbl(strQuantidade)), ",", ".") & ", " &
                                                                                Replace(CStr(CDbl(.Fields("VL_CUSTO").Value * (CDbl(strQuantidadeFicha) * CDbl(strQuantidade)))), ",", ".") & " , " & IIf(Trim(strValorAlmoxarifado) = "", "NULL", .Fields("CD_ALMOXARIFADO").Value) & " )", , -1)
                                                ' Advances the per-order consumption number, so
                                                ' components of one product get consecutive numbers.
                                                intCd_Item_Ord_Consumo += 1
                                                .MoveNext()
                                            End While
                                        End If
                                        .Close()
                                    End With
                                    ' Limpa Variaveis de Objeto.
                                    objOrdemProducaoConsumo = Nothing
                                End If
                                .MoveNext()
                            End While
                        Else
                            ' Clears the working values when the order has no produced rows to
                            ' expand.
                            strCodigoProduto = ""
                            strQuantidade = ""
                            strCodigoItem = ""
                        End If
                        .Close()
                    End With
                    ' Limpa Variaveis de Objeto.
                    objRecordSet_Produto_Produzido = Nothing

                    ' Verificar se Gerou Consumo Mesmo que nao tenha Configurado.
                    If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & strOrdemProducao) <= 0 Then
                        ' This only warns; the order is still finalized without consumption rows.
                        MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
                ' Runs after consumption is written, so the summed applied cost includes the rows
                ' inserted above. It also runs when the company flag is false, in which case the
                ' sum covers whatever consumption rows exist.
                For Each intCodigoProdutoCusto As Integer In listaProdutosCustosAgregados
                    GravarCustosAgregadosAutomatico(CInt(strOrdemProducao), intCodigoProdutoCusto)
                Next
            End If
            ' If finalizing fails, the method returns without the success message.
            If Transacao_Finalizar(Me) = False Then Exit Sub
            Dim strMsg As String = (("Ordem de Produção Gerado com Sucesso." + vbCrLf) + "Código da Ordem de Produção: ") + strOrdemProducao
            MsgBox(strMsg, MsgBoxStyle.Information, My.Application.Info.Title)
        Catch excecao As Exception
            ' A nested Try keeps a failure while cancelling from hiding the original error, which
            ' is still reported below.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' The message passed to Trata_Erros carries the method name, so the report shows which
            ' routine failed.
            Trata_Erros(excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the product's aggregated costs through IndustriaCustosAgregados, using its own
    ''' connection string. Only a non-empty list leads to fetching the order's applied cost and
    ''' saving. Errors are reported here and not rethrown, so Gera_Ordem_Producao keeps going and
    ''' still finalizes.
    ''' </summary>
    Private Sub GravarCustosAgregadosAutomatico(codigoOrdemProducao As Integer, codigoProduto As Integer)
        Try
            Dim objIndustriaCustosAgregados = New IndustriaCustosAgregados(GetConnectionString())
            Dim listaCustosAgregados = objIndustriaCustosAgregados.BuscarCustosAgregadosProduto(codigoProduto)
            If listaCustosAgregados.Count > 0 Then
                Dim valorCustoTotalApontado = BuscarValorCustoTotalApontado(codigoOrdemProducao)
                objIndustriaCustosAgregados.SalvarCustosAgregadosProdutoProduzido(listaCustosAgregados, codigoProduto, codigoOrdemProducao, valorCustoTotalApontado)
            End If
        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the view has no rows, when the sum is null because the order has no
    ''' consumption, or when an error is reported. Since the sum covers the whole order, every
    ''' product processed for that order receives the same total.
    ''' </summary>
    Private Function BuscarValorCustoTotalApontado(codigoOrdemProducao As Integer) As Decimal
        BuscarValorCustoTotalApontado = 0
        Try  ' Tratamento de Erros.
            Dim objRecordSetConsumo As New ADODB.Recordset
            Dim strExecuta As String

            With objRecordSetConsumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                ' Sums VL_CUSTO_TOTAL_QUANTIDADE_APONTADA over SEL_ORDEM_PRODUCAO_CONSUMO for the
                ' order, as one aggregated row.
                strExecuta = "SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) AS VL_CUSTO FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " &
                             "WHERE (CD_ENTRADA = " & CStr(codigoOrdemProducao) & ") "
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRecordSetConsumo, strExecuta)
                strExecuta = String.Empty
                ' An aggregate over no rows still returns one row holding NULL, so the DBNull
                ' check is what keeps CDec from failing on an empty order.
                If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("VL_CUSTO").Value) Then
                    BuscarValorCustoTotalApontado = CDec(.Fields("VL_CUSTO").Value)
                End If

                .Close()
            End With
            ' Limpa Variaveis de Objeto.
            objRecordSetConsumo = Nothing
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

End Class
