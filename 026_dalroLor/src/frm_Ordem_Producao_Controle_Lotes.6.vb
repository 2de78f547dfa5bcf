' Generates production orders from the order open in frm_Pedidos and, when the company asks for
' it, their material consumption. It reads the order items, then, inside one database transaction,
' inserts an order header and one produced-product row for each item. When consumption is enabled,
' it re-reads the produced rows and adds consumption rows built from the lots the current user
' marked in this form's temporary lot-control view. After the commit it shows a summary, may clear
' the order notes with a trigger switched off, and opens the last generated order in
' frm_Ordem_Producao. It depends on shared state: CodigoLancamento, Codigo_Usuario,
' Codigo_Empresa, Codigo_Filial, cnBanco and the frm_Pedidos fields and flags.
Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form


#Region "Método Geração Ordem Produção - Origem Pedidos"
    ''' <summary>
    ''' Any exception raised inside this Try, including CLng on a non-numeric client code or CDbl on
    ''' a null quantity, reaches the Catch below, which cancels the transaction.
    ''' </summary>
    Private Sub GerarOrdemProducaoIndividualOrigemPedido()
        Try
            Dim Sql As String = String.Empty
            Dim DS_MENSAGEM As String = String.Empty
            Dim X_Tipo_Item As String = String.Empty

            ' Each status update is followed by Application.DoEvents so the status bar repaints
            ' during this long synchronous routine.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
            Application.DoEvents()

            'BUSCAR CONFIG PARA EMPRESA SOBRE REGRA DE GERAR MENSAGEM OU NÃO COM O CONSUMO DA OP
            Dim _Gerar_Msg_Dados_Consumo_OP As Boolean = IIf(Trim(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = "True", True, False)

            ' The stock check runs only when the order form asks to finish and validate
            ' consumption stock and the company flag is on. A False result leaves before any
            ' transaction starts, so nothing is written.
            If frm_Pedidos.X_Finaliza_Ordem_Producao And frm_Pedidos.X_Validar_Estoque_Consumo And _Gerar_Msg_Dados_Consumo_OP Then
                If Not Tem_Estoque_Produto_Consumo(CodigoLancamento) Then
                    Exit Sub
                End If
            End If

            If Trim(DS_MENSAGEM) <> "" Then
                MsgBox(DS_MENSAGEM, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                DS_MENSAGEM = ""
            End If

            ' Kept outside the item loop, so after the loop it holds the identity of the last
            ' order header inserted; this value drives the final form opening.
            Dim Codigo_ID As String = ""

            ' Counts produced rows across the whole loop, not per order: the k-th item gets
            ' CD_ITEM k even though each item has its own header.
            Dim n_item As Long = 1

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Pedido."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset

            'ABRE ITENS DO PEDIDO
            Dim WHR As String = "(CD_PEDIDO = " & CodigoLancamento & ")"

            If Trim(X_Tipo_Item) <> "" Then
                Dim v_Tipo As String() = Split(X_Tipo_Item, ";")
                If v_Tipo.Length > 0 Then
                    Dim Num As Long
                    For Num = 0 To v_Tipo.Length - 1
                        If Num = 0 Then
                            WHR += " AND (CD_TIPO_ITEM = '" & v_Tipo(Num) & "'"
                        ElseIf Num = v_Tipo.Length - 1 Then
                            WHR += " OR CD_TIPO_ITEM = '" & v_Tipo(Num) & "')"
                        Else
                            WHR += " OR CD_TIPO_ITEM = '" & v_Tipo(Num) & "'"
                        End If
                    Next
                End If
            End If

            Dim _DS_OBS_Item As String = String.Empty

            With Rst
                .ActiveConnection = cnBanco
                ' A cursor location of 3 is ADO's client-side cursor, which makes RecordCount
                ' return the real row count tested below.
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE " & WHR

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = ""

                If .RecordCount > 0 Then
                    ' The transaction starts only when there are items to convert; if it cannot
                    ' start, the method leaves without writing anything.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    While Not .EOF

                        'INSERE ORDEM DE PRODUÇÃO
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                        Application.DoEvents()

                        ' One header per order item. DS_OBS joins the order note, with single
                        ' quotes doubled and a trailing space, to a fixed suffix: note "urgente"
                        ' on order 55 gives 'urgente IMPORTADO PEDIDO NR. 55'. The delivery date
                        ' fills both DT_ENTREGA and DT_ENTRADA, written as yyyy/MM/dd and parsed
                        ' with CONVERT style 102. Obra and transporter become NULL when their text
                        ' is not numeric.
                        Sql = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO " & _
                                            "(" & _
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
                                            "    CD_TRANSPORTADOR " & _
                                            ")" & _
                                  "VALUES" & _
                                          "(" & _
                                            Codigo_Usuario & ", " & _
                                            Codigo_Usuario & ", " & _
                                            Codigo_Empresa & ", " & _
                                            Codigo_Filial & ", " & _
                                            "19, " & _
                                            "1, " & _
                                            "     " & CLng(frm_Pedidos.txt_Cliente.Text) & ", " & _
                                            "" & IIf(IsNumeric(frm_Pedidos.txt_Obra.Text), frm_Pedidos.txt_Obra.Text, "NULL") & ", " & _
                                            "" & frm_Pedidos.lbl_Cod.Text & ", " & _
                                            "'" & IIf(Trim(frm_Pedidos.txt_OBS.Text) = "", "", Replace(frm_Pedidos.txt_OBS.Text, "'", "''") & " ") & "IMPORTADO PEDIDO NR. " & frm_Pedidos.lbl_Cod.Text & "', " & _
                                            "" & "CONVERT(DATETIME, '" & Format(CDate(frm_Pedidos.txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " & _
                                            "" & "CONVERT(DATETIME, '" & Format(CDate(frm_Pedidos.txt_DtEntrega.Text), "yyyy/MM/dd") & "',102),  " & _
                                            "GETDATE(),   " & _
                                            "GETDATE(),  " & _
                                            "" & IIf(Not IsNumeric(frm_Pedidos.txt_Transportador.Text), "NULL", frm_Pedidos.txt_Transportador.Text) & _
                                       ")"

                        cnBanco.Execute(Sql)

                        ' The new header identity becomes CD_ENTRADA for every child row of this
                        ' item, so it must be read right after this insert on the same connection.
                        Codigo_ID = Busca_Identity("TBL_ORDEM_PRODUCAO")

                        ' TRATA MENSAGEM DE INFORMAÇÃO DE GERAÇÃO DA ORDEM DE PRODUÇÃO
                        If Trim(DS_MENSAGEM) = "" Then
                            DS_MENSAGEM = "Ordem de Produção Gerada com Sucesso!" & vbCrLf & vbCrLf
                        End If

                        DS_MENSAGEM += "Ordem de Produção Número: " & Codigo_ID & vbCrLf

                        ' TRATA OBS DO ITEM POR CÓDIGO CONFIGURADO NA EMPRESA X Gravar_OBS_item-Ordem_Producao
                        If IsNumeric(Codigo_ID) Then

                            ' The variable lives outside the loop and is refreshed only when the
                            ' order form asks to copy item notes; otherwise it stays empty and the
                            ' column gets NULL.
                            If frm_Pedidos.X_Gravar_OBS_Item_Ordem_Producao Then
                                _DS_OBS_Item = IIf(IsDBNull(.Fields("DS_OBS").Value), "", .Fields("DS_OBS").Value)
                            End If

                            ' GRAVA PRODUTO PRODUZIDO
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produtos Produzidos - Itens."
                            Application.DoEvents()

                            ' Produced and requested quantities both take the item's
                            ' NR_QUANTIDADE. Each number goes through CDbl and then Replace of ","
                            ' with ".", so a value shown as 2,5 under a comma-decimal culture
                            ' reaches SQL as 2.5. Null height, width, lot or warehouse become
                            ' NULL.
                            Sql = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                                              "(" & _
                                              "    CD_ENTRADA, " & _
                                              "    CD_MATERIAL, " & _
                                              "    CD_ITEM, " & _
                                              "    CD_LOTE, " & _
                                              "    CD_USUARIO, " & _
                                              "    CD_USUARIOAT, " & _
                                              "    DS_MATERIAL, " & _
                                              "    DS_UNIDADE, " & _
                                              "    NR_QUANTIDADE_PRODUZIDA, " & _
                                              "    NR_QUANTIDADE_SOLICITADA, " & _
                                              "    NR_ALTURA_ITEM, " & _
                                              "    NR_LARGURA_ITEM, " & _
                                              "    DT_CADASTRO, " & _
                                              "    DT_ATUALIZACAO, " & _
                                              "    DS_OBS, " & _
                                              "    CD_ALMOXARIFADO " & _
                                              ")" & _
                                                    "VALUES" & _
                                                    "(" & _
                                                    "" & Codigo_ID & ", " & _
                                                    "" & .Fields("CD_MATERIAL").Value & ", " & _
                                                    "" & n_item & ", " & _
                                                    "" & IIf(IsDBNull(.Fields("CD_LOTE").Value), "NULL", .Fields("CD_LOTE").Value) & ", " & _
                                                    "" & Codigo_Usuario & ", " & _
                                                    "" & Codigo_Usuario & ", " & _
                                                    "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & _
                                                    "'" & .Fields("DS_UNIDADE").Value & "', " & _
                                                    "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                    "" & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                    "" & If(IsDBNull(.Fields("NR_ALTURA_ITEM").Value), "NULL", Replace(CDbl(.Fields("NR_ALTURA_ITEM").Value), ",", ".")) & ", " & _
                                                    "" & If(IsDBNull(.Fields("NR_LARGURA_ITEM").Value), "NULL", Replace(CDbl(.Fields("NR_LARGURA_ITEM").Value), ",", ".")) & ", " & _
                                                    "GETDATE(),   " & _
                                                    "GETDATE()," & _
                                                    "" & IIf(Trim(_DS_OBS_Item) <> "", "'" & Replace(_DS_OBS_Item, "'", "''") & "'", "NULL") & " , " & _
                                                    "" & IIf(IsDBNull(.Fields("CD_ALMOXARIFADO").Value), "NULL", .Fields("CD_ALMOXARIFADO").Value) & _
                                                    ")"

                            cnBanco.Execute(Sql)

                            n_item = n_item + 1

                            ' The consumption step follows the same company flag that gated the
                            ' stock check.
                            If _Gerar_Msg_Dados_Consumo_OP Then
                                Dim _Material_Produzido As String = ""
                                Dim _Qtde_Produto_Produzido As String = ""
                                Dim _Item_ID As String = ""
                                Dim _Qtde_Consumo_FT As String = ""
                                Dim _Item_Consumo As String = ""

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                                Application.DoEvents()

                                Dim Rst3 As New ADODB.Recordset

                                'GERA CONSUMO APÓS A GERAÇÃO DA OP
                                With Rst3
                                    ' These produced rows were inserted in the still-open
                                    ' transaction, and this read uses the same connection, so it
                                    ' sees them.
                                    .ActiveConnection = cnBanco
                                    .CursorLocation = 3

                                    'PROCURA NOVAMENTE PRODUTOS PRIMÁRIOS QUE VIRAM PARA CRIAR A FICHA TÉCNICA E POSSIVEL CONSUMO
                                    Sql = "SELECT CD_MATERIAL, CD_ITEM, CD_LOTE, NR_QUANTIDADE_PRODUZIDA, NR_ALTURA_ITEM, NR_LARGURA_ITEM FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Codigo_ID

                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst3, Sql)

                                    Sql = ""

                                    If .RecordCount > 0 Then

                                        Dim _Cod_Lote_Consumo As String = ""
                                        Dim _Habilitou_Lote_Producao As Boolean = False

                                        Dim _Ds_Config As New DataSet
                                        ' Get_Configuracoes_Padrao_Sistema provides the system
                                        ' flag that decides whether the consumed lot copies the
                                        ' produced lot; an empty result leaves the flag False.
                                        _Ds_Config = Get_Configuracoes_Padrao_Sistema()

                                        If _Ds_Config.Tables.Count > 0 AndAlso _Ds_Config.Tables(0).Rows.Count > 0 Then
                                            _Habilitou_Lote_Producao = CType(_Ds_Config.Tables(0).Rows(0)("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").ToString(), Boolean)
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                                        Application.DoEvents()

                                        ' Consumption item numbers continue after any rows already
                                        ' present for this header and produced item: with none,
                                        ' Busca_Count returns 0 and numbering starts at 1.
                                        _Item_Consumo = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Codigo_ID & " AND CD_ITEM_PRODUZIDO = " & .Fields("CD_ITEM").Value) + 1

                                        While Not .EOF
                                            'LOOP COM ESTRUTURA ATENDIDO PELO PRODUTO PRODUZIDO
                                            _Material_Produzido = CType((.Fields("CD_MATERIAL").Value), String)
                                            _Qtde_Produto_Produzido = CType((.Fields("NR_QUANTIDADE_PRODUZIDA").Value), String)
                                            _Item_ID = CType((.Fields("CD_ITEM").Value), String)

                                            ' Rows whose material code is not numeric get no
                                            ' consumption, and the loop moves to the next produced
                                            ' row.
                                            If IsNumeric(_Material_Produzido) Then
                                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                                Application.DoEvents()

                                                Dim Rst4 As New ADODB.Recordset

                                                'PESQUISANDO FICHA TÉCNICA PARA CREDIAR CONSUMO DA OP
                                                With Rst4
                                                    .ActiveConnection = cnBanco
                                                    .CursorLocation = 3

                                                    ' Only lots flagged X_USADO_PRODUCAO = 1 for this
                                                    ' produced material and item, under the current
                                                    ' user, are consumed. The view is therefore per
                                                    ' user, and the marks must exist before this runs.
                                                    Sql = String.Format("SELECT * FROM DBO.SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL_PRODUZIDO = {0} AND CD_USUARIO = {1} AND CD_ITEM_PRODUZIDO = {2}", _Material_Produzido, Variaveis.Codigo_Usuario, _Item_ID)

                                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst4, Sql)

                                                    Sql = ""

                                                    If .RecordCount > 0 Then
                                                        .MoveFirst()

                                                        While Not .EOF

                                                            'Faz a consulta da quantidade
                                                            _Qtde_Consumo_FT = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_QUANTIDADE", "TBL_MATERIAIS_FICHA_TECNICA", "CD_MATERIAL = " & _Material_Produzido & " AND CD_MATERIAL_FICHA_TECNICA = " & .Fields("CD_MATERIAL_CONSUMO").Value, "", "")
                                                            If _Qtde_Consumo_FT = "" Then
                                                                _Qtde_Consumo_FT = 1
                                                            End If

                                                            'INSERE RELAÇÃO DOS MATERIAIS USADOS NA PRODUÇÃO
                                                            If IsNumeric(.Fields("CD_TABELA").Value) Then
                                                                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                                    Try
                                                                        _Qtde_Consumo_FT = Get_Regra_Tabela_Consumo_Ficha_Tecnica(.Fields("CD_TABELA").Value, .Fields("DS_REGRA_TABELA").Value, Rst3.Fields("NR_ALTURA_ITEM").Value, Rst3.Fields("NR_LARGURA_ITEM").Value, _Qtde_Produto_Produzido, _Material_Produzido)
                                                                    Catch ex As Exception

                                                                    End Try
                                                                End If
                                                            Else
                                                                'PESQUISA REGRA PADRÃO X*Y PARA TROCA DE DDL S/ TABELA
                                                                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                                                    ' Without a table, a present rule computes the
                                                                    ' quantity from the consumed material and the
                                                                    ' produced quantity; without a rule the sheet value
                                                                    ' is kept.
                                                                    _Qtde_Consumo_FT = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_CONSUMO").Value, .Fields("DS_REGRA_TABELA").Value, _Qtde_Produto_Produzido)
                                                                End If
                                                            End If

                                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_CONSUMO").Value
                                                            Application.DoEvents()

                                                            ' The average cost is looked up per consumed
                                                            ' material and branch, and its decimal comma becomes
                                                            ' a dot for the SQL literal.
                                                            Dim _Custo_Medio As String = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_CONSUMO").Value, Codigo_Filial), ",", ".")

                                                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_CONSUMO").Value
                                                            Application.DoEvents()

                                                            'GERAR LOTE DO CONSUMO IGUAL LOTE PRODUZIDO
                                                            _Cod_Lote_Consumo = Convert.ToString(.Fields("CD_LOTE").Value)

                                                            ' With the system flag on and a numeric produced
                                                            ' lot, that lot replaces the marked one, so
                                                            ' consumption and production share a lot number.
                                                            If _Habilitou_Lote_Producao Then
                                                                If IsNumeric(Rst3.Fields("CD_LOTE").Value) Then
                                                                    _Cod_Lote_Consumo = CType(Rst3.Fields("CD_LOTE").Value, String)
                                                                End If
                                                            End If

                                                            Dim _Cod_Almox_Consumo As String = ""

                                                            ' The warehouse is carried over only when warehouse
                                                            ' control is active; an empty value writes NULL in
                                                            ' the insert.
                                                            If X_Usa_Controle_Almoxarifado Then
                                                                _Cod_Almox_Consumo = .Fields("CD_ALMOXARIFADO").Value.ToString()
                                                            End If

                                                            ' NR_QUANTIDADE_FT is the computed sheet quantity
                                                            ' and NR_QUANTIDADE_APONTADA is the quantity from
                                                            ' the lot row. VL_CUSTO_TOTAL_QUANTIDADE_APONTADA is
                                                            ' VL_CUSTO times that quantity, e.g. 2,5 × 4 = 10. A
                                                            ' non-numeric lot is written as NULL.
                                                            Sql = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " & _
                                                                                     "(" & _
                                                                                     "    CD_ENTRADA, " & _
                                                                                     "    CD_MATERIAL, " & _
                                                                                     "    CD_ITEM, " & _
                                                                                     "    CD_ITEM_PRODUZIDO, " & _
                                                                                     "    CD_LOTE, " & _
                                                                                     "    CD_USUARIO, " & _
                                                                                     "    CD_USUARIOAT, " & _
                                                                                     "    DS_MATERIAL, " & _
                                                                                     "    DS_UNIDADE, " & _
                                                                                     "    VL_CUSTO_MEDIO, " & _
                                                                                     "    NR_QUANTIDADE_FT, " & _
                                                                                     "    VL_CUSTO_TOTAL_QUANTIDADE_FT, " & _
                                                                                     "    NR_QUANTIDADE_APONTADA, " & _
                                                                                     "    VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " & _
                                                                                     "    CD_ALMOXARIFADO " & _
                                                                                     ")" & _
                                                                           "VALUES" & _
                                                                                   "(" & _
                                                                                   "" & Codigo_ID & ", " & _
                                                                                   "" & .Fields("CD_MATERIAL_CONSUMO").Value & ", " & _
                                                                                   "" & _Item_Consumo & ", " & _
                                                                                   "" & _Item_ID & ", " & _
                                                                                   "" & IIf(IsNumeric(_Cod_Lote_Consumo), _Cod_Lote_Consumo, "NULL") & ", " & _
                                                                                   "" & Codigo_Usuario & ", " & _
                                                                                   "" & Codigo_Usuario & ", " & _
                                                                                   "'" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & _
                                                                                   "'" & .Fields("DS_UNIDADE").Value & "', " & _
                                                                                   "" & Replace(_Custo_Medio, ",", ".") & ", " & _
                                                                                   "" & Replace(CDbl(_Qtde_Consumo_FT), ",", ".") & ", " & _
                                                                                   "" & Replace(CDbl(.Fields("VL_CUSTO").Value), ",", ".") & ", " & _
                                                                                   "" & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") & ", " & _
                                                                                   "" & Replace(CDbl(.Fields("VL_CUSTO").Value * CDbl(.Fields("NR_QUANTIDADE").Value)), ",", ".") & " , " & _
                                                                                   "" & IIf(Trim(_Cod_Almox_Consumo) = "", "NULL", .Fields("CD_ALMOXARIFADO").Value) & _
                                                                                   ")"

                                                            'GRAVA ITEM DE CONSUMO
                                                            cnBanco.Execute(Sql)

                                                            ' _Item_Consumo is a String, but += with a number
                                                            ' adds numerically, so "1" becomes "2" for the next
                                                            ' consumption row.
                                                            _Item_Consumo += 1

                                                            ' Inside the With Rst4 block, this advances the
                                                            ' lot-control rows of the current produced row.
                                                            Rst4.MoveNext()
                                                        End While
                                                    End If

                                                    .Close()
                                                End With

                                                ' Each produced row opens, closes and releases its
                                                ' own lot-control recordset.
                                                Rst4 = Nothing
                                            End If

                                            'LOOP DE FORMADOR DE ITENS DE CONSUMO
                                            Rst3.MoveNext()
                                        End While
                                    Else
                                        ' When the re-read finds no produced rows, the working
                                        ' values are blanked and no consumption is written.
                                        _Material_Produzido = ""
                                        _Qtde_Produto_Produzido = ""
                                        _Item_ID = ""
                                    End If

                                    .Close()
                                End With

                                Rst3 = Nothing
                            End If
                        End If
                        ' Moves to the next order item, which gets its own header in the next
                        ' pass.
                        .MoveNext()
                    End While

                    ' Commits every header, produced row and consumption row together. If the
                    ' commit fails the method leaves, so no summary is shown and no form is
                    ' opened.
                    If Not Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If
                Else
                    ' An empty result only warns the user when an item type filter was set;
                    ' otherwise nothing is shown and no transaction was opened.
                    If Not Trim(X_Tipo_Item) = "" Then
                        MsgBox("Nenhum Produto Localizado para Gerar Ordem de Produção!" & vbCrLf & "Tipo de Item Configurado: " & X_Tipo_Item & vbCrLf & "Verifique as Configurações do Pedido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If

                .Close()
            End With

            Rst = Nothing


            ' The summary text is filled only when at least one header was inserted, so clearing
            ' notes and the message both need that.
            If Trim(DS_MENSAGEM) <> "" Then

                ' When the order form says notes must not go to production orders, the notes
                ' written in the inserts above are removed afterwards.
                If frm_Pedidos.X_Exportar_OBS_Ordem_Producao = False Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Observações de Acordo com a Configuração"
                    Application.DoEvents()

                    ' LIMPA OBSERVAÇÕES DA OP DE ACORDO COM A CONFIGURAÇÃO PARAMETRIZADA NO PEDIDO
                    cnBanco.Execute("DISABLE TRIGGER TRG_TBL_ORDEM_PRODUCAO_REGATUALIZAR ON TBL_ORDEM_PRODUCAO")

                    Try
                        ' Clears DS_OBS on every production order with this order code, including
                        ' ones generated earlier for the same order.
                        cnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET DS_OBS = NULL WHERE CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text)
                    Finally
                        ' Finally turns the trigger back on even when the UPDATE fails.
                        cnBanco.Execute("ENABLE TRIGGER TRG_TBL_ORDEM_PRODUCAO_REGATUALIZAR ON TBL_ORDEM_PRODUCAO")
                    End Try
                End If

                MsgBox(DS_MENSAGEM, MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' Only the last generated order is opened; Codigo_Pesquisado and frm_Nome are the
            ' shared values the production order form is opened with.
            If IsNumeric(Codigo_ID) Then
                ' Carrega tela cadastro.
                Codigo_Pesquisado = CLng(Codigo_ID)

                If Codigo_Pesquisado > 0 Then
                    ' Configura o nome do form que chamou o cadastro.
                    frm_Nome = "CHAMOU_CADASTRO"
                    ' Any existing instance is disposed before Centra_Pesquisa shows the form, so
                    ' it opens on the new order code.
                    If Not frm_Ordem_Producao.IsDisposed Then
                        frm_Ordem_Producao.Dispose()
                    End If
                    Centra_Pesquisa(frm_Ordem_Producao, "", False, False)
                End If
            End If

        Catch ex As Exception
            ' The transaction is cancelled on any exception, then the message is reported with the
            ' method name as the event origin.
            Call Transacao_Cancelar(Me)
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

#End Region

End Class
