' Drives the item part of the frm_Pedidos_Balcao form in two ways. Controla_Botoes_Itens turns the
' item controls and buttons on or off from the permission record TbPermissoes and from the form's
' configuration flags. The other Subs fill grids from database views. Each grid loader builds a
' SQL string, shows progress in the main form's status bar, fills a new DataSet through
' Set_Data_Pesquisa between Loading_Inicia and Loading_Fim, and binds the result through a
' BindingSource. Every Sub catches its exceptions and passes them to Trata_Erros with the method
' name. Pesquisar_Pedidos_Clientes fills dgv_Pedidos and, when that grid comes back empty, calls
' Pesquisar_Pedidos_Itens.
Imports System.Drawing.Printing
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.IntegracaoDeskManager.BibliotecaAuxiliar

Partial Public Class frm_Pedidos_Balcao
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Comando selects the screen state: 1 prepares a blank item, 3 opens the current item for
   ''' editing, and 4 cancels. Any other value matches no Case, so only the status text changes.
   ''' </summary>
   Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)
      Try

         frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
         ' DoEvents lets the status bar repaint before the control work starts.
         Application.DoEvents()

         ' When none of the include, delete or change permissions is set, the item area is locked
         ' and the method returns early. That return skips the final "Pronto." status, so the
         ' waiting message stays on screen.
         If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then

            Habilita_Campo(2, Me)

            btn_Novo.Enabled = False
            btn_Salvar.Enabled = False
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = False
            Exit Sub
         End If

         Select Case Comando

            Case 1 'Alocação de Memória

               If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                  Habilita_Campo(1, Me)
                  btn_Salvar.Enabled = True
                  ' This value is not final: the X_EXCLUIR check below sets btn_Excluir again, so
                  ' its state ends up depending only on the delete permission.
                  btn_Excluir.Enabled = True
               Else
                  Habilita_Campo(2, Me)
                  btn_Salvar.Enabled = False
                  btn_Excluir.Enabled = False
               End If

               Configura_Campos(Me)

               If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                  btn_Excluir.Enabled = True
                  btn_Excluir_Item.Enabled = True
                  btn_Excluir_Multiplos.Enabled = True
               Else
                  btn_Excluir.Enabled = False
                  btn_Excluir_Item.Enabled = False
                  btn_Excluir_Multiplos.Enabled = False
               End If

               ' ReDim without Preserve throws away the old contents and leaves each array with a
               ' single empty slot for the new item.
               ReDim Vetor_Dados_Atual_Itens(0)
               ReDim Vetor_Dados_Anterior_Itens(0)

               btn_Editar.Enabled = False
               btn_Cancelar.Enabled = True

               ' Focus is requested only while the product box is enabled, since the permission
               ' branch above may have left it disabled.
               If txt_Produto.Enabled = True Then
                  txt_Produto.Focus()
               End If

               ' Runs with the values still in the unit-price boxes and the current currency text,
               ' before the assignments below reset those boxes.
               ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, txt_Moeda.Text)
               ' Zero is assigned to Text and converted implicitly to "0" in each money and
               ' quantity box.
               txt_VlUnitario_Moeda.Text = 0
               ed_VlTotal_Moeda.Text = 0
               txt_ValorUnitarioSt.Text = 0
               txt_VlUnitario.Text = 0
               txt_NrQuantidade.Text = 0
               ed_VlTotal.Text = 0
               lbl_ID.Text = ""
               ed_Item.Text = ""
               txt_Produto.Text = ""
               lbl_Produto.Text = ""
               lbl_Unidade.Text = ""
               lbl_Tabela_Preco.Text = ""
               ' The price-table code is cleared together with its label, so the next product does
               ' not carry the previous item's table.
               Cod_Tabela_Preco_Validar = ""
               txt_Motivo_VlUnitario.Text = ""
               txt_Lote.Text = ""
               txt_Almoxarifado.Text = ""
               lbl_Lote.Text = ""
               lbl_Almoxarifado.Text = ""
               ' The reason box for a changed unit price is hidden again for the new item.
               txt_Motivo_VlUnitario.Visible = False
               lab_Motivo_VlUnitario.Visible = False
               Formata_Campos()
               ConfiguraCamposLote()

               ' This block runs after Habilita_Campo and ConfiguraCamposLote, so its settings for
               ' these four controls win. They are enabled only when the flag equals 1 and the
               ' user permission is True. Any other flag value, such as 0 or 2, disables them.
               If Usa_Controle_por_Almoxarifado = 1 Then
                  If X_Permitir_Usuario_Almoxarifado = True Then
                     txt_Almoxarifado.Enabled = True
                     lbl_Almoxarifado.Enabled = True
                     btn_Almoxarifado.Enabled = True
                     lkb_Almoxarifado.Enabled = True
                  Else
                     txt_Almoxarifado.Enabled = False
                     lbl_Almoxarifado.Enabled = False
                     btn_Almoxarifado.Enabled = False
                     lkb_Almoxarifado.Enabled = False
                  End If
               Else
                  txt_Almoxarifado.Enabled = False
                  lbl_Almoxarifado.Enabled = False
                  btn_Almoxarifado.Enabled = False
                  lkb_Almoxarifado.Enabled = False
               End If

               ' The packaging-type controls follow the same rule: enabled only when
               ' Usa_Tipo_Embalagem equals 1, disabled for any other value.
               If Usa_Tipo_Embalagem = 1 Then
                  txt_Tipo_Embalagem.Enabled = True
                  lbl_Tipo_Embalagem.Enabled = True
                  btn_Tipo_Embalagem.Enabled = True
                  lkb_Tipo_Embalagem.Enabled = True
               Else
                  txt_Tipo_Embalagem.Enabled = False
                  lbl_Tipo_Embalagem.Enabled = False
                  btn_Tipo_Embalagem.Enabled = False
                  lkb_Tipo_Embalagem.Enabled = False
               End If

               ' Clears any validation marks left on the form from the previous item.
               frm_Principal.ErrorProvider.Clear()

            ' Everything in this case depends on X_ALTERAR. Without it, no control changes. Unlike
            ' case 1, the fields and the two item arrays are not reset, so the selected item's
            ' values stay available for editing.
            Case 3 'Botão Editar

               If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                  Habilita_Campo(1, Me)
                  btn_Salvar.Enabled = True
                  btn_Editar.Enabled = False
                  Configura_Campos(Me)

                  ' As in case 1, the delete permission decides all three delete buttons together.
                  If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                     btn_Excluir.Enabled = True
                     btn_Excluir_Item.Enabled = True
                     btn_Excluir_Multiplos.Enabled = True
                  Else
                     btn_Excluir.Enabled = False
                     btn_Excluir_Item.Enabled = False
                     btn_Excluir_Multiplos.Enabled = False
                  End If
                  ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, txt_Moeda.Text)
                  btn_Cancelar.Enabled = True
                  ConfiguraCamposLote()

                  If Usa_Controle_por_Almoxarifado = 1 Then
                     If X_Permitir_Usuario_Almoxarifado = True Then
                        txt_Almoxarifado.Enabled = True
                        lbl_Almoxarifado.Enabled = True
                        btn_Almoxarifado.Enabled = True
                        lkb_Almoxarifado.Enabled = True
                     Else
                        txt_Almoxarifado.Enabled = False
                        lbl_Almoxarifado.Enabled = False
                        btn_Almoxarifado.Enabled = False
                        lkb_Almoxarifado.Enabled = False
                     End If
                  Else
                     txt_Almoxarifado.Enabled = False
                     lbl_Almoxarifado.Enabled = False
                     btn_Almoxarifado.Enabled = False
                     lkb_Almoxarifado.Enabled = False
                  End If

                  If Usa_Tipo_Embalagem = 1 Then
                     txt_Tipo_Embalagem.Enabled = True
                     lbl_Tipo_Embalagem.Enabled = True
                     btn_Tipo_Embalagem.Enabled = True
                     lkb_Tipo_Embalagem.Enabled = True
                  Else
                     txt_Tipo_Embalagem.Enabled = False
                     lbl_Tipo_Embalagem.Enabled = False
                     btn_Tipo_Embalagem.Enabled = False
                     lkb_Tipo_Embalagem.Enabled = False
                  End If

               End If

            ' Cancelling restores the browsing state. Novo, Editar and the delete buttons each
            ' follow their own permission, while Salvar and Cancelar are always disabled.
            Case 4 'Cancelamento

               Habilita_Campo(2, Me)
               If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                  btn_Novo.Enabled = True
               Else
                  btn_Novo.Enabled = False
               End If

               btn_Salvar.Enabled = False
               If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                  btn_Editar.Enabled = True
               Else
                  btn_Editar.Enabled = False
               End If

               ' This value is immediately overridden by the X_EXCLUIR check that follows.
               btn_Excluir.Enabled = False
               If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                  btn_Excluir.Enabled = True
                  btn_Excluir_Item.Enabled = True
                  btn_Excluir_Multiplos.Enabled = True
               Else
                  btn_Excluir.Enabled = False
                  btn_Excluir_Item.Enabled = False
                  btn_Excluir_Multiplos.Enabled = False
               End If

               btn_Cancelar.Enabled = False

               frm_Principal.ErrorProvider.Clear()

               ' The field values are not cleared on cancel. This call therefore works from the
               ' product, payment and emission-date text still shown, plus txt_VlUnitario and the
               ' form's promotion variables.
               Funcoes.Get_Produto_Promocao(Me,
                                         False,
                                         txt_Produto.Text,
                                         txt_FrPagto.Text,
                                         txt_DtEmissao.Text,
                                         txt_VlUnitario,
                                         X_Produto_Promocao,
                                         Ds_Mensagem_Promocao,
                                         Pr_Maximo_Desconto_Promocao,
                                         False,
                                         Promocao)

         End Select

         ' Reached only when the permission guard did not return and no exception occurred.
         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         ' The reflected method name is added to the message so Trata_Erros reports which routine
         ' failed.
         Call Trata_Erros(ex.Message + vbNewLine +
                 "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try
   End Sub

   ''' <summary>
   ''' Builds one query that returns both the order's product rows and its service rows, so the
   ''' detail grid shows both kinds together.
   ''' </summary>
   Private Function RetornarSqlConsultaGrid(codigoPedido As Object) As String
      Dim sql As New StringBuilder
      ' The outer SELECT numbers the combined rows by CD_ITEM. For example, items 1 and 2 plus a
      ' service with CD_ITEM 3 give CD_ITEM_REAL 1, 2 and 3. When an item and a service share a
      ' CD_ITEM, both still get distinct numbers, but their relative order is not fixed.
      sql.AppendLine("SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM ASC) AS CD_ITEM_REAL,")
      sql.AppendLine("       CD_ID,")
      sql.AppendLine("       CD_ITEM,")
      sql.AppendLine("       CD_MATERIAL,")
      sql.AppendLine("       CD_IDENTIFICACAO,")
      sql.AppendLine("       DS_MATERIAL,")
      sql.AppendLine("       VL_UNITARIO,")
      sql.AppendLine("       VL_UNITARIO_MOEDA,")
      sql.AppendLine("       VL_TOTAL_MOEDA,")
      sql.AppendLine("       NR_QUANTIDADE,")
      sql.AppendLine("       VL_TOTAL,")
      sql.AppendLine("       VL_LIQUIDO,")
      sql.AppendLine("       NR_PESO_BRUTO_TOTAL_MATERIAL,")
      sql.AppendLine("       CD_LOTE,")
      sql.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
      sql.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_BASE_CBS,")
      sql.AppendLine("       VL_CBS,")
      sql.AppendLine("       VL_IBS_ESTADUAL,")
      sql.AppendLine("       VL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_CBS,")
      sql.AppendLine("       AL_IBS_ESTADUAL,")
      sql.AppendLine("       AL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
      sql.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_REDUCAO_CBS,")
      sql.AppendLine("       VL_BASE_IBS_ESTADUAL,")
      sql.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
      sql.AppendLine("       CD_CST_IBS_CBS,")
      sql.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
      sql.AppendLine("       AL_EFETIVA_CBS,")
      sql.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
      sql.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
      ' The inner branches must keep the same column count and order. UNION matches columns by
      ' position, and the output names come from the first branch, so service codes and
      ' descriptions appear under CD_MATERIAL and DS_MATERIAL.
      sql.AppendLine("	   FROM(SELECT CD_ID,")
      sql.AppendLine("       CD_ITEM,")
      sql.AppendLine("       CD_MATERIAL,")
      sql.AppendLine("       CD_IDENTIFICACAO,")
      sql.AppendLine("       DS_MATERIAL,")
      sql.AppendLine("       VL_UNITARIO,")
      sql.AppendLine("       VL_UNITARIO_MOEDA,")
      sql.AppendLine("       VL_TOTAL_MOEDA,")
      sql.AppendLine("       NR_QUANTIDADE,")
      sql.AppendLine("       VL_TOTAL,")
      sql.AppendLine("       VL_LIQUIDO,")
      sql.AppendLine("       NR_PESO_BRUTO_TOTAL_MATERIAL,")
      sql.AppendLine("       CD_LOTE,")
      sql.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
      sql.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_BASE_CBS,")
      sql.AppendLine("       VL_CBS,")
      sql.AppendLine("       VL_IBS_ESTADUAL,")
      sql.AppendLine("       VL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_CBS,")
      sql.AppendLine("       AL_IBS_ESTADUAL,")
      sql.AppendLine("       AL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
      sql.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_REDUCAO_CBS,")
      sql.AppendLine("       VL_BASE_IBS_ESTADUAL,")
      sql.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
      sql.AppendLine("       CD_CST_IBS_CBS,")
      sql.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
      sql.AppendLine("       AL_EFETIVA_CBS,")
      sql.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
      sql.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
      sql.AppendLine("FROM DBO.SEL_PEDIDOS_ITENS")
      ' The same order code filters both branches, so products and services always belong to one
      ' order.
      sql.AppendLine($"WHERE (CD_PEDIDO = {codigoPedido})")
      ' UNION, not UNION ALL, removes rows that are identical in every column across the two
      ' views.
      sql.AppendLine("UNION")
      sql.AppendLine("SELECT CD_ID,")
      sql.AppendLine("       CD_ITEM,")
      sql.AppendLine("       CD_SERVICO,")
      sql.AppendLine("       CD_IDENTIFICACAO,")
      sql.AppendLine("       DS_SERVICO,")
      sql.AppendLine("       VL_UNITARIO,")
      sql.AppendLine("       VL_UNITARIO_MOEDA,")
      sql.AppendLine("       VL_TOTAL_MOEDA,")
      sql.AppendLine("       NR_QUANTIDADE,")
      sql.AppendLine("       VL_TOTAL,")
      ' Services have no net value, weight or lot, so constants fill those positions to keep the
      ' branches aligned.
      sql.AppendLine("       0 AS VL_LIQUIDO,")
      sql.AppendLine("       0 AS NR_PESO_BRUTO_TOTAL_MATERIAL,")
      sql.AppendLine("       '',")
      sql.AppendLine("       'Remover' AS X_EXCLUIR_PRODUTO,")
      sql.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       VL_BASE_CBS,")
      sql.AppendLine("       VL_CBS,")
      sql.AppendLine("       VL_IBS_ESTADUAL,")
      sql.AppendLine("       VL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_CBS,")
      sql.AppendLine("       AL_IBS_ESTADUAL,")
      sql.AppendLine("       AL_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_IMPOSTO_SELETIVO,")
      sql.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
      sql.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
      sql.AppendLine("       AL_REDUCAO_CBS,")
      sql.AppendLine("       VL_BASE_IBS_ESTADUAL,")
      sql.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
      sql.AppendLine("       CD_CST_IBS_CBS,")
      sql.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
      sql.AppendLine("       AL_EFETIVA_CBS,")
      sql.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
      sql.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
      sql.AppendLine("FROM DBO.SEL_PEDIDOS_SERVICOS")
      ' The closing parenthesis ends the derived table, which is named Pedido for the outer
      ' numbering query.
      sql.AppendLine($"WHERE (CD_PEDIDO = {codigoPedido})) As Pedido")
      Return sql.ToString()
   End Function

   ''' <summary>
   ''' Reloads the item grid for the order code shown in lbl_Cod and tries to keep the previously
   ''' selected row and scroll position.
   ''' </summary>
   Public Sub Carrega_Grid_Itens()

      Try

         Dim TbLocal As New DataSet
         Dim BindSource As New BindingSource
         Dim codigoPedido As Long = 0

         ' A non-numeric code, such as an empty label for an unsaved order, leaves the code at 0,
         ' and the query then runs for order 0.
         If IsNumeric(lbl_Cod.Text) Then
            codigoPedido = CLng(lbl_Cod.Text)
         End If

         frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
         Application.DoEvents()

         Loading_Inicia()

         ' The DataSet's single result table is taken below by index 0 rather than by name.
         Set_Data_Pesquisa(RetornarSqlConsultaGrid(codigoPedido),
                        TbLocal,
                        0,
                        0)

         BindSource.DataSource = TbLocal
         BindSource.DataMember = TbLocal.Tables(0).TableName
         dgv_Detalhamento.DataSource = BindSource

         If dgv_Detalhamento.RowCount = 0 Then
            frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            ' With an empty grid the remembered row goes back to 0, so a later reload starts at
            ' the top.
            Linha_Atual = 0
         ElseIf dgv_Detalhamento.RowCount > 0 Then
            dgv_Detalhamento.ClearSelection()
            ' The saved selection is restored only while it still fits. For example, Linha_Atual 5
            ' with only 3 rows selects nothing and leaves the scroll position alone.
            If Linha_Atual >= 0 AndAlso Linha_Atual < dgv_Detalhamento.RowCount Then
               dgv_Detalhamento.Rows(0).Selected = False
               dgv_Detalhamento.Rows(Linha_Atual).Selected = True
               dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            End If
         End If

         Loading_Fim()

         Dim X_Natureza_Operacao As String = String.Empty

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         Trata_Erros(ex.Message + vbNewLine +
                 "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try

   End Sub

   ''' <summary>
   ''' Loads the client's earlier purchases. It returns silently when the client code is not numeric
   ''' or when tab_Principal is hidden, so nothing is queried for a tab the user cannot see.
   ''' </summary>
   Private Sub Carrega_Grid_Ultima_Venda(ByVal Cod_Cliente As String)

      Try

         If Not IsNumeric(Cod_Cliente) Then
            Exit Sub
         End If

         If tab_Principal.Visible = False Then
            Exit Sub
         End If

         Dim TbLocal As New DataSet
         Dim BindSource As New BindingSource
         Dim Sql As String


         ' Sorting by emission date descending puts the most recent sale in row 0, which is the
         ' row selected below.
         Sql = "SELECT DS_MATERIAL, DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_PEDIDOS_ULTIMOS_PEDIDOS WHERE (CD_ENTIDADE = " + Cod_Cliente + ") ORDER BY DT_EMISSAO DESC"

         frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimos Pedidos."
         Application.DoEvents()

         Loading_Inicia()

         ' The result table is named SEL_PEDIDOS_ULTIMOS_PEDIDOS here, so the binding below can
         ' find it by that name.
         Set_Data_Pesquisa(Sql,
                        TbLocal,
                        "SEL_PEDIDOS_ULTIMOS_PEDIDOS", 0)

         BindSource.DataSource = TbLocal
         BindSource.DataMember = TbLocal.Tables("SEL_PEDIDOS_ULTIMOS_PEDIDOS").TableName
         dgv_UltimaVenda.DataSource = BindSource

         If dgv_UltimaVenda.RowCount = 0 Then
            frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
         Else
            dgv_UltimaVenda.Rows(0).Selected = True
         End If

         Loading_Fim()

         Dim X_Natureza_Operacao As String = String.Empty

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine +
                 "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try

   End Sub


   ''' <summary>
   ''' Lists the orders of the client typed in txt_Cliente, newest first. A non-numeric client code
   ''' stops the search without touching the grids.
   ''' </summary>
   Private Sub Pesquisar_Pedidos_Clientes()

      Try

         If Not IsNumeric(txt_Cliente.Text) Then
            Exit Sub

         Else

            Dim X_Where As String = ""
            Dim TbLocal As New DataSet
            Dim BindSource As New BindingSource
            Dim Sql As String

            ' CD_PEDIDO > 0 keeps only orders with a positive code for this client.
            X_Where = "(CD_PEDIDO > 0) AND (CD_CLIENTE = " + txt_Cliente.Text + ")"

            Sql = "SELECT CD_PEDIDO, CD_FILIAL, CD_STATUS, DS_STATUS, DT_EMISSAO, DS_CLASSIFICACAO, CD_CLIENTE, DS_CLIENTE, VL_TOTAL FROM DBO.SEL_PEDIDOS " +
                   "WHERE (" + X_Where + ") " +
                   "ORDER BY DT_EMISSAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia()

            Set_Data_Pesquisa(Sql,
                              TbLocal,
                              "SEL_PEDIDOS", 0)

            BindSource.DataSource = TbLocal
            BindSource.DataMember = TbLocal.Tables("SEL_PEDIDOS").TableName
            dgv_Pedidos.DataSource = BindSource

            ' With results, focus moves to the orders grid. With none, Pesquisar_Pedidos_Itens is
            ' called, and its own row check decides whether anything is loaded.
            If dgv_Pedidos.RowCount > 0 Then
               dgv_Pedidos.Focus()
            Else
               Call Pesquisar_Pedidos_Itens()
            End If

            Loading_Fim()

            X_Where = String.Empty


            Dim X_Natureza_Operacao As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

         End If

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine +
                 "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try

   End Sub

   ''' <summary>
   ''' Loads the items of the order under the current row of dgv_Pedidos. When that grid has no
   ''' rows, nothing is queried and the items grid keeps its old contents.
   ''' </summary>
   Private Sub Pesquisar_Pedidos_Itens()

      Try

         If dgv_Pedidos.RowCount > 0 Then

            Dim X_Where As String
            Dim TbLocal As New DataSet
            Dim BindSource As New BindingSource
            Dim Sql As String

            ' The order code is read from the CD_PEDIDO cell of the current row, so it depends on
            ' which row has focus, not on which rows are selected.
            X_Where = "(CD_PEDIDO = " & dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value & ")"

            ' This query reads only SEL_PEDIDOS_ITENS. Unlike RetornarSqlConsultaGrid it brings no
            ' service rows, and it returns every column ordered by item number.
            Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS " +
                   "WHERE (" + X_Where + ") " +
                   "ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            Loading_Inicia()

            Set_Data_Pesquisa(Sql,
                              TbLocal,
                              "SEL_PEDIDOS_ITENS", 0)

            BindSource.DataSource = TbLocal
            BindSource.DataMember = TbLocal.Tables("SEL_PEDIDOS_ITENS").TableName
            dgv_Pedidos_Itens.DataSource = BindSource

            Loading_Fim()

            X_Where = String.Empty

            Dim X_Natureza_Operacao As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

         End If

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine +
                 "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try

   End Sub

End Class
