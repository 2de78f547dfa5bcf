' Saves one line item of a pre-sale into TBL_PDV_PRE_VENDA_ITENS through the ADODB recordset
' TbItens, using values typed into the form. The routine first makes sure a header exists, saving
' it through Gravar(0) when needed. It then validates the fields, checks stock and discount rules,
' and inserts or updates the item row. After the write it reloads the grid and totals and may
' reapply a payment-method discount to the header. The shared state is carried by form controls:
' lbl_Cod holds the header code, lbl_ID holds the item's CD_ID (a non-numeric value means a new
' item) and ed_Item holds the item sequence. Any exception cancels pending edits on TbItens and
' goes to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando only decides what happens after a successful save; the body acts on value 0 alone,
    ''' clearing the fields through Novo_Itens(0).
    ''' </summary>
    Private Sub Gravar_Itens(ByVal Comando As Byte)

        Try

            'COMANDO => 0 = Salvar e Novo
            '           1 = Salvar e Sair
            '           2 = Excluir

            If Not IsNumeric(lbl_Cod.Text) Then
                'Grava CABEÇALHO
                Gravar(0)
                ' Gravar(0) is expected to put the new header code into lbl_Cod. If lbl_Cod is
                ' still not numeric, the header was not saved and the item would have no
                ' CD_PRE_VENDA to attach to.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If

            ' A disabled save button ends the routine here, even when the header was just written
            ' above.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            Dim X_SQL As String

            ' The header discount is zeroed in the database and on screen before every item save.
            ' When X_Usa_Desconto_Valor is set it is recomputed near the end from the new product
            ' total. Requery makes TbCabecalho see the changed column.
            If IsNumeric(lbl_Cod.Text) Then
                CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = 0 WHERE CD_PRE_VENDA = " & lbl_Cod.Text)
                txt_VlDesconto.Text = "0,00"
                TbCabecalho.Requery()
            End If

            ' Setting the status text and calling DoEvents lets the status bar repaint before the
            ' checks run on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control on frm_Principal.ErrorProvider and does not
            ' exit, so several problems pile up and are reported together by
            ' Verifica_ErrorProvider further down. CDbl on the numeric text boxes throws on
            ' non-numeric text, which lands in the Catch.
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Example: a total of 100,00 with an item discount of 120,00 flags the discount field,
            ' while a discount of exactly 100,00 passes.
            If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "Valor do Desconto não pode ser Maior que o Valor Total.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_PrDesconto_Item.Text) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto não pode ser Maior que 100%.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The duplicate-product check reports through the error on txt_Produto. Unlike the
            ' other checks, a non-empty error here stops the save at once with its own message.
            Verifica_Permite_Item_Duplicado(Me.lbl_ID.Text, Me.txt_Produto, "CD_PRODUTO", Me.dgv_Detalhamento, False)
            If frm_Principal.ErrorProvider.GetError(Me.txt_Produto) <> "" Then
                MsgBox("Não é possível inserir itens duplicados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A user limit of zero or less turns this check off. Example: with a limit of 10 and
            ' an item discount of 12, the user is asked whether to authorize. frm_Chamou tells
            ' frm_Autoriza_Credito which screen called it, and X_Autorizou_Credito carries back
            ' the result. A granted authorization clears the error on the field; a refusal or a
            ' "No" answer leaves it set.
            If CDbl(Me.Pr_Maximo_Desconto_Usuario) > 0 Then
                If CDbl(Me.txt_PrDesconto_Item.Text) > CDbl(Me.Pr_Maximo_Desconto_Usuario) Then
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & _
                    "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        frm_Chamou = Me.Name + "_Desconto_Maximo"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' The reason box is shown only in the below-minimum-price case named in its message.
            ' While it is visible, a blank or whitespace-only reason is an error.
            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This second duplicate check uses column CD_MATERIAL, and its result is not tested
            ' here. Any error it sets is caught by the general ErrorProvider gate below.
            Verifica_Permite_Item_Duplicado(Me.lbl_ID.Text, Me.txt_Produto, "CD_MATERIAL", Me.dgv_Detalhamento, False)

            ' If the salesperson discount check fails, both item discount fields are reset to zero
            ' and reformatted. The save then stops so the user sees the new values before trying
            ' again.
            If Not Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto_Item, 0) Then
                Me.txt_PrDesconto_Item.Text = 0
                Me.txt_VlDesconto_Item.Text = 0
                Formata_Campos()
                Exit Sub
            End If


            ' This is the single gate for every ErrorProvider mark set above; focus moves to a
            ' flagged control so the user can correct it.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Formata_Campos runs before these last checks, so quantity, unit price and total are
            ' tested after formatting. Unlike the earlier checks, each of these exits as soon as
            ' it fails.
            Formata_Campos()

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If CDbl(ed_VlTotal.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "O Valor Total deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Produto."
            Application.DoEvents()

            ' The product code is rendered with the invariant culture so the SQL filters built
            ' from it contain no locale-specific characters. The service flag is read from
            ' TBL_MATERIAIS.X_SERVICO for that code.
            Dim Cd_Produto As Long = CLng(txt_Produto.Text)

            Dim X_Produto_Servico As Boolean = CBool(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cd_Produto.ToString(Globalization.CultureInfo.InvariantCulture), "", ""))
            Dim X_Combo As String = Microsoft.VisualBasic.Right(Me.lbl_Cliente.Text, 2)

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Dim rsEstoque As New DataSet
            Dim rsEstoquePreVendas As String

            ' rsEstoquePreVendas starts as the typed quantity. For a new item only (lbl_ID not
            ' numeric), it adds the grid rows holding the same product, so the whole amount asked
            ' for in this pre-sale is compared with stock. Example: typing 3 with grid rows of 2
            ' and 4 for that product gives 9. When editing an existing item, only the typed
            ' quantity is used.
            rsEstoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
            rsEstoquePreVendas = txt_NrQuantidade.Text

            If dgv_Detalhamento.RowCount > 0 Then

                For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                    If Not IsNumeric(lbl_ID.Text) Then
                        If dgv_Detalhamento.Rows(i).Cells("CD_PRODUTO").Value = txt_Produto.Text Then
                            rsEstoquePreVendas = CDbl(rsEstoquePreVendas) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value)
                        End If
                    End If
                Next

            End If

            ' Stock is read from NR_ESTOQUE in the first row of the first table. If
            ' Get_Estoque_Produto returns no table or no rows, this check is skipped and saving
            ' continues.
            If Me.X_Valida_Estoque Then
                If rsEstoque.Tables.Count > 0 Then
                    If rsEstoque.Tables(0).Rows.Count > 0 Then
                        If CDbl(rsEstoquePreVendas) > CDbl(rsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & _
                                     "Quantidade Disponível: " & Format(CDbl(rsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()), "Standard") & vbNewLine & _
                                     "Quantidade Solicitada: " & Format(CDbl(rsEstoquePreVendas), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_NrQuantidade.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim QuantidadeEstoquePreVendas As String

            ' This adds quantities held by other pre-sales, summing NR_QUANTIDADE for the same
            ' product with CD_STATUS = 1. The current pre-sale is excluded by the code in
            ' txt_Codigo, which falls back to 0 when that text is not a number.
            If Me.validarEstoqueOutrasPreVenda Then
                Dim Cd_Pre_Venda_Atual As Long = 0
                Long.TryParse(Trim(txt_Codigo.Text), Cd_Pre_Venda_Atual)

                QuantidadeEstoquePreVendas = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PDV_PRE_VENDA_ITENS", "CD_PRODUTO = " & Cd_Produto.ToString(Globalization.CultureInfo.InvariantCulture) & " AND CD_STATUS = 1 AND CD_PRE_VENDA <> " & Cd_Pre_Venda_Atual.ToString(Globalization.CultureInfo.InvariantCulture))

                ' A non-numeric sum, such as one from no matching rows, is treated as zero.
                ' Example: stock 10, other pre-sales 6 and a request of 5 give 11, which is more
                ' than 10, so the save is blocked and the message shows 4 available.
                If Not IsNumeric(QuantidadeEstoquePreVendas) Then QuantidadeEstoquePreVendas = "0"

                If rsEstoque.Tables.Count > 0 AndAlso rsEstoque.Tables(0).Rows.Count > 0 AndAlso CDbl(rsEstoquePreVendas) + CDbl(QuantidadeEstoquePreVendas) > CDbl(rsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) Then

                    MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                             "Quantidade Estoque: " & Format(CDbl(rsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()), "Standard") & vbNewLine &
                             "Outras Pré-Vendas: " & Format(CDbl(QuantidadeEstoquePreVendas), "Standard") & vbNewLine &
                             "Quantidade Disponível: " & Format(CDbl(rsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(QuantidadeEstoquePreVendas), "Standard") & vbNewLine &
                             "Quantidade Solicitada: " & Format(CDbl(rsEstoquePreVendas), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    txt_NrQuantidade.Focus()
                    Loading_Fim(False)
                    Exit Sub

                End If

            End If

            ' The minimum-price check runs only for non-promotional products, and only when the
            ' reason box is hidden, because a visible box already required a reason above.
            If Not Me.X_Produto_Promocao Then
                If Not txt_Motivo_VlUnitario.Visible Then
                    If Not Get_Valor_Minimo_Venda() Then
                        Exit Sub
                    End If
                End If
            End If

            'VERIFICA O PERCENTUAL DE DESCONTO PARA CADA MARCA SELECIONADA
            If Not Get_Desconto_Marca(Me, txt_PrDesconto_Item.Text, txt_FrPagto.Text, txt_Produto.Text) Then
                ' Focus moves back to the discount field only when it is enabled, so the user can
                ' correct a discount the brand rules rejected.
                If txt_PrDesconto_Item.Enabled = True Then
                    txt_PrDesconto_Item.Focus()
                End If
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            With TbItens

                ' State 0 means the recordset is closed. Filtering on CD_PRE_VENDA = 0 opens it
                ' with the item columns but no rows, ready for AddNew.
                If .State = 0 Then
                    'Recordset CLOSED
                    X_SQL = "SELECT CD_ID, " & _
                                  "CD_PRE_VENDA, " & _
                                  "CD_USUARIO, " & _
                                  "CD_USUARIOAT, " & _
                                  "CD_NOME_PROMOCAO, " & _
                                  "DT_INICIO_PROMOCAO, " & _
                                  "DT_FIM_PROMOCAO, " & _
                                  "CD_TABELA_PRECO, " & _
                                  "CD_ITEM, " & _
                                  "CD_PRODUTO, " & _
                                  "NR_QUANTIDADE, " & _
                                  "VL_UNITARIO, " & _
                                  "VL_TOTAL, " & _
                                  "VL_DESCONTO, " & _
                                  "PR_DESCONTO, " & _
                                  "DT_CADASTRO, " & _
                                  "DT_ATUALIZACAO, " & _
                                  "DS_MOTIVO_VL_UNITARIO, " & _
                                  "X_PROMOCAO, " & _
                                  "DS_DESCONTO_CASCATA, " & _
                                  "CD_LOTE " & _
                                  "FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = 0)"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbItens, X_SQL)
                    X_SQL = String.Empty
                Else
                    ' An open recordset is always closed and reopened. A new item gets the same
                    ' empty result set as above; an existing item gets its one row, keyed by
                    ' header code and CD_ITEM, which is then edited in place.
                    .Close()

                    If Not IsNumeric(lbl_ID.Text) Then
                        X_SQL = "SELECT CD_ID, " & _
                                      "CD_PRE_VENDA, " & _
                                      "CD_USUARIO, " & _
                                      "CD_USUARIOAT, " & _
                                      "CD_NOME_PROMOCAO, " & _
                                      "DT_INICIO_PROMOCAO, " & _
                                      "DT_FIM_PROMOCAO, " & _
                                      "CD_TABELA_PRECO, " & _
                                      "CD_ITEM, " & _
                                      "CD_PRODUTO, " & _
                                      "NR_QUANTIDADE, " & _
                                      "VL_UNITARIO, " & _
                                      "VL_TOTAL, " & _
                                      "VL_DESCONTO, " & _
                                      "PR_DESCONTO, " & _
                                      "DT_CADASTRO, " & _
                                      "DT_ATUALIZACAO, " & _
                                      "DS_MOTIVO_VL_UNITARIO, " & _
                                      "X_PROMOCAO, " & _
                                      "DS_DESCONTO_CASCATA, " & _
                                      "CD_LOTE " & _
                                      "FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = 0)"

                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbItens, X_SQL)
                        X_SQL = String.Empty
                    Else
                        X_SQL = "SELECT CD_ID, " & _
                                  "CD_PRE_VENDA, " & _
                                  "CD_USUARIO, " & _
                                  "CD_USUARIOAT, " & _
                                  "CD_NOME_PROMOCAO, " & _
                                  "DT_INICIO_PROMOCAO, " & _
                                  "DT_FIM_PROMOCAO, " & _
                                  "CD_TABELA_PRECO, " & _
                                  "CD_ITEM, " & _
                                  "CD_PRODUTO, " & _
                                  "NR_QUANTIDADE, " & _
                                  "VL_UNITARIO, " & _
                                  "VL_TOTAL, " & _
                                  "VL_DESCONTO, " & _
                                  "PR_DESCONTO, " & _
                                  "DT_CADASTRO, " & _
                                  "DT_ATUALIZACAO, " & _
                                  "DS_MOTIVO_VL_UNITARIO, " & _
                                  "X_PROMOCAO, " & _
                                  "DS_DESCONTO_CASCATA, " & _
                                  "CD_LOTE " & _
                                  "FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = " & CLng(lbl_Cod.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ") AND (CD_ITEM = " & CLng(ed_Item.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"

                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbItens, X_SQL)
                        X_SQL = String.Empty
                    End If
                End If

                ' Only new rows set CD_USUARIO and take the next CD_ITEM for this pre-sale from
                ' Busca_MaxItem. Updates keep the creator and item number they already have.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & lbl_Cod.Text)
                End If

                Dim Vetor_Produto() As String = Split(Me.lbl_Produto.Text, "  Vl. Venda Dois: ")

                ' These fields are written on both insert and update, and CD_USUARIOAT records the
                ' user making this save. CDbl reads the text in the current culture, so with a
                ' comma-decimal locale "1,50" is stored as 1.5.
                .Fields("CD_PRE_VENDA").Value = lbl_Cod.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_PRODUTO").Value = txt_Produto.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Item.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Item.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)

                ' Optional text and code columns get DBNull when the screen value is blank or not
                ' numeric, rather than an empty string or zero.
                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                Else
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                End If

                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                If IsNumeric(txtLote.Text) Then
                    .Fields("CD_LOTE").Value = txtLote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If

                ' X_PROMOCAO is stored as 1 or 0, mirroring the form's X_Produto_Promocao flag.
                If Not X_Produto_Promocao Then
                    .Fields("X_PROMOCAO").Value = 0
                Else
                    .Fields("X_PROMOCAO").Value = 1
                End If

                If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                    .Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
                Else
                    .Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
                End If

                ' An empty Promocao is created when none is set so that its properties can be
                ' read. A code that is not numeric, or a date that is not valid, becomes DBNull in
                ' its column.
                If Me.Promocao Is Nothing Then Me.Promocao = New Promocao
                If IsNumeric(Me.Promocao.CodigoPromocao) Then .Fields("CD_NOME_PROMOCAO").Value = Me.Promocao.CodigoPromocao Else .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value

                If IsDate(Me.Promocao.DataInicio) Then .Fields("DT_INICIO_PROMOCAO").Value = Me.Promocao.DataInicio Else .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                If IsDate(Me.Promocao.DataFim) Then .Fields("DT_FIM_PROMOCAO").Value = Me.Promocao.DataFim Else .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value

                ' DT_ATUALIZACAO comes from the server clock through Busca_DataHora_Servidor, not
                ' the local one. Update then writes the row through the recordset.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new item, CD_ID is read back from TbItens into lbl_ID, so a later save of the
            ' same screen updates this row instead of inserting another. For an existing item, the
            ' current screen values are compared with the earlier snapshot and changes are logged,
            ' but only when that snapshot holds more than one entry.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbItens.Fields("CD_ID").Value
            Else
                'Carrega Vetor com Dados Atuais da Tela
                Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
                'Chama função para Gravar Log de Alterações
                If Vetor_Dados_Anterior_Itens.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_PRE_VENDA_ITENS", lbl_ID.Text, Vetor_Dados_Atual_Itens, Vetor_Dados_Anterior_Itens)
            End If

            ' The grid and totals are reloaded first so that ed_VlProdutos holds the new product
            ' sum used for the discount below.
            Carrega_Grid_Itens()
            Carrega_Totais_NF()

            ' The payment-method percentage is applied to the product total. Example: 200,00 at 5%
            ' gives 10,00. The comma is swapped for a dot so SQL reads the value as a decimal, and
            ' then totals and TbCabecalho are refreshed. A percentage of zero leaves the header
            ' discount at the zero set at the start.
            If Me.X_Usa_Desconto_Valor Then
                Dim PrDesconto_Valor_Forma_Pagamento As String = Get_Desconto_Valor_Forma_Pagamento(Me, txt_FrPagto.Text, ed_VlProdutos.Text)

                If CDbl(PrDesconto_Valor_Forma_Pagamento) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(PrDesconto_Valor_Forma_Pagamento) / 100)
                    CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = " & Replace(txt_VlDesconto.Text, ",", ".") & " WHERE CD_PRE_VENDA = " & lbl_Cod.Text)
                    Carrega_Totais_NF()
                    TbCabecalho.Requery()
                End If

            End If

            ' Only command 0 clears the item fields for the next entry; txt_DescCampo is reset
            ' along with them.
            If Comando = 0 Then
                'SALVAR E NOVO
                Novo_Itens(0)
                txt_DescCampo = ""
            End If

            ' Focus returns to the product field only when it is enabled, so the next item can be
            ' typed straight away.
            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            ' A pending AddNew or edit is cancelled only when the recordset is open (State 1) and
            ' positioned on a record, so the next save does not start from a half-filled buffer.
            If TbItens.State = 1 AndAlso Not TbItens.BOF AndAlso Not TbItens.EOF Then TbItens.CancelUpdate()
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
