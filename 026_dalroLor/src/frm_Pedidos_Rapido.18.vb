' Drives the item area of the quick order form. One routine switches the item fields and the New,
' Save, Edit, Delete and Cancel buttons between a new-item state, an edit state and an idle state,
' according to the user's permission record. A helper enables the lot fields only when the current
' product uses lot control. The order's material and service lines are read through one SQL
' statement built here, bound to the detail grid, and reselected at the last row and scroll
' position, while a second grid lists the client's most recent orders. Both loaders and the state
' routine post progress to the main window's status bar and pass any exception to Trata_Erros with
' the method name.
Partial Public Class frm_Pedidos_Rapido
    Inherits Form

    ''' <summary>
    ''' Comando selects the state: 1 prepares an empty new item, 3 opens the current item for
    ''' editing, and 4 returns to the idle state. Any other value changes no button; it only updates
    ''' the status text and disables edVlFcpSt. Permissions come from the X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields of TbPermissoes.
    ''' </summary>
    Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint with the waiting text before the field setup
            ' runs.
            Application.DoEvents()

            ' With none of the three permissions, the fields are locked and New, Save, Edit and
            ' Delete are disabled whatever Comando is. Cancel and the single and multiple item
            ' delete buttons are left as they were.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

            Select Case Comando

                Case 1 '' NOVO REGISTRO ATIVADO

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                        Call Habilita_Campo(1, Me)

                        Me.btn_Salvar.Enabled = True
                        Me.btn_Excluir.Enabled = True

                    Else

                        Call Habilita_Campo(2, Me)

                        Me.btn_Salvar.Enabled = False
                        Me.btn_Excluir.Enabled = False

                    End If

                    Call Configura_Campos(Me)

                    ' This check runs after the include branch and decides the final state of
                    ' Delete, together with the single and multiple item delete buttons, so delete
                    ' permission alone governs them here.
                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                        Me.btn_Excluir.Enabled = True
                        Me.btn_Excluir_Item.Enabled = True
                        Me.btn_Excluir_Multiplos.Enabled = True

                    Else

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Excluir_Item.Enabled = False
                        Me.btn_Excluir_Multiplos.Enabled = False

                    End If

                    ' Both arrays are cut back to a single default element before the new item is
                    ' typed, so nothing held from the previously shown item remains in them.
                    ReDim Vetor_Dados_Atual_Itens(0)
                    ReDim Vetor_Dados_Anterior_Itens(0)

                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    If Me.txt_Produto.Enabled = True Then
                        Me.txt_Produto.Focus()
                    End If

                    ' ControlarValoresUnitarios receives the three price boxes and the currency
                    ' text before those boxes are zeroed below.
                    ControlarValoresUnitarios(Me.txt_VlUnitario, Me.txt_VlUnitario_Moeda, Me.txt_ValorUnitarioSt, Me.txt_Moeda.Text)

                    ' Price, discount, tax rate, weight and commission boxes are reset to 0, while
                    ' the quantity box is left blank rather than zero.
                    Me.txt_VlUnitario_Moeda.Text = 0
                    Me.txt_ValorUnitarioSt.Text = 0
                    Me.ed_VlTotal_Moeda.Text = 0

                    Me.txt_VlUnitario.Text = 0
                    Me.txt_NrQuantidade.Text = ""
                    Me.ed_VlTotal.Text = 0
                    Me.txt_VlDesconto_Produto.Text = 0
                    Me.txt_PrDesconto_Produto.Text = 0

                    Me.txt_Aliquota_ICMS.Text = 0
                    Me.txt_AliquotaIPI.Text = 0

                    Me.txt_PrReducao.Text = 0

                    Me.txt_Peso_Bruto.Text = 0
                    Me.txt_Peso_Liquido.Text = 0
                    Me.txt_PrComissao.Text = 0

                    ' REMOVE O CONTEÚDO DOS CAMPOS
                    Me.txt_DtEntrega_Produto.Text = ""
                    ' Description labels are cleared along with their code boxes, and so is the
                    ' price table code kept in Cod_Tabela_Preco_Validar. A new item therefore
                    ' starts with no product, CME, lot, price table or sales-order entity.
                    Me.lbl_ID.Text = ""
                    Me.ed_Item.Text = ""
                    Me.txt_Produto.Text = ""
                    Me.lbl_Produto.Text = ""
                    Me.txt_CME.Text = ""
                    Me.lbl_CME.Text = ""
                    Me.lbl_Unidade.Text = ""
                    Me.txt_Lote.Text = ""
                    Me.lbl_Lote.Text = ""
                    Me.txt_OBS_Produto.Text = ""
                    Me.txt_Entidade_Venda_Ordem.Text = ""
                    Me.lbl_Entidade_Venda_Ordem.Text = ""
                    Me.txt_Motivo_VlUnitario.Text = ""
                    Me.lbl_Tabela_Preco.Text = ""
                    Me.Cod_Tabela_Preco_Validar = ""
                    Me.ed_AliquotaICMS_ST.Text = 0
                    Me.ed_PrMargem_ST.Text = 0

                    ' The reason box for a changed unit price and its caption start hidden for a
                    ' new item.
                    Me.txt_Motivo_VlUnitario.Visible = False
                    Me.lab_Motivo_VlUnitario.Visible = False

                    ' Formata_Campos runs only after every value above has been reset.
                    Call Formata_Campos()

                    ' This is called after txt_Produto is emptied, so the product code parses to 0
                    ' and the lot fields follow what UsaControleLote returns for code 0.
                    ConfiguraCamposLote()

                    ' Warehouse fields open only when the warehouse control setting is 1 and the
                    ' user is allowed to pick a warehouse. A setting of 0 or any other value keeps
                    ' all four closed.
                    If Usa_Controle_por_Almoxarifado = 1 Then

                        If X_Permitir_Usuario_Almoxarifado Then

                            Me.txt_Almoxarifado.Enabled = True
                            Me.lbl_Almoxarifado.Enabled = True
                            Me.btn_Almoxarifado.Enabled = True
                            Me.lkb_Almoxarifado.Enabled = True

                        Else

                            Me.txt_Almoxarifado.Enabled = False
                            Me.lbl_Almoxarifado.Enabled = False
                            Me.btn_Almoxarifado.Enabled = False
                            Me.lkb_Almoxarifado.Enabled = False

                        End If

                    Else

                        Me.txt_Almoxarifado.Enabled = False
                        Me.lbl_Almoxarifado.Enabled = False
                        Me.btn_Almoxarifado.Enabled = False
                        Me.lkb_Almoxarifado.Enabled = False

                    End If


                    ' Packaging type fields follow Usa_Tipo_Embalagem alone and open only when it
                    ' equals 1.
                    If Usa_Tipo_Embalagem = 1 Then
                        Me.txt_Tipo_Embalagem.Enabled = True
                        Me.lbl_Tipo_Embalagem.Enabled = True
                        Me.btn_Tipo_Embalagem.Enabled = True
                        Me.lkb_Tipo_Embalagem.Enabled = True
                    Else
                        Me.txt_Tipo_Embalagem.Enabled = False
                        Me.lbl_Tipo_Embalagem.Enabled = False
                        Me.btn_Tipo_Embalagem.Enabled = False
                        Me.lkb_Tipo_Embalagem.Enabled = False
                    End If

                    ' The default warehouse code and description are copied only when the code is
                    ' numeric. Otherwise txt_Almoxarifado is not touched here and keeps whatever
                    ' it held.
                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                        Me.txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        Me.lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If

                    ' For a new item, the sales-order entity fields are closed regardless of any
                    ' setting.
                    Me.txt_Entidade_Venda_Ordem.Enabled = False
                    Me.lbl_Entidade_Venda_Ordem.Enabled = False
                    Me.btn_Entidade_Venda_Ordem.Enabled = False
                    Me.lkb_Entidade_Venda_Ordem.Enabled = False

                    ' The stock label and the main window's error markers from the previous item
                    ' are cleared.
                    Me.lbl_Estoque.Text = String.Empty

                    frm_Principal.ErrorProvider.Clear()

                Case 3 '' ROTINA DE ALTERAÇÃO

                    ' Without X_ALTERAR, nothing in this case runs, so fields and buttons stay
                    ' exactly as they were before the call.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                        ' Unlike case 1, field values are kept and only enabling changes.
                        ' Warehouse, packaging and lot rules match the new-item case, but the lot
                        ' state follows the product code already in txt_Produto.
                        Call Habilita_Campo(1, Me)

                        Me.btn_Salvar.Enabled = True

                        Me.btn_Editar.Enabled = False

                        Call Configura_Campos(Me)

                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                            Me.btn_Excluir.Enabled = True
                            Me.btn_Excluir_Item.Enabled = True
                            Me.btn_Excluir_Multiplos.Enabled = True

                        Else

                            Me.btn_Excluir.Enabled = False
                            Me.btn_Excluir_Item.Enabled = False
                            Me.btn_Excluir_Multiplos.Enabled = False

                        End If

                        Call ControlarValoresUnitarios(Me.txt_VlUnitario, Me.txt_VlUnitario_Moeda, Me.txt_ValorUnitarioSt, Me.txt_Moeda.Text)

                        Me.btn_Cancelar.Enabled = True

                        ConfiguraCamposLote()

                        If Usa_Controle_por_Almoxarifado = 1 Then

                            If X_Permitir_Usuario_Almoxarifado Then

                                Me.txt_Almoxarifado.Enabled = True
                                Me.lbl_Almoxarifado.Enabled = True
                                Me.btn_Almoxarifado.Enabled = True
                                Me.lkb_Almoxarifado.Enabled = True

                            Else

                                Me.txt_Almoxarifado.Enabled = False
                                Me.lbl_Almoxarifado.Enabled = False
                                Me.btn_Almoxarifado.Enabled = False
                                Me.lkb_Almoxarifado.Enabled = False

                            End If

                        Else

                            Me.txt_Almoxarifado.Enabled = False
                            Me.lbl_Almoxarifado.Enabled = False
                            Me.btn_Almoxarifado.Enabled = False
                            Me.lkb_Almoxarifado.Enabled = False

                        End If

                        If Usa_Tipo_Embalagem = 1 Then
                            Me.txt_Tipo_Embalagem.Enabled = True
                            Me.lbl_Tipo_Embalagem.Enabled = True
                            Me.btn_Tipo_Embalagem.Enabled = True
                            Me.lkb_Tipo_Embalagem.Enabled = True
                        Else
                            Me.txt_Tipo_Embalagem.Enabled = False
                            Me.lbl_Tipo_Embalagem.Enabled = False
                            Me.btn_Tipo_Embalagem.Enabled = False
                            Me.lkb_Tipo_Embalagem.Enabled = False
                        End If

                    Else
                        ' USUÁRIO NÃO TEM PERMISSÃO DE ALTERAÇÃO
                    End If

                ' Idle state: fields are locked, Save and Cancel are off, and New and Edit follow
                ' the include and alter permissions.
                Case 4 '' Comando Principal

                    Call Habilita_Campo(2, Me)

                    If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then

                        Me.btn_Novo.Enabled = True

                    Else

                        btn_Novo.Enabled = False

                    End If

                    Me.btn_Salvar.Enabled = False

                    If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then

                        Me.btn_Editar.Enabled = True

                    Else

                        btn_Editar.Enabled = False

                    End If

                    ' Delete is cleared first and then set by the X_EXCLUIR check, which also
                    ' controls the item delete buttons.
                    Me.btn_Excluir.Enabled = False

                    If Me.TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                        Me.btn_Excluir.Enabled = True
                        Me.btn_Excluir_Item.Enabled = True
                        Me.btn_Excluir_Multiplos.Enabled = True

                    Else

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Excluir_Item.Enabled = False
                        Me.btn_Excluir_Multiplos.Enabled = False

                    End If

                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' The promotion lookup is passed the form, the current product code, payment
                    ' term, emission date and unit price box. It also receives the form's
                    ' promotion flag, message, maximum discount and Promocao fields, and both
                    ' Boolean arguments are False.
                    Call Funcoes.Get_Produto_Promocao(Me,
                                                     False,
                                                     Me.txt_Produto.Text,
                                                     Me.txt_FrPagto.Text,
                                                     Me.txt_DtEmissao.Text,
                                                     Me.txt_VlUnitario,
                                                     X_Produto_Promocao,
                                                     Ds_Mensagem_Promocao,
                                                     Pr_Maximo_Desconto_Promocao,
                                                     False,
                                                     Promocao)

            End Select

            End If

            ' This is reached only when no exception occurs; after an error, the status bar keeps
            ' the waiting text.
            frm_Principal.st_Status.Text = "Pronto."
            ' edVlFcpSt is disabled after every pass that does not throw, including the
            ' no-permission branch and unhandled Comando values.
            Me.edVlFcpSt.Enabled = False
        Catch Ex As Exception
            ' The error text carries the exception message and this method's name, and the form
            ' name is passed as the source.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the four lot controls as a group when the lot service reports lot control for the
    ''' product in txt_Produto, and disables them as a group otherwise.
    ''' </summary>
    Private Sub ConfiguraCamposLote()
        Dim codigoProduto As Integer = 0
        ' TryParse leaves 0 on failure, so an empty box or text such as "abc" queries the lot
        ' service with product code 0.
        Integer.TryParse(txt_Produto.Text, codigoProduto)

        Dim possuiControleLote As Boolean = _loteServico.UsaControleLote(codigoProduto)
        If possuiControleLote Then
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds one query that merges the order's material lines and service lines for the detail
    ''' grid. codigoPedido has no declared type and is written straight into both WHERE clauses, so
    ''' callers pass a plain number.
    ''' </summary>
    Private Function RetornarSqlConsultaGrid(ByVal codigoPedido) As String
        ' VARIÁVEIS LOCAIS
        Dim SQL As New System.Text.StringBuilder

        ' BUSCA OS DADOS NA TABELA DE DETALHAMENTO
        SQL.AppendLine("SELECT CD_ID,")
        SQL.AppendLine("       CD_ITEM,")
        ' ROW_NUMBER renumbers the merged lines by CD_ITEM. Lines stored as 2, 5 and 9 come out
        ' with CD_ITEM_REAL 1, 2 and 3, giving a gap-free sequence for display.
        SQL.AppendLine("	   ROW_NUMBER() OVER(ORDER BY CD_ITEM ASC) AS CD_ITEM_REAL,")
        SQL.AppendLine("       CD_MATERIAL,")
        SQL.AppendLine("       CD_IDENTIFICACAO,")
        SQL.AppendLine("       DS_MATERIAL,")
        SQL.AppendLine("       VL_UNITARIO,")
        SQL.AppendLine("       VL_UNITARIO_MOEDA,")
        SQL.AppendLine("       VL_TOTAL_MOEDA,")
        SQL.AppendLine("       NR_QUANTIDADE,")
        SQL.AppendLine("       VL_TOTAL,")
        ' Every row carries the fixed text "Remover" in X_EXCLUIR_PRODUTO, a constant rather than
        ' a stored value.
        SQL.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
        SQL.AppendLine("       VL_UNITARIO_LIQUIDO,")
        SQL.AppendLine("       VL_TOTAL_LIQUIDO,")
        SQL.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_BASE_CBS,")
        SQL.AppendLine("       VL_CBS,")
        SQL.AppendLine("       VL_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_CBS,")
        SQL.AppendLine("       AL_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_REDUCAO_CBS,")
        SQL.AppendLine("       VL_BASE_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
        SQL.AppendLine("       CD_CST_IBS_CBS,")
        SQL.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
        SQL.AppendLine("       AL_EFETIVA_CBS,")
        SQL.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
        ' The inner SELECT lists the same columns in the same order as the outer one, which lets
        ' the outer query read every column it names from the derived table.
        SQL.AppendLine("	   FROM(SELECT CD_ID,")
        SQL.AppendLine("       CD_ITEM,")
        SQL.AppendLine("       CD_MATERIAL,")
        SQL.AppendLine("       CD_IDENTIFICACAO,")
        SQL.AppendLine("       DS_MATERIAL,")
        SQL.AppendLine("       VL_UNITARIO,")
        SQL.AppendLine("       VL_UNITARIO_MOEDA,")
        SQL.AppendLine("       VL_TOTAL_MOEDA,")
        SQL.AppendLine("       NR_QUANTIDADE,")
        SQL.AppendLine("       VL_TOTAL,")
        SQL.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
        SQL.AppendLine("       VL_UNITARIO_LIQUIDO,")
        SQL.AppendLine("       VL_TOTAL_LIQUIDO,")
        SQL.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_BASE_CBS,")
        SQL.AppendLine("       VL_CBS,")
        SQL.AppendLine("       VL_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_CBS,")
        SQL.AppendLine("       AL_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_REDUCAO_CBS,")
        SQL.AppendLine("       VL_BASE_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
        SQL.AppendLine("       CD_CST_IBS_CBS,")
        SQL.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
        SQL.AppendLine("       AL_EFETIVA_CBS,")
        SQL.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
        SQL.AppendLine("FROM DBO.SEL_PEDIDOS_ITENS")
        SQL.AppendLine($"WHERE (CD_PEDIDO = {codigoPedido})")
        ' UNION takes column names from the first SELECT, so service code and description appear
        ' as CD_MATERIAL and DS_MATERIAL. UNION also drops rows that are identical in every
        ' column.
        SQL.AppendLine("UNION")
        SQL.AppendLine("SELECT CD_ID,")
        SQL.AppendLine("       CD_ITEM,")
        SQL.AppendLine("       CD_SERVICO,")
        SQL.AppendLine("       CD_IDENTIFICACAO,")
        SQL.AppendLine("       DS_SERVICO,")
        SQL.AppendLine("       VL_UNITARIO,")
        SQL.AppendLine("       VL_UNITARIO_MOEDA,")
        SQL.AppendLine("       VL_TOTAL_MOEDA,")
        SQL.AppendLine("       NR_QUANTIDADE,")
        SQL.AppendLine("       VL_TOTAL,")
        SQL.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
        SQL.AppendLine("       VL_UNITARIO_LIQUIDO,")
        SQL.AppendLine("       VL_TOTAL_LIQUIDO,")
        SQL.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       VL_BASE_CBS,")
        SQL.AppendLine("       VL_CBS,")
        SQL.AppendLine("       VL_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_CBS,")
        SQL.AppendLine("       AL_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_IMPOSTO_SELETIVO,")
        SQL.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
        SQL.AppendLine("       AL_REDUCAO_CBS,")
        SQL.AppendLine("       VL_BASE_IBS_ESTADUAL,")
        SQL.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
        SQL.AppendLine("       CD_CST_IBS_CBS,")
        SQL.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
        SQL.AppendLine("       AL_EFETIVA_CBS,")
        SQL.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
        SQL.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
        SQL.AppendLine("FROM DBO.SEL_PEDIDOS_SERVICOS")
        ' The derived table needs an alias, here Pedido, for the outer SELECT to read from it.
        SQL.AppendLine($"WHERE (CD_PEDIDO = {codigoPedido})) As Pedido")
        Return SQL.ToString
    End Function

    ''' <summary>
    ''' Reloads the detail grid for the order number shown in lbl_Cod, then restores the selection
    ''' and scroll position held in Linha_Atual and iTopRow.
    ''' </summary>
    Public Sub Carrega_Grid_Itens()
        Dim SQL As String

        Try
            Dim Donos_DataSet As New DataSet
            Dim Donos_BindingSource As New BindingSource
            Dim Cod_Pedido As Long = 0

            ' A blank or non-numeric label gives order 0, which is still sent to the query.
            If IsNumeric(lbl_Cod.Text) Then
                Cod_Pedido = CLng(lbl_Cod.Text)
            Else
                Cod_Pedido = 0
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia()

            ' BUSCA OS ITENS DO PEDIDO
            Call Set_Data_Pesquisa(RetornarSqlConsultaGrid(Cod_Pedido), Donos_DataSet, "SEL_PEDIDOS_ITENS")

            ' Set_Data_Pesquisa fills the DataSet, and the binding takes the first table whatever
            ' name it was given.
            Donos_BindingSource.DataSource = Donos_DataSet
            Donos_BindingSource.DataMember = Donos_DataSet.Tables(0).TableName

            dgv_Detalhamento.DataSource = Donos_BindingSource

            ' PERMITE VOLTAR AO ÚLTIMO ITEM POSICIONADO
            If dgv_Detalhamento.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

                ' An empty result resets the remembered row to 0.
                Linha_Atual = 0

            ElseIf dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' A negative Linha_Atual skips the restore, leaving no row selected after
                ' ClearSelection.
                If Linha_Atual >= 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    ' The row index is clamped to the last row. With Linha_Atual 7 and five rows,
                    ' index 4 is selected, so a grid that shrank since the last load does not
                    ' throw.
                    dgv_Detalhamento.Rows(Math.Min(Linha_Atual, dgv_Detalhamento.RowCount - 1)).Selected = True

                    ' iTopRow is clamped the same way before it becomes the first visible row.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = Math.Min(iTopRow, dgv_Detalhamento.RowCount - 1)

                End If

            End If

            Call Loading_Fim()

            SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the client's past orders in dgv_UltimaVenda, newest emission date first.
    ''' </summary>
    Private Sub Carrega_Grid_Ultima_Venda(Cod_Cliente As String)

        Try

            ' A non-numeric client code returns before any query, so the grid keeps whatever it
            ' showed before.
            If Not IsNumeric(Cod_Cliente) Then Exit Sub

            Dim SQL As String = ""
            Dim Donos_DataSet As New DataSet
            Dim Donos_BindingSource As New BindingSource

            ' ======================================
            ' VERIFICA O NÚMERO DE REGISTROS
            ' RETORNADOS PELA PESQUISA
            ' ======================================
            If Nr_Registro_Ultimas_Vendas <= 0 Then

                ' A limit of 0 or less returns all past orders. A positive limit such as 10
                ' becomes TOP 10, the ten most recent by DT_EMISSAO.
                SQL = "SELECT * " & _
                         "FROM DBO.SEL_PEDIDOS_ULTIMOS_PEDIDOS " & _
                         "WHERE (CD_ENTIDADE = " & Cod_Cliente & ") ORDER BY DT_EMISSAO DESC"

            Else

                SQL = "SELECT TOP " & Nr_Registro_Ultimas_Vendas & " * " & _
                         "FROM DBO.SEL_PEDIDOS_ULTIMOS_PEDIDOS " & _
                         "WHERE (CD_ENTIDADE = " & Cod_Cliente & ") ORDER BY DT_EMISSAO DESC"

            End If

            ' ======================================
            ' EXIBE A MENSSAGEM NA STATUS DA TELA
            ' ======================================
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimos Pedidos."
            Application.DoEvents()

            ' ======================================
            ' EXECUTA A ROTINA DE COMEÇO DO LOADING
            ' ======================================
            Call Loading_Inicia()


            ' BUSCA OS ÚLTIMOS PEDIDOS DO CLIENTE
            Call Set_Data_Pesquisa(SQL, Donos_DataSet, "SEL_PEDIDOS_ULTIMOS_PEDIDOS")

            Donos_BindingSource.DataSource = Donos_DataSet
            ' The table is looked up by the same name passed to Set_Data_Pesquisa above, so the
            ' two strings must stay identical.
            Donos_BindingSource.DataMember = Donos_DataSet.Tables("SEL_PEDIDOS_ULTIMOS_PEDIDOS").TableName

            dgv_UltimaVenda.DataSource = Donos_BindingSource

            ' SELECIONA O PRIMEIRO REGISTRO
            If dgv_UltimaVenda.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' The first row, which is the newest order given the descending sort, is selected.
                dgv_UltimaVenda.Rows(0).Selected = True

            End If

            Call Loading_Fim()

            SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' Errors are reported as in the other loaders, with this method's name appended and
            ' the form name as the source.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

End Class
