' Loads one item of the current order from the database into this item form, for editing or
' viewing. The query uses two keys: the order code shown on frm_Pedidos and the item code left in
' Codigo_Pesquisado, which the method clears once it has used it. Each column of the matching row
' is copied into a control or a form-level variable, but only when the value passes a numeric,
' date or non-null check. The method then refreshes the derived displays and the stock text,
' reloads the last-sale grid, the header data and the item totals, and sets the buttons. The
' recordset TbOrcamentosItens stays open afterwards, and any error is passed to Trata_Erros.
#Region "Imports"

Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DAL

#End Region

Partial Public Class frm_Pedidos_Itens
    Inherits Form

    ''' <summary>
    ''' Fills the form from the item row that matches the pending searched item code. It does
    ''' nothing when no code is pending.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' The method returns before touching the status bar or the loading indicator. If
            ' Codigo_Pesquisado is a String, VB's "= Nothing" is also true for an empty string, so
            ' a blank search returns here as well.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Procedures.Type_Cast(Me)                                                'SE FOR USAR ADODB INCLUIR REFERENCIA
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            ' Loading_Fim(False) closes this indicator, both on the empty-result path and at the
            ' end of a successful load.
            Loading_Inicia(False)

            Dim STrM As String = ""

            ' A state of 1 means the recordset is open. ADO raises an error when Open is called on
            ' an open recordset, so it is closed first so the same recordset can be reused for
            ' each search.
            If TbOrcamentosItens.State = 1 Then
                TbOrcamentosItens.Close()
            End If

            ' Both keys go through Val and CLng, so text such as "150" for the order and "3" for
            ' the item gives "(CD_PEDIDO = 150) AND (CD_ITEM = 3)". An empty order label becomes
            ' 0.
            STrM = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & CStr(CLng(Val(frm_Pedidos.lbl_Cod.Text))) & ") AND (CD_ITEM = " & CStr(CLng(Val(Codigo_Pesquisado))) & ")"

            ' No connection argument is passed, so the recordset must already have an
            ' ActiveConnection set. The dynamic cursor and pessimistic lock keep the row open for
            ' editing.
            TbOrcamentosItens.Open(STrM, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The code is cleared before the empty check, so a search that finds nothing also uses
            ' it up. Calling the method again without a new search exits at the guard.
            Codigo_Pesquisado = Nothing
            STrM = String.Empty

            ' When no row is found, only the buttons and the loading indicator are reset. The
            ' fields keep whatever they showed before.
            If TbOrcamentosItens.RecordCount <= 0 Then
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            Else
                If IsNumeric(TbOrcamentosItens.Fields("CD_MATERIAL").Value) Then
                    ' X_Unidade_Inteira is looked up for this material before any field is filled.
                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(TbOrcamentosItens.Fields("CD_MATERIAL").Value)
                End If
            End If

            ' From here on, each control is written only when the column passes its check. A null
            ' or non-numeric value leaves the control's current text unchanged.
            If IsNumeric(TbOrcamentosItens.Fields("CD_ID").Value) Then
                lbl_ID.Text = TbOrcamentosItens.Fields("CD_ID").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_ITEM").Value) Then
                ed_Item.Text = TbOrcamentosItens.Fields("CD_ITEM").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_MATERIAL").Value) Then
                txt_Produto.Text = TbOrcamentosItens.Fields("CD_MATERIAL").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = TbOrcamentosItens.Fields("NR_QUANTIDADE").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_ST").Value) Then
                txt_ValorUnitarioSt.Text = TbOrcamentosItens.Fields("VL_UNITARIO_ST").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO").Value) Then
                txt_VlUnitario.Text = TbOrcamentosItens.Fields("VL_UNITARIO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL").Value) Then
                ed_VlTotal.Text = TbOrcamentosItens.Fields("VL_TOTAL").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value) Then
                txt_VlUnitario_Moeda.Text = TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value) Then
                ed_VlTotal_Moeda.Text = TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_PESO").Value) Then
                txt_Peso_Bruto.Text = TbOrcamentosItens.Fields("NR_PESO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_PESO_LIQUIDO").Value) Then
                txt_Peso_Liquido.Text = TbOrcamentosItens.Fields("NR_PESO_LIQUIDO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("PR_COMISSAO").Value) Then
                txt_PrComissao.Text = TbOrcamentosItens.Fields("PR_COMISSAO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_DESCONTO").Value) Then
                txt_VlDesconto.Text = TbOrcamentosItens.Fields("VL_DESCONTO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("PR_DESCONTO").Value) Then
                txt_PrDesconto.Text = TbOrcamentosItens.Fields("PR_DESCONTO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("PR_REDUCAO").Value) Then
                txt_PrReducao.Text = TbOrcamentosItens.Fields("PR_REDUCAO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("PR_REDUCAO_ST").Value) Then
                txt_PrReducaoST.Text = TbOrcamentosItens.Fields("PR_REDUCAO_ST").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("AL_ICMS").Value) Then
                txt_Aliquota_ICMS.Text = TbOrcamentosItens.Fields("AL_ICMS").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("AL_ICMS_SUBST").Value) Then
                ed_AliquotaICMS_ST.Text = TbOrcamentosItens.Fields("AL_ICMS_SUBST").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("AL_MARGEM_SUBST").Value) Then
                ed_PrMargem_ST.Text = TbOrcamentosItens.Fields("AL_MARGEM_SUBST").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("AL_IPI").Value) Then
                txt_AliquotaIPI.Text = TbOrcamentosItens.Fields("AL_IPI").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_CME").Value) Then
                txt_CME.Text = TbOrcamentosItens.Fields("CD_CME").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value) Then
                lbl_Tabela_Preco.Text = TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                ' This value goes into a form variable instead of a control.
                Cod_Tabela_Preco_Validar = TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value
            End If

            ' Date columns are checked with IsDate. The assignment turns the date into text using
            ' the current culture.
            If IsDate(TbOrcamentosItens.Fields("DT_ENTREGA").Value) Then
                txt_DtEntrega.Text = TbOrcamentosItens.Fields("DT_ENTREGA").Value
            End If

            If IsDate(TbOrcamentosItens.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = TbOrcamentosItens.Fields("DT_CADASTRO").Value
            End If

            If IsDate(TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_LOTE").Value) Then
                txt_Lote.Text = TbOrcamentosItens.Fields("CD_LOTE").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_ALMOXARIFADO").Value) Then
                txt_Almoxarifado.Text = TbOrcamentosItens.Fields("CD_ALMOXARIFADO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_TIPO_EMBALAGEM").Value) Then
                txt_Tipo_Embalagem.Text = TbOrcamentosItens.Fields("CD_TIPO_EMBALAGEM").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_VENDEDOR").Value) Then
                txt_Vendedor.Text = TbOrcamentosItens.Fields("CD_VENDEDOR").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value) Then
                txt_Entidade_Venda_Ordem.Text = TbOrcamentosItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_DESCONTO_AUTOMATICO").Value) Then
                lbl_VlDesconto_Automatico.Text = TbOrcamentosItens.Fields("VL_DESCONTO_AUTOMATICO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("PR_DESCONTO_AUTOMATICO").Value) Then
                lbl_PrDesconto_Automatico.Text = TbOrcamentosItens.Fields("PR_DESCONTO_AUTOMATICO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_ALTURA_ITEM").Value) Then
                lbl_NrAltura.Text = TbOrcamentosItens.Fields("NR_ALTURA_ITEM").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_LARGURA_ITEM").Value) Then
                lbl_NrLargura.Text = TbOrcamentosItens.Fields("NR_LARGURA_ITEM").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_M2").Value) Then
                lbl_NrMetro_Quadrado.Text = TbOrcamentosItens.Fields("VL_M2").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("VL_M2_CALCULADO").Value) Then
                lbl_NrMetro_Quadrado_Calculado.Text = TbOrcamentosItens.Fields("VL_M2_CALCULADO").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_ALTURA_MINIMA").Value) Then
                ' The product's minimum height, minimum width and minimum area are kept in form
                ' variables and are not shown.
                Nr_Altura_Minima_Produto = TbOrcamentosItens.Fields("NR_ALTURA_MINIMA").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_LARGURA_MINIMA").Value) Then
                Nr_Largura_Minima_Produto = TbOrcamentosItens.Fields("NR_LARGURA_MINIMA").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("NR_METRO_QUADRADO_MINIMO").Value) Then
                Nr_Metro_Quadrado_Minimo_Produto = TbOrcamentosItens.Fields("NR_METRO_QUADRADO_MINIMO").Value
            End If

            ' These two rates are assigned without a check, unlike the columns around them. A
            ' value that cannot be converted ends up in the Catch.
            Al_PIS = TbOrcamentosItens.Fields("AL_PIS").Value
            Al_COFINS = TbOrcamentosItens.Fields("AL_COFINS").Value

            If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_SEM_TROCA").Value) Then
                lbl_ValorUnitario.Text = TbOrcamentosItens.Fields("VL_UNITARIO_SEM_TROCA").Value
            End If

            ' Free-text columns are checked only for DBNull, since any text is valid.
            If Not IsDBNull(TbOrcamentosItens.Fields("DS_OBS").Value) Then
                txt_OBS.Text = TbOrcamentosItens.Fields("DS_OBS").Value
            End If

            ' The previous unit sale value is kept in a form variable, again without a check.
            Vl_Unitario_Anterior = TbOrcamentosItens.Fields("VL_UNITARIO_VENDA").Value

            ' The reason field and its label are shown only when the row has a reason. Otherwise
            ' they are cleared and hidden, so each load resets their visibility.
            If Not IsDBNull(TbOrcamentosItens.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                txt_Motivo_VlUnitario.Text = TbOrcamentosItens.Fields("DS_MOTIVO_VL_UNITARIO").Value
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
            Else
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
            End If

            ' This writes to the form's own status label. The start and end messages go to
            ' frm_Principal's status bar.
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_PEDIDO_COMPRA").Value) Then
                txt_Nr_Pedido_Compra.Text = TbOrcamentosItens.Fields("DS_PEDIDO_COMPRA").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value) Then
                txt_Cod_Item_Ordem_Compra.Text = TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = TbOrcamentosItens.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = TbOrcamentosItens.Fields("DS_LOGINAT").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_UNIDADE").Value) Then
                lbl_Unidade.Text = TbOrcamentosItens.Fields("DS_UNIDADE").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOTE").Value) Then
                lbl_Lote.Text = TbOrcamentosItens.Fields("DS_LOTE").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_ALMOXARIFADO").Value) Then
                lbl_Almoxarifado.Text = TbOrcamentosItens.Fields("DS_ALMOXARIFADO").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_TIPO_EMBALAGEM").Value) Then
                lbl_Tipo_Embalagem.Text = TbOrcamentosItens.Fields("DS_TIPO_EMBALAGEM").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_VENDEDOR").Value) Then
                lbl_Vendedor.Text = TbOrcamentosItens.Fields("DS_VENDEDOR").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_CME").Value) Then
                lbl_CME.Text = TbOrcamentosItens.Fields("DS_CME").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_ENTIDADE_VENDA_ORDEM").Value) Then
                lbl_Entidade_Venda_Ordem.Text = TbOrcamentosItens.Fields("DS_ENTIDADE_VENDA_ORDEM").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_TABELA_PRECO").Value) Then
                ' The price table name is shown with a fixed prefix.
                lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & TbOrcamentosItens.Fields("DS_TABELA_PRECO").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_MATERIAL").Value) Then
                lbl_Produto.Text = TbOrcamentosItens.Fields("DS_MATERIAL").Value
            End If

            ' The second sale value and the managerial cost are appended to the product
            ' description. The formats give seven and five decimals with group separators, so
            ' 1234.5 shows as "1,234.5000000" under a culture that uses those separators. CDbl on
            ' a null value throws and goes to the Catch.
            lbl_Produto.Text = lbl_Produto.Text & "  Vl. Venda Dois: " & Format(CDbl(TbOrcamentosItens.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
            lbl_Produto.Text = lbl_Produto.Text & "  Vl. Custo Gerencial: " & Format(CDbl(TbOrcamentosItens.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000")

            If Not IsDBNull(TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value) Then
                txt_Cod_Item_Ordem_Compra.Text = TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value
            End If

            ' The minimum sale value is shown in the stock label; a non-numeric value leaves the
            ' text after the colon empty. When stock display is on, this text is replaced further
            ' down.
            lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(TbOrcamentosItens.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(TbOrcamentosItens.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_DESCONTO_CASCATA").Value) Then
                lbl_PrDesconto_Cascata.Text = TbOrcamentosItens.Fields("DS_DESCONTO_CASCATA").Value
            End If

            If IsNumeric(TbOrcamentosItens.Fields("CD_OBRA").Value) Then
                txt_obra.Text = TbOrcamentosItens.Fields("CD_OBRA").Value
            End If

            If Not IsDBNull(TbOrcamentosItens.Fields("DS_OBRA").Value) Then
                lbl_obra.Text = TbOrcamentosItens.Fields("DS_OBRA").Value
            End If

            ' Formatting runs only after every raw value has been placed, so it sees the complete
            ' record.
            Formata_Campos()

            ObterTextoValorUnitarioSt()

            ' The stock query runs only when exibirTextoEstoque is set.
            If exibirTextoEstoque Then

                Dim dsEstoque As System.Data.DataSet = New DataSet

                ' Stock is looked up for the loaded product and the current branch, with an empty
                ' third argument.
                dsEstoque = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                ' Sets up the seller balance label and its tooltip for the seller code just
                ' loaded.
                ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

                ' Both the table count and the row count are checked before reading the first row,
                ' because an empty result has no Rows(0).
                If dsEstoque.Tables.Count > 0 Then
                    If dsEstoque.Tables(0).Rows.Count > 0 Then
                        ' Stock and pending orders are shown as raw text. The allowed stock is
                        ' their difference, formatted with seven decimals: stock 100 with 30
                        ' pending shows "Estoque Permitido: 70.0000000".
                        lbl_Estoque.Text = "   Estoque Disponível: " & dsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString() & "   Pedidos Pendentes: " & dsEstoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString() & "  Estoque Permitido: " & CStr(Format(CDbl(dsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(dsEstoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString()), "#,#######0.0000000"))
                    End If
                End If
            End If

            If Not Me.ActiveControl Is Nothing Then
                ' Keeps the text of the focused control in txt_DescCampo.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' These refreshes run after the fields are filled, because they read the loaded
            ' product code and order state. The buttons are set last, to mode 4, as on the
            ' empty-result path.
            Call Carrega_Grid_Ultima_Venda(txt_Produto.Text)
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            ' The error message is sent with the current method's name ("Localizar") and this
            ' form's name, so the handler can report where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub


End Class
