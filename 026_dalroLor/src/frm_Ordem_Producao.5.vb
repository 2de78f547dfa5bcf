' Builds and copies the material-consumption and balance records of a production order, and
' handles the form's closing and keyboard events. Ficha_Tecnica reads the produced items of the
' order in Variaveis.Codigo_Pesquisado. For each item it reads the technical-sheet materials
' marked for production and inserts one consumption row per material, scaling quantity and cost by
' the produced quantity. Gerar_OP_Diferenca_Solicitada works inside a transaction: it copies the
' order shown in lbl_Cod into a new order and points Variaveis.Codigo_Pesquisado at the new key.
' It then copies every produced item with its requested-minus-produced balance, and every
' consumption row of that item scaled by the same balance. All SQL runs on the shared connection
' ConexaoBd.CnBanco, and progress is shown in frm_Principal's status bar, with DoEvents so the
' window repaints.
Imports ADODB

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the order whose key is in Variaveis.Codigo_Pesquisado and only adds rows; existing
    ''' consumption rows are left as they are. The item numbering continues after them. Any
    ''' exception ends both loops and goes to Trata_Erros, and rows inserted before it are not
    ''' removed here.
    ''' </summary>
    Private Sub Ficha_Tecnica()
        Try

            Dim RsItens_FT As New Recordset
            Dim Sql_Itens_FT As String = ""
            ' Holds the per-unit quantity as a String, later turned into a number with CDbl. With
            ' a comma-decimal culture a value of 2.5 becomes the text "2,5", which Replace turns
            ' into "2.5" for the SQL text.
            Dim Quantidade As String = ""

            With RsItens_FT
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' A client-side cursor makes RecordCount return the real row count, which the
                ' RecordCount > 0 tests below rely on.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The order key is concatenated unquoted, so Codigo_Pesquisado must hold a numeric
                ' key.
                Sql_Itens_FT = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA, CD_LOTE FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Variaveis.Codigo_Pesquisado

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsItens_FT, Sql_Itens_FT)
                Sql_Itens_FT = String.Empty

                ' An order with no produced items inserts nothing and goes straight to closing the
                ' recordset.
                If .RecordCount > 0 Then
                    .MoveFirst()

                    Do While Not .EOF

                        ' A new recordset is created for each produced item and released at the
                        ' end of that iteration.
                        Dim RsFicha_Tecnica As New Recordset

                        With RsFicha_Tecnica
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If

                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            ' Selects, from the technical sheet of the material on the current
                            ' produced-item row, only the materials with X_USADO_PRODUCAO = 1.
                            Sql_Itens_FT = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & RsItens_FT.Fields("CD_MATERIAL").Value

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsFicha_Tecnica, Sql_Itens_FT)
                            Sql_Itens_FT = String.Empty

                            If .RecordCount > 0 Then
                                .MoveFirst()

                                ' DoEvents lets the status text repaint, and also processes
                                ' pending window messages while the loop is still running.
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                                Application.DoEvents()

                                ' Numbers the new consumption rows after those already stored for
                                ' this order and produced item. If 3 rows exist, the first
                                ' material gets 4, and CodigoItem += 1 gives the next one 5. The
                                ' count is taken once per produced item.
                                Dim CodigoItem As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Variaveis.Codigo_Pesquisado & " AND CD_ITEM_PRODUZIDO = " & RsItens_FT.Fields("CD_ITEM").Value) + 1
                                Dim CodigoAlmoxarifado As String = ""

                                Do While Not .EOF
                                    ' A null or non-numeric NR_QUANTIDADE falls back to a quantity
                                    ' of 1 per produced unit.
                                    Quantidade = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("NR_QUANTIDADE").Value, 1)

                                    ' When the sheet row has a rule in DS_REGRA_TABELA, the rule's
                                    ' result replaces the quantity. The rule receives the sheet
                                    ' material, the rule text and the produced quantity.
                                    If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                        Quantidade = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, RsItens_FT.Fields("NR_QUANTIDADE_PRODUZIDA").Value)
                                    End If

                                    ' Only a numeric warehouse code is kept. Otherwise the empty
                                    ' string makes the insert write NULL for CD_ALMOXARIFADO.
                                    If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                                        CodigoAlmoxarifado = .Fields("CD_ALMOXARIFADO").Value
                                    Else
                                        CodigoAlmoxarifado = ""
                                    End If

                                    Dim CustoMedio As String = "0"

                                    ' The average cost for the material in the current branch
                                    ' comes back as text. Commas become dots so the SQL reads it
                                    ' as a decimal literal; for example "12,5" becomes 12.5.
                                    CustoMedio = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Variaveis.Codigo_Filial), ",", ".")

                                    ' Writes one consumption row. NR_QUANTIDADE_FT is the per-unit
                                    ' quantity and VL_CUSTO_TOTAL_QUANTIDADE_FT is the sheet's
                                    ' VL_CUSTO, unscaled. NR_QUANTIDADE_APONTADA is quantity ×
                                    ' produced, and the apontada cost is VL_CUSTO × that product.
                                    ' Example: quantity 2, produced 10 and VL_CUSTO 3 give 2, 3,
                                    ' 20 and 60. Lot and warehouse become NULL when not numeric.
                                    ' Text fields have single quotes doubled, and & "" turns a
                                    ' DBNull description into an empty string.
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (" & _
                                                                                                   "CD_ENTRADA, " & _
                                                                                                   "CD_MATERIAL, " & _
                                                                                                   "CD_ITEM, " & _
                                                                                                   "CD_ITEM_PRODUZIDO, " & _
                                                                                                   "CD_LOTE, " & _
                                                                                                   "CD_ALMOXARIFADO, " & _
                                                                                                   "CD_USUARIO, " & _
                                                                                                   "CD_USUARIOAT, " & _
                                                                                                   "DS_MATERIAL, " & _
                                                                                                   "DS_UNIDADE, " & _
                                                                                                   "VL_CUSTO_MEDIO, " & _
                                                                                                   "NR_QUANTIDADE_FT, " & _
                                                                                                   "VL_CUSTO_TOTAL_QUANTIDADE_FT, " & _
                                                                                                   "NR_QUANTIDADE_APONTADA, " & _
                                                                                                   "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" & _
                                                        "VALUES " & _
                                                                                                "(" & Variaveis.Codigo_Pesquisado & ", " & _
                                                                                                      RsFicha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " & _
                                                                                                      CodigoItem & ", " & _
                                                                                                      RsItens_FT.Fields("CD_ITEM").Value & ", " & _
                                                                                                      IIf(IsNumeric(RsItens_FT.Fields("CD_LOTE").Value), RsItens_FT.Fields("CD_LOTE").Value, "NULL") & ", " & _
                                                                                                      IIf(IsNumeric(CodigoAlmoxarifado), CodigoAlmoxarifado, "NULL") & ", " & _
                                                                                                      Variaveis.Codigo_Usuario & ", " & _
                                                                                                      Variaveis.Codigo_Usuario & ", " & _
                                                                                                      "'" & Replace(RsFicha_Tecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " & _
                                                                                                      "'" & Replace(RsFicha_Tecnica.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " & _
                                                                                                      CustoMedio & ", " & _
                                                                                                      Replace(CDbl(Quantidade), ",", ".") & ", " & _
                                                                                                      Replace(CDbl(RsFicha_Tecnica.Fields("VL_CUSTO").Value), ",", ".") & ", " & _
                                                                                                      Replace(CDbl(Quantidade * RsItens_FT.Fields("NR_QUANTIDADE_PRODUZIDA").Value), ",", ".") & ", " & _
                                                                                                      Replace(CDbl(RsFicha_Tecnica.Fields("VL_CUSTO").Value * CDbl(Quantidade * RsItens_FT.Fields("NR_QUANTIDADE_PRODUZIDA").Value)), ",", ".") & ")")
                                    ' Gives the next material of the same produced item a distinct
                                    ' CD_ITEM.
                                    CodigoItem += 1

                                    ' Inside the inner With, this advances the technical-sheet
                                    ' rows.
                                    .MoveNext()
                                Loop
                            End If

                            'Finaliza o Recordset
                            .Close()

                            ' Drops the reference, so the next produced item starts with a fresh
                            ' Recordset from its own New.
                            RsFicha_Tecnica = Nothing
                        End With

                        ' After the inner End With, the dot refers to RsItens_FT again, so this
                        ' moves to the next produced item.
                        .MoveNext()
                    Loop
                End If

                'Finaliza o Recordset
                .Close()

                RsItens_FT = Nothing
            End With

        Catch ex As Exception
            ' The method name is appended to the message so the report shows which routine failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new order holding what is still left to produce on the current order, within one
    ''' transaction. On success, Variaveis.Codigo_Pesquisado holds the new order's key. On any
    ''' exception the transaction is cancelled and the error is reported.
    ''' </summary>
    Private Sub Gerar_OP_Diferenca_Solicitada()
        Try
            ' Without a numeric key in lbl_Cod there is no saved order to copy. That text is also
            ' concatenated into every query below.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter does not create the
            ' order.
            If MsgBox("Quantidade Solicitada a Produzir Inferior ao Solicitado!" & vbCrLf & vbCrLf & _
                      "CONFIRMA GERAR ORDEM DE PRODUÇÃO DO SALDO A PRODUZIR?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' If the transaction cannot be started, nothing is written.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando - Cabeçalho."
            ' The header insert below copies company, branch, customer, dates, notes, value,
            ' comments and carrier from the current order. It writes the current user into both
            ' user columns and GETDATE() into both timestamps. CD_STATUS and CD_ORIGEM_DADOS get
            ' 1, and CD_ORDEM_ANTERIOR gets the current order's key.
            Application.DoEvents()

            'Deverá gerar OP do Saldo a Produzir.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (" & _
                                                               "CD_USUARIO, " & _
                                                               "CD_USUARIOAT, " & _
                                                               "CD_EMPRESA, " & _
                                                               "CD_FILIAL, " & _
                                                               "CD_STATUS, " & _
                                                               "CD_CLIENTE, " & _
                                                               "CD_ORDEM_ANTERIOR, " & _
                                                               "DT_ENTREGA, " & _
                                                               "DT_ENTRADA, " & _
                                                               "DS_OBS, " & _
                                                               "DT_CADASTRO, " & _
                                                               "DT_ATUALIZACAO, " & _
                                                               "VL_ORDEM_PRODUCAO, " & _
                                                               "DS_COMENTARIOS, " & _
                                                               "CD_TRANSPORTADOR, " & _
                                                               "CD_ORIGEM_DADOS)" & _
                    "SELECT                          " & _
                                                               Variaveis.Codigo_Usuario & ", " & _
                                                               Variaveis.Codigo_Usuario & ", " & _
                                                               "CD_EMPRESA, " & _
                                                               "CD_FILIAL, " & _
                                                               "1, " & _
                                                               "CD_CLIENTE, " & _
                                                               lbl_Cod.Text & ", " & _
                                                               "DT_ENTREGA, " & _
                                                               "DT_ENTRADA, " & _
                                                               "DS_OBS, " & _
                                                               "GETDATE(),   " & _
                                                               "GETDATE(),      " & _
                                                               "VL_ORDEM_PRODUCAO, " & _
                                                               "DS_COMENTARIOS, " & _
                                                               "CD_TRANSPORTADOR, " & _
                                                               "1 " & _
                    "FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")
            ' Read right after the header insert, before any other insert. The key it returns
            ' becomes CD_ENTRADA of every item and consumption row copied below.
            Variaveis.Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_PRODUCAO")

            'Seria correto transferir estes Itens para uma OP em Aberto
            Dim TbItens_OP_Prod As New Recordset
            ' Both recordsets are prepared once with client cursors. The consumption recordset is
            ' then reopened for each produced item.
            With TbItens_OP_Prod
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim TbItens_OP_Consumo As New Recordset
            With TbItens_OP_Consumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gerando - Produtos Produzidos."
            Application.DoEvents()

            With TbItens_OP_Prod
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Reads the produced items of the original order, not the new one.
                Dim Sql_Produtos_Produzidos As String = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens_OP_Prod, Sql_Produtos_Produzidos)
                Sql_Produtos_Produzidos = String.Empty


                ' If the original order has no produced items, only the header is copied before
                ' the commit.
                If .RecordCount > 0 Then
                    Dim Item_Produzido As Long = 0
                    Dim Quantidade_Produzir As String = ""
                    Dim CustoPCP As String = ""

                    'Deverá transferir os Itens À Produzir para OP em Aberto
                    Do While Not TbItens_OP_Prod.EOF
                        frm_Principal.st_Status.Text = "Aguarde... Gerando - Produtos Produzidos."
                        Application.DoEvents()

                        ' Copies the current item into the new order, keeping CD_MATERIAL, CD_ITEM
                        ' and CD_LOTE. Both quantity columns are set to solicitada − produzida;
                        ' for example 100 requested and 70 produced gives 30 in both. A zero or
                        ' negative balance is copied as it is, since nothing filters it out.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (" & _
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
                                                                                              "DT_CADASTRO, " & _
                                                                                              "DT_ATUALIZACAO)" & _
                            "SELECT                                            " & _
                                                                                 Variaveis.Codigo_Pesquisado & ", " & _
                                                                                 "CD_MATERIAL, " & _
                                                                                 "CD_ITEM, " & _
                                                                                 "CD_LOTE, " & _
                                                                                 Variaveis.Codigo_Usuario & ", " & _
                                                                                 Variaveis.Codigo_Usuario & ", " & _
                                                                                 "DS_MATERIAL, " & _
                                                                                 "DS_UNIDADE, " & _
                                                                                 "NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA, " & _
                                                                                 "NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA, " & _
                                                                                 "GETDATE(),   " & _
                                                                                  "GETDATE() " & _
                            " FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbItens_OP_Prod.Fields("CD_ITEM").Value & ")")

                        ' Keeps the item key and its balance for the consumption step below. The
                        ' subtraction uses the same two fields as the SQL above, so 100 − 70
                        ' stores "30".
                        Item_Produzido = .Fields("CD_ITEM").Value
                        Quantidade_Produzir = .Fields("NR_QUANTIDADE_SOLICITADA").Value - .Fields("NR_QUANTIDADE_PRODUZIDA").Value

                        frm_Principal.st_Status.Text = "Aguarde... Gerando - Produto Consumo."
                        Application.DoEvents()

                        'Deverá transferir os Itens Consumidos à Produzir para OP em Aberto
                        With TbItens_OP_Consumo
                            ' The recordset is reused across items and is still open from the
                            ' previous item's query, so it is closed before reopening.
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If

                            ' Consumption rows of the original order that belong to the current
                            ' produced item.
                            Dim Sql_Produtos_Consumidos As String = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM_PRODUZIDO = " & Item_Produzido

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens_OP_Consumo, Sql_Produtos_Consumidos)
                            Sql_Produtos_Consumidos = String.Empty

                            ' An item with no consumption rows is copied without any.
                            If TbItens_OP_Consumo.RecordCount > 0 Then
                                Do While Not TbItens_OP_Consumo.EOF
                                    ' Shows the material code whose average cost is being looked
                                    ' up.
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & TbItens_OP_Consumo.Fields("CD_MATERIAL").Value
                                    Application.DoEvents()

                                    ' Looks up a fresh average cost per material for the current
                                    ' branch, with the comma turned into a dot. The insert below
                                    ' keeps CD_ITEM, CD_LOTE, NR_QUANTIDADE_FT and
                                    ' VL_CUSTO_TOTAL_QUANTIDADE_FT. It sets apontada to FT ×
                                    ' balance and the apontada cost to
                                    ' VL_CUSTO_TOTAL_QUANTIDADE_FT × FT × balance. Example: FT 2,
                                    ' cost 3 and balance 30 give 60 and 180, matching how
                                    ' Ficha_Tecnica scales by produced quantity.
                                    CustoPCP = Replace(Busca_CustoMedio(TbItens_OP_Consumo.Fields("CD_MATERIAL").Value, Variaveis.Codigo_Filial), ",", ".")

                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (" & _
                                                                                                "CD_ENTRADA, " & _
                                                                                                "CD_MATERIAL, " & _
                                                                                                "CD_ITEM, " & _
                                                                                                "CD_LOTE, " & _
                                                                                                "CD_USUARIO, " & _
                                                                                                "CD_USUARIOAT, " & _
                                                                                                "DS_MATERIAL, " & _
                                                                                                "DS_UNIDADE, " & _
                                                                                                "DT_CADASTRO, " & _
                                                                                                "DT_ATUALIZACAO, " & _
                                                                                                "NR_QUANTIDADE_FT, " & _
                                                                                                "NR_QUANTIDADE_APONTADA, " & _
                                                                                                "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " & _
                                                                                                "VL_CUSTO_MEDIO, " & _
                                                                                                "VL_CUSTO_TOTAL_QUANTIDADE_FT, " & _
                                                                                                "CD_ITEM_PRODUZIDO, " & _
                                                                                                "DS_OBS)" & _
                                    "SELECT                                  " & _
                                                                                 Variaveis.Codigo_Pesquisado & ", " & _
                                                                                 "CD_MATERIAL, " & _
                                                                                 " CD_ITEM, " & _
                                                                                 "CD_LOTE, " & _
                                                                                 Variaveis.Codigo_Usuario & ", " & _
                                                                                 Variaveis.Codigo_Usuario & ", " & _
                                                                                 "DS_MATERIAL, " & _
                                                                                 "DS_UNIDADE, " & _
                                                                                 "GETDATE(),   " & _
                                                                                 "GETDATE(),      " & _
                                                                                 "NR_QUANTIDADE_FT, " & _
                                                                                 "NR_QUANTIDADE_FT * " & Replace(CDbl(Quantidade_Produzir), ",", ".") & ", " & _
                                                                                 "VL_CUSTO_TOTAL_QUANTIDADE_FT * NR_QUANTIDADE_FT * " & Replace(CDbl(Quantidade_Produzir), ",", ".") & ", " & _
                                                                                  CustoPCP & ", " & _
                                                                                 "VL_CUSTO_TOTAL_QUANTIDADE_FT, " & _
                                                                                 "CD_ITEM_PRODUZIDO, " & _
                                                                                 "DS_OBS " & _
                                    "FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbItens_OP_Consumo.Fields("CD_ITEM").Value & ") AND (CD_ITEM_PRODUZIDO = " & Item_Produzido & ")")

                                    ' Inside With TbItens_OP_Consumo, so this advances the
                                    ' consumption rows.
                                    .MoveNext()
                                Loop
                            End If

                        End With

                        ' Outside the inner With, so this advances TbItens_OP_Prod to the next
                        ' produced item.
                        .MoveNext()
                    Loop
                End If
            End With

            ' Both recordsets are closed only after all inserts have been issued. The consumption
            ' one may still be open from the last item.
            If TbItens_OP_Prod.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbItens_OP_Prod.Close()
            End If
            TbItens_OP_Prod = Nothing

            If TbItens_OP_Consumo.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbItens_OP_Consumo.Close()
            End If
            TbItens_OP_Consumo = Nothing

            ' Commits everything inserted above. If committing fails, the method ends without the
            ' success message.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' Shows the new order's key, now in Variaveis.Codigo_Pesquisado.
            MsgBox("LANÇAMENTO DIFERENÇA DE SALDO GERADA COM SUCESSO!" & vbCrLf & "CÓDIGO: " & Variaveis.Codigo_Pesquisado, MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The cancel runs in its own Try, so a failure while rolling back does not replace the
            ' original error that is reported next.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each form-level recordset that is open and releases its reference, then hands the
    ''' form to Libera_Form. The recordsets are checked in a fixed order, and an exception in any
    ''' step skips the rest and goes to Trata_Erros.
    ''' </summary>
    Private Sub frm_Ordem_Producao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrdem_Producao.State = ObjectStateEnum.adStateOpen Then
                TbOrdem_Producao.Close()
            End If
            TbOrdem_Producao = Nothing

            If TbOrdem_Producao_Total.State = ObjectStateEnum.adStateOpen Then
                TbOrdem_Producao_Total.Close()
            End If
            TbOrdem_Producao_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configurable key codes in Variaveis to the form's actions. Each action runs only
    ''' when Shift is not held. e.Handled stays False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Ordem_Producao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Starts a new record, then puts the cursor on txt_Cliente when that field is
                ' enabled.
                Novo(0)
                If txt_Cliente.Enabled = True Then
                    txt_Cliente.Focus()
                End If
                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, a user with X_ALTERAR permission is offered a save when
                ' btn_Editar is disabled and the code in lbl_Cod exists in TBL_ORDEM_PRODUCAO.
                ' Declining the save clears the error provider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ORDEM_PRODUCAO", "CD_ENTRADA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' When Verifica_ErrorProvider returns True, the search is not opened.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome is set to this form's name before the search window is shown. Localizar
                ' runs after Centra_Pesquisa returns.
                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqOrdem_Producao, "frm_Ordem_Producao", False, False)
                Call Localizar()
                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Cliente before Cancelar runs.
                If txt_Cliente.Enabled = True Then
                    txt_Cliente.Focus()
                End If
                Call Cancelar()
                Exit Sub


            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table and view names that back this form.
                Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO", "SEL_ORDEM_PRODUCAO")


            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing the form raises FormClosed, whose handler above releases the recordsets.
                Me.Close()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press goes to Enter_Tab together with this form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
