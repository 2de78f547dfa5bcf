' Validates and saves one pre-sale item, then refreshes the item grid and the pre-sale header
' totals. Gravar first checks the on-screen fields: required values, discount limits per user and
' per payment method, credit limit, duplicate products and stock, both alone and together with
' other open pre-sales. Most failures only set an ErrorProvider message, and those messages are
' checked together once before the stock checks. Discount, credit, stock and minimum-price
' failures leave the method straight away. The row is written through an ADODB recordset that
' stays open on the form between saves. After the save, Gravar reloads the grid, recalculates
' totals and resets the header discount. Small helper queries report whether the pre-sale has a
' linked fiscal receipt, is finalized, or is merged.
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms.ListBox
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports AutoMapper

Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    ' The file imports ComboBox/ListBox, whose Format event would shadow Strings.Format; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function

    ''' <summary>
    ''' Kept open across saves: an edit writes to whatever record it is positioned on, while a new
    ''' item reopens it on the empty filter CD_PRE_VENDA = 0 so AddNew starts from an empty set.
    ''' </summary>
    Private TbPre_VendaItens As New Recordset
    Private TbPre_Venda_Total As New Recordset
    Private TbPermissoes As New Recordset
    ' Screen snapshots before and after an edit, compared for the change log.
    Private Vetor_Dados_Atual() As String = {""}
    Private Vetor_Dados_Anterior() As String = {""}
    ''' <summary>
    ''' When True, Gravar skips the minimum sale price check and writes X_PROMOCAO = 1.
    ''' </summary>
    Private X_Produto_Promocao As Boolean
    ''' <summary>
    ''' Its code and dates are copied into the saved row when they are numeric or valid dates.
    ''' Gravar creates an empty instance if none is set, so those columns become NULL.
    ''' </summary>
    Private Promocao As Promocao
    ''' <summary>
    ''' Enables the stock check against NR_ESTOQUE alone, without counting other pre-sales.
    ''' </summary>
    Private X_Valida_Estoque As Boolean
    ''' <summary>
    ''' Held as text and compared with the discount percent through implicit numeric conversion;
    ''' zero or less disables the per-user limit.
    ''' </summary>
    Private Pr_Maximo_Desconto_Usuario As String
    ''' <summary>
    ''' When set, the header discount is recomputed from the payment method percentage after each
    ''' save.
    ''' </summary>
    Private X_Usa_Desconto_Valor As Boolean
    ''' <summary>
    ''' Enables a second stock check that also counts quantities reserved in other open pre-sales
    ''' (CD_STATUS = 1).
    ''' </summary>
    Private validarEstoqueOutrasPreVenda As Boolean

    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents ed_Pedido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents txt_Motivo_VlUnitario As TextBox
    Friend WithEvents txt_VlDesconto As TextBox
    Friend WithEvents txt_PrDesconto As TextBox

    ''' <summary>
    ''' The pre-sale code is placed into the SQL text from ed_Pedido as is, so that field must hold
    ''' a numeric code.
    ''' </summary>
    Private Function GetNumeroCupomFiscalVinculado() As Long
        Return retornarValorConsulta(Of Long)($"SELECT NR_CUPOM_FISCAL FROM TBL_PDV WHERE CD_PRE_VENDA = {ed_Pedido.Text}", 0, False)
    End Function

    ''' <summary>
    ''' Returns without doing anything while the save button is disabled. Any exception, including
    ''' CDbl on non-numeric text, ends in the Catch block.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            Dim NR_QUANTIDADE As String

            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Moves focus off the active field before the values are read and formatted.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            '1) Valida Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Errors from here on build up in the shared ErrorProvider and are acted on only at
            ' the Verifica_ErrorProvider check further down.
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '- Valor Unitário é Maior que Zero
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            '- Quantidade é Maior que Zero
            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            '- Desconto
            '- Valor Maior que o Valor Total.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            End If

            '- Percentual do Desconto
            If CDbl(txt_PrDesconto.Text) >= 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            '- Verifica Prazo em Dias para Alterar Dados
            If IsDate(frm_Pre_Venda.txt_DtEmissao.Text) Then
                ' Only runs when the header emission date parses as a date. A False result stops
                ' the save without setting any field error.
                If Not Verifica_Dias_Alterar_Dados(Me, frm_Pre_Venda.txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            '- Permite Crédito/Vend mesmo com percentual de desconto maior que o permitido
            '- para o usuário
            If Pr_Maximo_Desconto_Usuario > 0 AndAlso CDbl(txt_PrDesconto.Text) > Pr_Maximo_Desconto_Usuario Then
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                    frm_Chamou = Me.Name & "_Desconto_Maximo"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If X_Autorizou_Credito = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '- Percentual Máximo de Desconto da Forma de Pagamento
            Dim VL_Pr_Desconto = ""
            ' Example: the payment method allows at most 10%, the item has 12% and nothing was
            ' authorized yet. A message and the authorization form appear. If authorization is
            ' still refused, both discount fields are set to 0 and the save stops.
            VL_Pr_Desconto = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & frm_Pre_Venda.txt_FrPagto.Text, "", "")
            If Not IsNumeric(VL_Pr_Desconto) Then VL_Pr_Desconto = 0
            If CDbl(VL_Pr_Desconto) > 0 Then
                If CDbl(txt_PrDesconto.Text) > CDbl(VL_Pr_Desconto) Then
                    If X_Autorizou_Credito = False Then
                        MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & VL_Pr_Desconto, vbExclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            txt_PrDesconto.Focus()
                            Formata_Campos()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' The reason text is only required while its field is visible.
            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '- Verifica Limite de Crédito e Prazo da Forma de Pagamento
            '- Monta Valor Total para Verificar Limite
            Dim VL_Total_Pedido = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Totais dos Itens."
            Application.DoEvents()
            ' Adds this item to the saved totals of the pre-sale's other items. Val turns a
            ' non-numeric ID into 0, so a new item excludes no saved row. Example: saved items of
            ' 100 and 50, editing the 50 item to 80, gives 100 + 80 = 180.
            If dgv_Detalhamento.RowCount > 0 Then
                VL_Total_Pedido = Sum_Campo_Tabela("VL_TOTAL", "TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & frm_Pre_Venda.lbl_Cod.Text & " AND CD_ID <> " & Val(lbl_ID.Text))
                If Not IsNumeric(VL_Total_Pedido) Then VL_Total_Pedido = 0
                VL_Total_Pedido = CDbl(VL_Total_Pedido) + CDbl(ed_VlTotal.Text)
            Else
                ' With an empty grid, only this item's total is checked against the credit limit.
                VL_Total_Pedido = ed_VlTotal.Text
            End If

            ' An empty pre-sale code is passed as "0". A failed check can still continue if the
            ' user asks for authorization and the authorization form confirms it.
            If Verifica_Limite_Credito(True, frm_Pre_Venda.txt_FrPagto.Text, frm_Pre_Venda.txt_Cliente.Text, VL_Total_Pedido, "TBL_PDV_PRE_VENDA_ITENS",
                                       Faturamento.OrigemPagamento.Itens_Pre_Venda, If(
                                           ed_Pedido.Text = "",
                                           "0",
                                           ed_Pedido.Text), "") = False Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            '- Verifica se Duplica Produto
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_PRODUTO", dgv_Detalhamento, False)

            '- Verifica ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '- Verifica Estoque
            Dim Ds_Produto As New DataSet
            ' Stock is looked up for the current product and branch. The returned DataSet may have
            ' no tables or no rows, and then both stock checks are skipped.
            Ds_Produto = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
            If X_Valida_Estoque And Ds_Produto.Tables.Count > 0 Then
                If Ds_Produto.Tables(0).Rows.Count > 0 Then
                    NR_QUANTIDADE = txt_NrQuantidade.Text
                    '- Verifica Quantidades para o Produto na Grade
                    If dgv_Detalhamento.RowCount > 0 Then
                        Dim i As Integer
                        ' Grid lines of the same product are added only for a new item
                        ' (non-numeric ID); an edit compares just the typed quantity. Example: the
                        ' grid already holds 3 units, the user enters 2 and stock is 4, so 5 > 4
                        ' is rejected.
                        For i = 0 To dgv_Detalhamento.RowCount - 1
                            If Not IsNumeric(lbl_ID.Text) Then
                                If dgv_Detalhamento.Rows(i).Cells("CD_PRODUTO").Value = txt_Produto.Text Then
                                    NR_QUANTIDADE = CDbl(NR_QUANTIDADE) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value)
                                End If
                            End If
                        Next
                    End If

                    ' NR_ESTOQUE is read as text and compared numerically through implicit
                    ' conversion.
                    If CDbl(NR_QUANTIDADE) > Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString Then
                        MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & "Quantidade Estoque: " & Format(CDbl(Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbNewLine & "Quantidade Disponível: " & Format(CDbl(Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbNewLine & "Quantidade Solicitada: " & Format(CDbl(NR_QUANTIDADE), "Standard"), vbExclamation, My.Application.Info.Title)
                        txt_NrQuantidade.Focus()
                        Loading_Fim(False)
                        Exit Sub
                    End If
                End If
            End If

            '- Verifica Estoque Também Contando as Demais Pré Vendas Pendentes
            If validarEstoqueOutrasPreVenda And Ds_Produto.Tables.Count > 0 Then
                If Ds_Produto.Tables(0).Rows.Count > 0 Then
                    NR_QUANTIDADE = txt_NrQuantidade.Text
                    '- Verifica Quantidades para o Produto na Grade
                    If dgv_Detalhamento.RowCount > 0 Then
                        Dim i As Integer
                        For i = 0 To dgv_Detalhamento.RowCount - 1
                            If Not IsNumeric(lbl_ID.Text) Then
                                If dgv_Detalhamento.Rows(i).Cells("CD_PRODUTO").Value = txt_Produto.Text Then
                                    NR_QUANTIDADE = CDbl(NR_QUANTIDADE) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value)
                                End If
                            End If
                        Next
                    End If

                    '- Verifica Estoque Já em Pré Vendas
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Demais Pré-Vendas."
                    Application.DoEvents()
                    ' Sums the quantity of this product in other open pre-sales. Example: stock
                    ' 10, other pre-sales 6, requested 5 gives 11 > 10, so it is rejected and the
                    ' message shows 4 available.
                    Dim Quantidade_Pre_Vendas = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PDV_PRE_VENDA_ITENS", "CD_PRODUTO = " & txt_Produto.Text & " AND CD_STATUS = 1 AND CD_PRE_VENDA <> " & ed_Pedido.Text)
                    If Not IsNumeric(Quantidade_Pre_Vendas) Then Quantidade_Pre_Vendas = "0"

                    If CDbl(NR_QUANTIDADE) + CDbl(Quantidade_Pre_Vendas) > Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString Then
                        MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & "Quantidade Estoque: " & Format(CDbl(Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbNewLine & "Outras Pré-Vendas: " & Format(CDbl(Quantidade_Pre_Vendas), "Standard") & vbNewLine & "Quantidade Disponível: " & Format(CDbl(Ds_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(Quantidade_Pre_Vendas), "Standard") & vbNewLine & "Quantidade Solicitada: " & Format(CDbl(NR_QUANTIDADE), "Standard"), vbExclamation, My.Application.Info.Title)
                        txt_NrQuantidade.Focus()
                        Loading_Fim(False)
                        Exit Sub
                    End If
                End If
            End If

            ' The minimum price rule applies only to products not on promotion and only while the
            ' reason field is hidden. A False result stops the save.
            If X_Produto_Promocao = False Then
                If Not txt_Motivo_VlUnitario.Visible Then
                    If Get_Valor_Minimo_Venda() = False Then
                        Exit Sub
                    End If
                End If
            End If

            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim strSQL As String
            strSQL = ""
            ' State 0 means the recordset is closed. An edit on an open recordset keeps the
            ' current record, so that record must be the one being edited.
            With TbPre_VendaItens
                If .State = 0 Then
                    strSQL = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = 0)"
                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    strSQL = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    strSQL = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = 0)"
                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    strSQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_USUARIO is set only on insert. The item number is the next value from
                    ' Busca_MaxItem within this pre-sale.
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & frm_Pre_Venda.lbl_Cod.Text)
                End If

                !CD_PRE_VENDA = ed_Pedido.Text
                !CD_ITEM = ed_Item.Text

                !CD_USUARIOAT = Codigo_Usuario

                !CD_PRODUTO = txt_Produto.Text
                !NR_QUANTIDADE = CDbl(txt_NrQuantidade.Text)

                !VL_UNITARIO = CDbl(txt_VlUnitario.Text)
                !VL_TOTAL = CDbl(ed_VlTotal.Text)

                !VL_DESCONTO = CDbl(txt_VlDesconto.Text)
                !PR_DESCONTO = CDbl(txt_PrDesconto.Text)

                ' Optional columns become NULL whenever the screen value is not numeric or not a
                ' date.
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    !CD_TABELA_PRECO = lbl_Tabela_Preco.Text
                Else
                    !CD_TABELA_PRECO = DBNull.Value
                End If

                If IsNumeric(txtLote.Text) Then
                    !CD_LOTE = txtLote.Text
                Else
                    !CD_LOTE = DBNull.Value
                End If

                '- Se Estiver Abaixo do Valor Mínimo de Venda Grava Motivo
                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    !DS_MOTIVO_VL_UNITARIO = txt_Motivo_VlUnitario.Text
                Else
                    !DS_MOTIVO_VL_UNITARIO = DBNull.Value
                End If

                '- Produtos em Promoções Válidas
                If X_Produto_Promocao = False Then
                    !X_PROMOCAO = 0
                Else
                    !X_PROMOCAO = 1
                End If

                If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                    !DS_DESCONTO_CASCATA = lbl_PrDesconto_Cascata.Text
                Else
                    !DS_DESCONTO_CASCATA = DBNull.Value
                End If

                ' An empty Promocao makes the three promotion columns below NULL.
                If Me.Promocao Is Nothing Then Me.Promocao = New Promocao
                If IsNumeric(Me.Promocao.CodigoPromocao) Then
                    !CD_NOME_PROMOCAO = Me.Promocao.CodigoPromocao
                Else
                    !CD_NOME_PROMOCAO = DBNull.Value
                End If

                If IsDate(Me.Promocao.DataInicio) Then
                    !DT_INICIO_PROMOCAO = Me.Promocao.DataInicio
                Else
                    !DT_INICIO_PROMOCAO = DBNull.Value
                End If

                If IsDate(Me.Promocao.DataFim) Then
                    !DT_FIM_PROMOCAO = Me.Promocao.DataFim
                Else
                    !DT_FIM_PROMOCAO = DBNull.Value
                End If

                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)

                ' Commits the row. If it fails, the Catch block cancels the pending edit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' After an insert, the new CD_ID is taken from the updated recordset. Both
                ' branches then set Codigo_Pesquisado and call Localizar to reload the grid on the
                ' saved item.
                lbl_ID.Text = TbPre_VendaItens!CD_ID
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            Application.DoEvents()

            ' Runs before ed_TotalVl_Produtos is read for the header discount below.
            Carrega_Totais_Itens()

            '- Zera Total de Desconto do Cabeçalho
            Dim strUpdateTotal As String = "UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = 0 " &
                " WHERE CD_PRE_VENDA = " & ed_Pedido.Text

            ' The header discount is always reset after an item save and is recomputed only when
            ' X_Usa_Desconto_Valor is set.
            CnBanco.Execute(strUpdateTotal)
            frm_Pre_Venda.txt_VlDesconto.Text = "0,00"

            '- Atualiza Totais do Cabeçalho, se Parâmetro
            '- "Usa Desconto Valor" estiver Marcado
            If X_Usa_Desconto_Valor Then
                ' Example: products total 200 and the payment method gives 5%, so the discount is
                ' 10. Replace turns a comma decimal such as "10,5" into "10.5" for the SQL text,
                ' and totals are reloaded afterwards.
                Dim PR_Desconto = Get_Desconto_Valor_Forma_Pagamento(Me, frm_Pre_Venda.txt_FrPagto.Text, ed_TotalVl_Produtos.Text)
                Dim Vl_Desconto = "0"
                If PR_Desconto > 0 Then
                    Vl_Desconto = ed_TotalVl_Produtos.Text * (PR_Desconto / 100)

                    Dim strUpdatePR_Desconto As String = "UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = " & Replace(Vl_Desconto, ",", ".") &
                        " WHERE CD_PRE_VENDA = " & ed_Pedido.Text

                    CnBanco.Execute(strUpdatePR_Desconto)
                    frm_Pre_Venda.txt_VlDesconto.Text = Vl_Desconto
                    Carrega_Totais_Itens()
                End If
            End If

            If X_Novo_Registro_Item = True Then
                ' Sends the key configured for "new" so entry of the next item starts right away.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 means the recordset is open. CancelUpdate is only attempted while it sits on
            ' a record.
            If TbPre_VendaItens.State = 1 AndAlso Not TbPre_VendaItens.BOF AndAlso Not TbPre_VendaItens.EOF Then TbPre_VendaItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any receipt number above zero counts as linked.
    ''' </summary>
    Private Function IsLancamentoCupomFiscalVinculado() As Boolean
        Dim nrCupomFiscal = GetNumeroCupomFiscalVinculado()
        Return nrCupomFiscal > 0
    End Function

    ''' <summary>
    ''' Status 2 is compared as a number; CDbl throws if the header status text is not numeric.
    ''' </summary>
    Private Function IsLancamentoFinalizadoFaturado() As Boolean
        Dim statusFinalizadoFaturado = 2
        Dim cdStatus = frm_Pre_Venda.ed_Status.Text

        Return (CDbl(cdStatus) = statusFinalizadoFaturado)
    End Function

    ''' <summary>
    ''' Reads the merged flag of this pre-sale, with False passed as the default argument.
    ''' </summary>
    Private Function IsLancamentoMesclado() As Boolean
        Dim isPreVendaMesclada = retornarValorConsulta(Of Boolean)($"SELECT X_PRE_VENDA_MESCLADA FROM TBL_PDV_PRE_VENDA WHERE CD_PRE_VENDA = {ed_Pedido.Text}", False, False)
        Return isPreVendaMesclada
    End Function
End Class
