' Generates production orders from the sales order open on this form, creating one order for each
' of its items that matches the configured item types. For each selected item it inserts a header,
' then a produced-item row that copies the item. When the company flag is set, it reads that row
' back and expands the product's active technical-sheet lines into consumption rows, with
' quantities from table rules or plain rules and with average cost. After the loop it can clear
' the orders' observations, shows a summary and opens the last order created. Every step goes
' through the shared CnBanco connection, module-level settings and the main form's status bar.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoBigData
Imports AutoMapper
Imports AutoMapper.QueryableExtensions
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports System.Data.Linq

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Métodos"

    ''' <summary>
    ''' Needs numeric text in lbl_Cod and txt_Cliente and a date in txt_DtEntrega. CLng or CDate
    ''' throws otherwise, and the outer Catch takes over. This method does not itself undo inserts
    ''' made before such a failure.
    ''' </summary>
    Private Sub Gera_Ordem_Producao_Individual()
        Try

            Dim vSql As String = ""
            Dim vMsg_Erro As String = ""

            ' Each status text is followed by Application.DoEvents so the status bar repaints
            ' while the long database work keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
            Application.DoEvents()

            ' Only the exact trimmed text "True" turns the flag on. Empty or any other text leaves
            ' it False, which also skips the whole consumption section further down.
            Dim X_GERA_MSG_CONSUMO_OP As Boolean = IIf(Trim(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = "True", True, False)

            ' All three settings must be on before stock is checked. When the check fails, the
            ' method leaves before any row is inserted.
            If X_Finaliza_Ordem_Producao And X_Validar_Estoque_Consumo And X_GERA_MSG_CONSUMO_OP Then
                If Not Funcoes.Tem_Estoque_Produto_Consumo(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If

            If Trim(vMsg_Erro) <> "" Then
                MsgBox(vMsg_Erro, 48, My.Application.Info.Title)
                Exit Sub
            End If

            vMsg_Erro = ""

            Dim vCod_Ordem_Producao As String = ""
            Dim vTipos_Itens() As String
            Dim vColuna As Long
            ' This counter numbers CD_ITEM. It is reset to 1 for each order, and the consumption
            ' section resets it again from a count.
            Dim vCod_Ordem_Producao_Produto_Produzido As Long = 1

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Pedido."
            Application.DoEvents()

            'Gera Ordem de Produção ------------------------------------------------------------------------------------------------------------
            Dim rsPedido = New ADODB.Recordset

            ' The sales order number is converted with CLng before it goes into the SQL text.
            ' Non-numeric text therefore throws instead of reaching the query.
            Dim vClausula As String = "(CD_PEDIDO = " & CLng(lbl_Cod.Text) & ")"

            ' Ds_Tipo_Item_OP is a semicolon-separated list of item types. When it is blank, the
            ' filter stays on CD_PEDIDO alone and every item of the order is read. Single quotes
            ' in each type are doubled for the SQL literal.
            If Trim(Ds_Tipo_Item_OP) <> "" Then
                vTipos_Itens = Split(Ds_Tipo_Item_OP, ";", -1)
                If vTipos_Itens.Length > 0 Then
                    For vColuna = 0 To vTipos_Itens.Length - 1
                        If vColuna = 0 Then
                            ' The opening parenthesis here and the closing one on the last type
                            ' keep the OR list grouped under the CD_PEDIDO condition. For example,
                            ' "A;B" gives "(CD_PEDIDO = 10) AND (CD_TIPO_ITEM = 'A' OR
                            ' CD_TIPO_ITEM = 'B')". A single type closes its own parenthesis.
                            vClausula = vClausula & " AND " & "(CD_TIPO_ITEM = '" & Replace(vTipos_Itens(vColuna), "'", "''") & "'" & IIf(vTipos_Itens.Length = 1, ")", "")
                        ElseIf vColuna = vTipos_Itens.Length - 1 Then
                            ' The last type in the list closes the parenthesis opened by the
                            ' first. For example, "A;B;C" ends as "... OR CD_TIPO_ITEM = 'C')".
                            vClausula = vClausula & " OR " & "CD_TIPO_ITEM = '" & Replace(vTipos_Itens(vColuna), "'", "''") & "')"
                        Else
                            vClausula = vClausula & " OR " & "CD_TIPO_ITEM = '" & Replace(vTipos_Itens(vColuna), "'", "''") & "'"
                        End If
                    Next
                End If
            End If

            ' Declared outside the loop and set only when item observations are enabled. Otherwise
            ' it stays empty and the item's DS_OBS is written as NULL.
            Dim vDs_OBS As String = String.Empty

            With rsPedido
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the next
                ' check depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                vSql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE " & vClausula
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsPedido, vSql) : vSql = String.Empty

                ' Every matching sales order item produces its own production order. For example,
                ' three matching items give three headers and three numbers in the final message.
                If .RecordCount > 0 Then

                    While .EOF = False

                        ' The header takes the customer, the job (NULL unless numeric) and the
                        ' carrier (NULL unless numeric). DT_ENTREGA and DT_ENTRADA both get the
                        ' delivery date, formatted yyyy/MM/dd. DS_OBS is the form's observation
                        ' with "IMPORTADO PEDIDO NR." and the order number appended. For example,
                        ' "Urgente" on order 10 gives "Urgente IMPORTADO PEDIDO NR. 10".
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                        Application.DoEvents()

                        'Gera Ordem de Produção (Cabeçalho)
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " & _
                                        " ( " & _
                                        "    CD_USUARIO, " & _
                                        "    CD_USUARIOAT, " & _
                                        "    CD_EMPRESA, " & _
                                        "    CD_FILIAL, " & _
                                        "    CD_ORIGEM_DADOS, " & _
                                        "    CD_STATUS, " & _
                                        "    CD_CLIENTE, " & _
                                        "    CD_OBRA, " & _
                                        "    CD_PEDIDO, " & _
                                        "    DS_OBS, " & _
                                        "    DT_ENTREGA, " & _
                                        "    DT_ENTRADA, " & _
                                        "    DT_CADASTRO, " & _
                                        "    DT_ATUALIZACAO, " & _
                                        "    CD_TRANSPORTADOR" & _
                                        ")" & _
                                        "VALUES" & _
                                        " ( " & _
                                        Codigo_Usuario & ", " & _
                                        Codigo_Usuario & ", " & _
                                        Codigo_Empresa & ", " & _
                                        Codigo_Filial & ", " & _
                                        "19, " & _
                                        "1, " & _
                                        "     " & CLng(txt_Cliente.Text) & ", " & _
                                        IIf(IsNumeric(txt_Obra.Text), txt_Obra.Text, "NULL") & ", " & _
                                        CLng(lbl_Cod.Text) & ", '" & _
                                        IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & "IMPORTADO PEDIDO NR. " & Replace(lbl_Cod.Text, "'", "''") & "', " & _
                                        "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " & _
                                        "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " & _
                                        " GETDATE(),  " & _
                                        " GETDATE(), " & _
                                        IIf(Not IsNumeric(txt_Transportador.Text), "NULL", txt_Transportador.Text) & _
                                        ")")

                        vCod_Ordem_Producao = Busca_Identity("TBL_ORDEM_PRODUCAO") ' Recupera o identity inserido.

                        ' The success heading is added only once, before the first order number.
                        ' Each later order only appends its own "Ordem de Produção Número" line.
                        If Trim(vMsg_Erro) = "" Then
                            vMsg_Erro = "Ordem de Produção Gerada com Sucesso!" & vbNewLine & vbNewLine
                        End If

                        vMsg_Erro = vMsg_Erro & "Ordem de Produção Número: " & vCod_Ordem_Producao & vbNewLine

                        ' When the returned number is not numeric, this row gets no item or
                        ' consumption rows. The loop still moves on to the next sales order item.
                        If IsNumeric(vCod_Ordem_Producao) Then
                            vCod_Ordem_Producao_Produto_Produzido = 1

                            'Grava OBS do Item
                            If X_Gravar_OBS_Item_Ordem_Producao Then
                                ' A null DS_OBS on the item becomes an empty string, and that is
                                ' written as NULL below.
                                vDs_OBS = IIf(Not IsDBNull(.Fields("DS_OBS").Value), .Fields("DS_OBS").Value, "")
                            End If

                            ' Decimals are written through Replace(",", ".") because CDbl turns
                            ' into text with the current culture's separator. For example, 2,5
                            ' becomes 2.5. A null height or width is written as NULL; a null
                            ' quantity makes CDbl throw after the header above already exists.
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produtos Produzidos - Itens."
                            ' CD_ITEM is 1 here because the counter was just reset. NR_QUANTIDADE
                            ' fills both the produced and the requested quantity. Lot and
                            ' warehouse are written as NULL when the item has none.
                            Application.DoEvents()

                            'Grava Itens
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                                            "( " & _
                                            "CD_ENTRADA, " & _
                                            "CD_MATERIAL, " & _
                                            "CD_ITEM, " & _
                                            "CD_LOTE, " & _
                                            "CD_USUARIO, " & _
                                            "CD_USUARIOAT, " & _
                                            "DS_MATERIAL, " & _
                                            "DS_UNIDADE, " & _
                                            "NR_QUANTIDADE_PRODUZIDA, " & _
                                            "NR_QUANTIDADE_SOLICITADA, " & _
                                            "NR_ALTURA_ITEM, " & _
                                            "NR_LARGURA_ITEM, " & _
                                            "DT_CADASTRO, " & _
                                            "DT_ATUALIZACAO, " & _
                                            "DS_OBS, " & _
                                            "CD_ALMOXARIFADO" & _
                                            ")" & _
                                            "VALUES " & _
                                            "(" & vCod_Ordem_Producao & ", " & _
                                            "" & .Fields("CD_MATERIAL").Value & ", " & _
                                            "" & vCod_Ordem_Producao_Produto_Produzido & ", " & _
                                            "" & IIf(IsDBNull(.Fields("CD_LOTE").Value), "NULL", .Fields("CD_LOTE").Value) & ", " & _
                                            "" & Codigo_Usuario & ", " & _
                                            "" & Codigo_Usuario & ", " & _
                                            "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & _
                                            "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " & _
                                            "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                            "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                            "" & If(IsDBNull(.Fields("NR_ALTURA_ITEM").Value), "NULL", Replace(CDbl(.Fields("NR_ALTURA_ITEM").Value), ",", ".")) & ", " & _
                                            "" & If(IsDBNull(.Fields("NR_LARGURA_ITEM").Value), "NULL", Replace(CDbl(.Fields("NR_LARGURA_ITEM").Value), ",", ".")) & ", " & _
                                            " GETDATE(),  " & _
                                            " GETDATE(), " & _
                                            IIf(Trim(vDs_OBS) <> "", "'" & Replace(vDs_OBS, "'", "''") & "'", "NULL") & " , " & _
                                            IIf(IsDBNull(.Fields("CD_ALMOXARIFADO").Value), "NULL", .Fields("CD_ALMOXARIFADO").Value) & _
                                            ")")

                            ' The counter starts again at 1 for each production order; the
                            ' consumption numbering further down reuses it.
                            vCod_Ordem_Producao_Produto_Produzido = vCod_Ordem_Producao_Produto_Produzido + 1

                            'Gera Consumo de matéria prima com base na ficha técnica do produto------------------------------------------------------
                            If X_GERA_MSG_CONSUMO_OP Then

                                ' These values are kept as text and converted with CDbl only when
                                ' the consumption insert is built.
                                Dim vCod_Produto_Produzido As String = ""
                                Dim vQt_Produto_Produzido As String = ""
                                Dim vCod_Item_Produzido As String = ""
                                Dim vNr_Qtd As String = ""
                                Dim vCod_Almoxarifado As String = ""

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                                Application.DoEvents()

                                Dim rsProduto_Produzir = New ADODB.Recordset
                                With rsProduto_Produzir
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    ' Reads back the produced rows of the order just inserted, so
                                    ' consumption is based on the values as stored rather than on
                                    ' the sales order row.
                                    vSql = "SELECT CD_MATERIAL, CD_ITEM, CD_LOTE, NR_QUANTIDADE_PRODUZIDA, NR_ALTURA_ITEM, NR_LARGURA_ITEM " & _
                                           "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                                           "WHERE CD_ENTRADA = " & vCod_Ordem_Producao
                                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsProduto_Produzir, vSql) : vSql = String.Empty

                                    If .RecordCount > 0 Then

                                        ' Declared outside the row loop, so a lot found on an
                                        ' earlier row carries over to a later row that has no
                                        ' numeric lot. Left empty, the consumption lot is written
                                        ' as NULL.
                                        Dim vCod_Lote_Produzido_Formatado As String = ""
                                        Dim vGerar_Lote_Consumo_Igual_Lote_Produzido_OP As Boolean = False

                                        Dim vDs_Config_Padrao As New DataSet
                                        vDs_Config_Padrao = Get_Configuracoes_Padrao_Sistema()

                                        If vDs_Config_Padrao.Tables.Count > 0 Then
                                            If vDs_Config_Padrao.Tables(0).Rows.Count > 0 Then
                                                ' The column's text, such as "True", is converted
                                                ' implicitly to Boolean. The value is read from the
                                                ' first row of the first table only.
                                                vGerar_Lote_Consumo_Igual_Lote_Produzido_OP = (vDs_Config_Padrao.Tables(0).Rows(0).Item("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").ToString)
                                            End If
                                        End If

                                        While .EOF = False

                                            ' The consumption lot copies the produced row's
                                            ' CD_LOTE only when this setting is on and the lot is
                                            ' numeric.
                                            If vGerar_Lote_Consumo_Igual_Lote_Produzido_OP Then
                                                If IsNumeric(.Fields("CD_LOTE").Value) Then
                                                    vCod_Lote_Produzido_Formatado = .Fields("CD_LOTE").Value
                                                End If
                                            End If

                                            vCod_Produto_Produzido = .Fields("CD_MATERIAL").Value
                                            vQt_Produto_Produzido = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                                            vCod_Item_Produzido = .Fields("CD_ITEM").Value

                                            ' The produced material code goes straight into the
                                            ' technical-sheet query, so the query runs only for
                                            ' numeric codes.
                                            If IsNumeric(vCod_Produto_Produzido) Then

                                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                                Application.DoEvents()

                                                Dim rsFicha_Tecnica = New ADODB.Recordset

                                                With rsFicha_Tecnica
                                                    .ActiveConnection = CnBanco
                                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                                    ' Only technical-sheet lines flagged
                                                    ' X_USADO_PRODUCAO = 1 become consumption rows.
                                                    vSql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & vCod_Produto_Produzido
                                                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsFicha_Tecnica, vSql) : vSql = String.Empty

                                                    If .RecordCount > 0 Then

                                                        .MoveFirst()
                                                        ' Consumption numbering continues after the rows
                                                        ' this order already has. For example, a count of 2
                                                        ' starts the new rows at CD_ITEM 3.
                                                        vCod_Ordem_Producao_Produto_Produzido = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & vCod_Ordem_Producao) + 1

                                                        While .EOF = False

                                                            ' The per-unit quantity from the technical sheet is
                                                            ' the default. The rule branches below may replace
                                                            ' it.
                                                            vNr_Qtd = .Fields("NR_QUANTIDADE").Value

                                                            ' Lines with a numeric CD_TABELA and a rule are
                                                            ' computed from the produced row's height, width and
                                                            ' quantity. If that call throws, the error is
                                                            ' discarded and the sheet quantity stays.
                                                            If IsNumeric(.Fields("CD_TABELA").Value) Then
                                                                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                                    Try
                                                                        vNr_Qtd = Get_Regra_Tabela_Consumo_Ficha_Tecnica(.Fields("CD_TABELA").Value, .Fields("DS_REGRA_TABELA").Value, rsProduto_Produzir.Fields("NR_ALTURA_ITEM").Value, rsProduto_Produzir.Fields("NR_LARGURA_ITEM").Value,
                                                                                                                         vQt_Produto_Produzido, vCod_Produto_Produzido)
                                                                    Catch ex As Exception

                                                                    End Try
                                                                End If
                                                            Else
                                                                ' Lines without a table but with a rule use the rule
                                                                ' on the produced quantity alone. This call has no
                                                                ' local Catch, so an error goes to the outer
                                                                ' handler.
                                                                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                                    vNr_Qtd = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, vQt_Produto_Produzido)
                                                                End If
                                                            End If

                                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                            Application.DoEvents()

                                                            ' The average cost is looked up per consumed
                                                            ' material for the current branch, and is later
                                                            ' converted with CDbl.
                                                            Dim vVl_Custo_Medio_Produto_Consumo As String = Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial)

                                                            ' With warehouse control off, vCod_Almoxarifado
                                                            ' stays empty and CD_ALMOXARIFADO is written as
                                                            ' NULL. With it on, the sheet line's warehouse value
                                                            ' is written.
                                                            If X_Usa_Controle_Almoxarifado Then
                                                                vCod_Almoxarifado = .Fields("CD_ALMOXARIFADO").Value.ToString
                                                            End If

                                                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                                            Application.DoEvents()

                                                            ' NR_QUANTIDADE_FT is the per-unit quantity, and
                                                            ' VL_CUSTO_TOTAL_QUANTIDADE_FT receives the line's
                                                            ' VL_CUSTO unchanged. The pointed quantity is that
                                                            ' per-unit quantity times the produced quantity, and
                                                            ' its cost is VL_CUSTO times that product. For
                                                            ' example, 0.5 per unit, 4 produced and cost 3 give
                                                            ' 2 and 6. Decimal commas are replaced with dots.
                                                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " & _
                                                                            "( " & _
                                                                            "CD_ENTRADA, " & _
                                                                            "CD_MATERIAL, " & _
                                                                            "CD_ITEM, " & _
                                                                            "CD_ITEM_PRODUZIDO, " & _
                                                                            "CD_LOTE, " & _
                                                                            "CD_USUARIO, " & _
                                                                            "CD_USUARIOAT, " & _
                                                                            "DS_MATERIAL, " & _
                                                                            "DS_UNIDADE, " & _
                                                                            "VL_CUSTO_MEDIO, " & _
                                                                            "NR_QUANTIDADE_FT, " & _
                                                                            "VL_CUSTO_TOTAL_QUANTIDADE_FT, " & _
                                                                            "NR_QUANTIDADE_APONTADA, " & _
                                                                            "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " & _
                                                                            "CD_ALMOXARIFADO" & _
                                                                            ")" & _
                                                                            "VALUES " & _
                                                                            "(" & vCod_Ordem_Producao & ", " & _
                                                                            "" & .Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " & _
                                                                            "" & vCod_Ordem_Producao_Produto_Produzido & ", " & _
                                                                            "" & vCod_Item_Produzido & ", " & _
                                                                            "" & IIf(IsNumeric(vCod_Lote_Produzido_Formatado), vCod_Lote_Produzido_Formatado, "NULL") & ", " & _
                                                                            "" & Codigo_Usuario & ", " & _
                                                                            "" & Codigo_Usuario & ", " & _
                                                                            "'" & Replace(.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " & _
                                                                            "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " & _
                                                                            "" & Replace(CDbl(vVl_Custo_Medio_Produto_Consumo), ",", ".") & ", " & _
                                                                            "" & Replace(CDbl(vNr_Qtd), ",", ".") & ", " & _
                                                                            "" & Replace(CDbl(.Fields("VL_CUSTO").Value), ",", ".") & ", " & _
                                                                            "" & Replace((CDbl(vNr_Qtd) * CDbl(vQt_Produto_Produzido)), ",", ".") & ", " & _
                                                                            "" & Replace(CDbl(.Fields("VL_CUSTO").Value * (CDbl(vNr_Qtd) * CDbl(vQt_Produto_Produzido))), ",", ".") & ", " & _
                                                                            IIf(Trim(vCod_Almoxarifado) = "", "NULL", .Fields("CD_ALMOXARIFADO").Value) & ")")

                                                            ' Each technical-sheet line takes the next CD_ITEM
                                                            ' within this order's consumption rows.
                                                            vCod_Ordem_Producao_Produto_Produzido = vCod_Ordem_Producao_Produto_Produzido + 1

                                                            .MoveNext()

                                                        End While
                                                    End If

                                                    ' The recordset is closed for each produced row
                                                    ' before the next one opens a new one.
                                                    .Close()
                                                    rsFicha_Tecnica = Nothing
                                                End With

                                            End If

                                            ' Advances the produced rows whether or not the
                                            ' material code was numeric, so a non-numeric code
                                            ' cannot stall the loop.
                                            .MoveNext()

                                        End While

                                    Else
                                        ' These locals are scoped to this block. Clearing them has
                                        ' no effect outside it.
                                        vCod_Produto_Produzido = ""
                                        vQt_Produto_Produzido = ""
                                        vCod_Item_Produzido = ""
                                    End If

                                    .Close()
                                    rsProduto_Produzir = Nothing
                                End With

                            End If

                        End If

                        ' Advances the sales order items whatever happened to the current row, so
                        ' each matching item is processed once.
                        .MoveNext()

                    End While
                Else

                    ' The warning appears only when a type filter is configured. With no filter
                    ' and no items, the method ends with no message.
                    If Trim(Ds_Tipo_Item_OP) <> "" Then
                        MsgBox("Nenhum Produto Localizado para Gerar Ordem de Produção!" & vbNewLine & "Tipo de Item Configurado: " & Ds_Tipo_Item_OP & vbNewLine & "Verifique as Configurações do Pedido.", 48, My.Application.Info.Title)
                    End If

                End If

                .Close()
                rsPedido = Nothing

            End With

            ' The message text is non-empty only after at least one header insert has run.
            If Trim(vMsg_Erro) <> "" Then

                If Not X_Exportar_OBS_Ordem_Producao Then

                    frm_Principal.st_Status.Text = "Aguarde... Limpando Observações de Acordo com a Configuração"
                    Application.DoEvents()

                    ' The trigger is disabled around the update, and Finally turns it back on even
                    ' if the update throws. The update clears DS_OBS on every production order of
                    ' this sales order, including any created earlier.
                    CnBanco.Execute("DISABLE TRIGGER TRG_TBL_ORDEM_PRODUCAO_REGATUALIZAR ON TBL_ORDEM_PRODUCAO")

                    Try
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET DS_OBS = NULL WHERE CD_PEDIDO = " & CLng(Me.lbl_Cod.Text))
                    Finally
                        CnBanco.Execute("ENABLE TRIGGER TRG_TBL_ORDEM_PRODUCAO_REGATUALIZAR ON TBL_ORDEM_PRODUCAO")
                    End Try

                End If

                ' Style 64 shows the summary with the information icon, where the earlier messages
                ' use the warning style 48.
                MsgBox(vMsg_Erro, 64, My.Application.Info.Title)

            End If

            ' vCod_Ordem_Producao holds the last order created, so only that one is opened when
            ' several were generated.
            If IsNumeric(vCod_Ordem_Producao) Then
                Codigo_Pesquisado = vCod_Ordem_Producao
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"

                    ' An instance that is still alive is disposed before it is passed to
                    ' CentraMDIFilho.
                    If Not frm_Ordem_Producao.IsDisposed Then
                        frm_Ordem_Producao.Dispose()
                    End If

                    CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)

                End If
            End If

        Catch ex As Exception
            ' Every error in the method, including CLng and CDate conversion failures, is passed
            ' to Trata_Erros together with the method name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
