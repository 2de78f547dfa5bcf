' Loads one invoice item into this form. It takes the item code from Codigo_Pesquisado and the
' header code from the label on frm_Notas_Faturamento, then reopens the shared ADODB recordset
' TbNotaFaturamentoItens on a view filtered by both keys. Each column is copied into its control
' only when it passes a numeric, date or non-null check. Related descriptions, stock, the armament
' panel and the tax-reform fields are refreshed next. Header data and item totals are reloaded and
' buttons are set to state 4, with status text and the loading indicator around the work.
Imports ADODB
Imports Mivorio.Framework.Configuracoes
Imports MRG.Controls.UI
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities.SicoobRemessa
Imports Mivorio.Framework.DataExchangePE
Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Metodos"

    ''' <summary>
    ''' Fills the item controls from the database row picked by Codigo_Pesquisado. Any exception is
    ''' reported through Trata_Erros instead of being raised to the caller.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no item was chosen, so the method returns before the loading indicator
            ' starts and before the recordset is touched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            'Fecha o Recordset se estiver aberto
            If TbNotaFaturamentoItens.State = 1 Then
                ' State 1 is adStateOpen, and ADODB raises an error when Open is called on a
                ' recordset that is already open, so the previous result is closed first.
                TbNotaFaturamentoItens.Close()
            End If

            Dim S_Sql As String

            ' The header code is parsed from the label text with CLng, so an empty or non-numeric
            ' label throws and ends in the Catch. For header 1520 and item 3 the filter becomes
            ' (CD_LANCAMENTO = 1520) AND (CD_ITEM = 3).
            S_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text) & ") AND (CD_ITEM = " & CStr(Codigo_Pesquisado) & ")"

            ' No connection argument is passed, so the recordset's existing ActiveConnection is
            ' used. The -1 options value leaves the command type unspecified.
            TbNotaFaturamentoItens.Open(S_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

            ' Cleared at once, so a later call exits at the zero check until a new item code is
            ' set.
            Codigo_Pesquisado = 0

            S_Sql = String.Empty

            ' When no row matches, header and totals are still refreshed and buttons go to the
            ' same state 4 as on success. The item controls keep whatever text they held before.
            If Not TbNotaFaturamentoItens.RecordCount > 0 Then
                Controla_Botoes(4)
                Carrega_Dados_Cabecalho()
                Carrega_Totais_Itens()
                Loading_Fim(False)
                Exit Sub
            End If

            'Variavel para tratar casas decimais do produto.
            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value) Then
                ' Computed only for a numeric material code. Otherwise the field keeps the value
                ' left by an earlier item.
                X_Unidade_Inteira = Get_Unidade_Inteira(TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value)
            End If

            ' Numeric columns are copied only when IsNumeric accepts them. A NULL fails that
            ' check, so the control keeps its previous text instead of being cleared.
            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_ID").Value) Then
                lbl_ID.Text = TbNotaFaturamentoItens.Fields("CD_ID").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_ITEM").Value) Then
                ed_Item.Text = TbNotaFaturamentoItens.Fields("CD_ITEM").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value) Then
                txt_Produto.Text = TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_CME").Value) Then
                txt_CME.Text = TbNotaFaturamentoItens.Fields("CD_CME").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_VENDEDOR").Value) Then
                txt_Vendedor.Text = TbNotaFaturamentoItens.Fields("CD_VENDEDOR").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = TbNotaFaturamentoItens.Fields("NR_QUANTIDADE").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_ENTREGUE").Value) Then
                txt_NrQuantidade_Entregue.Text = TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_ENTREGUE").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_UNITARIO_ST").Value) Then
                txt_ValorUnitarioSt.Text = TbNotaFaturamentoItens.Fields("VL_UNITARIO_ST").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_UNITARIO").Value) Then
                txt_VlUnitario.Text = TbNotaFaturamentoItens.Fields("VL_UNITARIO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then
                lbl_NrQuantidade_Convertida.Text = TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_UNITARIO_CONVERTIDO").Value) Then
                lbl_VlUnitario_Convertido.Text = TbNotaFaturamentoItens.Fields("VL_UNITARIO_CONVERTIDO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_TOTAL").Value) Then
                ed_VlTotal.Text = TbNotaFaturamentoItens.Fields("VL_TOTAL").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("AL_IPI").Value) Then
                txt_AliquotaIPI.Text = TbNotaFaturamentoItens.Fields("AL_IPI").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("PR_REDUCAO").Value) Then
                txt_PrReducao.Text = TbNotaFaturamentoItens.Fields("PR_REDUCAO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("PR_REDUCAO_ST").Value) Then
                txt_PrReducaoST.Text = TbNotaFaturamentoItens.Fields("PR_REDUCAO_ST").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("PR_COMISSAO").Value) Then
                txt_PrComissao.Text = TbNotaFaturamentoItens.Fields("PR_COMISSAO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("AL_ICMS").Value) Then
                txt_Aliquota_ICMS.Text = TbNotaFaturamentoItens.Fields("AL_ICMS").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("AL_ICMS_SUBST").Value) Then
                txt_AliquotaICMS_ST.Text = TbNotaFaturamentoItens.Fields("AL_ICMS_SUBST").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("AL_MARGEM_SUBST").Value) Then
                txt_PrMargem_ST.Text = TbNotaFaturamentoItens.Fields("AL_MARGEM_SUBST").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_DESCONTO_ITEM").Value) Then
                txt_VlDesconto.Text = TbNotaFaturamentoItens.Fields("VL_DESCONTO_ITEM").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("PR_DESCONTO").Value) Then
                txt_PrDesconto.Text = TbNotaFaturamentoItens.Fields("PR_DESCONTO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_UNITARIO_MOEDA").Value) Then
                txt_VlUnitario_Moeda.Text = TbNotaFaturamentoItens.Fields("VL_UNITARIO_MOEDA").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_TOTAL_MOEDA").Value) Then
                ed_VlTotal_Moeda.Text = TbNotaFaturamentoItens.Fields("VL_TOTAL_MOEDA").Value
            End If

            ' Date columns follow the same rule through IsDate: an invalid or NULL date leaves the
            ' label unchanged.
            If IsDate(TbNotaFaturamentoItens.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = TbNotaFaturamentoItens.Fields("DT_CADASTRO").Value
            End If

            If IsDate(TbNotaFaturamentoItens.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = TbNotaFaturamentoItens.Fields("DT_ATUALIZACAO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_LOTE").Value) Then
                txt_Lote.Text = TbNotaFaturamentoItens.Fields("CD_LOTE").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_ALMOXARIFADO").Value) Then
                txt_Almoxarifado.Text = TbNotaFaturamentoItens.Fields("CD_ALMOXARIFADO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value) Then
                txt_Entidade_Venda_Ordem.Text = TbNotaFaturamentoItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value) Then
                lbl_Tabela_Preco.Text = TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                ' Goes into a form field rather than a control, so it stays available to other
                ' methods of the class after the load.
                Cod_Tabela_Preco_Validar = TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value
            End If

            If IsNumeric(TbNotaFaturamentoItens.Fields("CD_OBRA").Value) Then
                txt_Obra.Text = TbNotaFaturamentoItens.Fields("CD_OBRA").Value
            End If

            ' Free-text columns are checked only against DBNull because any string is a valid
            ' value.
            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value) Then
                txt_OBS.Text = TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("NR_FICHA_IMPORTACAO").Value) Then
                txt_NrFCI.Text = TbNotaFaturamentoItens.Fields("NR_FICHA_IMPORTACAO").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                ' This is the only field that is explicitly cleared when NULL. Its box and label
                ' are shown only for items that carry a reason, so a previous item's reason never
                ' stays visible.
                txt_Motivo_VlUnitario.Text = TbNotaFaturamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
            Else
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_DESCONTO_CASCATA").Value) Then
                lbl_PrDesconto_Cascata.Text = TbNotaFaturamentoItens.Fields("DS_DESCONTO_CASCATA").Value
            End If

            'Buscar as informacoes relacionadas.
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            ' Repaints the form's own status text before the description fields are filled.
            Application.DoEvents()

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("CD_TABELA_CONTABIL").Value) Then
                txt_TabelaContabil.Text = TbNotaFaturamentoItens.Fields("CD_TABELA_CONTABIL").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_TABELA_CONTABIL").Value) Then
                lbl_TabelaContabil.Text = TbNotaFaturamentoItens.Fields("DS_TABELA_CONTABIL").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = TbNotaFaturamentoItens.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = TbNotaFaturamentoItens.Fields("DS_LOGINAT").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_MATERIAL").Value) Then
                lbl_Produto.Text = TbNotaFaturamentoItens.Fields("DS_MATERIAL").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_VENDEDOR").Value) Then
                lbl_Vendedor.Text = TbNotaFaturamentoItens.Fields("DS_VENDEDOR").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_CME").Value) Then
                lbl_CME.Text = TbNotaFaturamentoItens.Fields("DS_CME").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_UNIDADE").Value) Then
                lbl_Unidade.Text = TbNotaFaturamentoItens.Fields("DS_UNIDADE").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_LOTE").Value) Then
                lbl_Lote.Text = TbNotaFaturamentoItens.Fields("DS_LOTE").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_ALMOXARIFADO").Value) Then
                lbl_Almoxarifado.Text = TbNotaFaturamentoItens.Fields("DS_ALMOXARIFADO").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_ENTIDADE_VENDA_ORDEM").Value) Then
                lbl_Entidade_Venda_Ordem.Text = TbNotaFaturamentoItens.Fields("DS_ENTIDADE_VENDA_ORDEM").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_TABELA_PRECO").Value) Then
                ' The price-table name is shown with a fixed prefix, so the label reads "Venda
                ' Tabela de Preço: " followed by the name.
                lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & TbNotaFaturamentoItens.Fields("DS_TABELA_PRECO").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("DS_OBRA").Value) Then
                lbl_Obra.Text = TbNotaFaturamentoItens.Fields("DS_OBRA").Value
            End If

            'Executar mensagem de saldo do vendedor
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            ' The armament description is loaded only when the row carries a registration code.
            If Not IsDBNull(TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO").Value) Then
                CarrregarDescricaoArmamento(TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO").Value)
            End If

            ' Stock is queried only when X_Exibir_Dados_Estoque is set. The value comes from the
            ' first row of the first returned table and uses the product code already placed in
            ' txt_Produto.
            If X_Exibir_Dados_Estoque = True Then
                Dim Ds_Estoque As New DataSet
                ' The new DataSet created above is replaced by the one the lookup returns.
                Ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                If Ds_Estoque.Tables.Count > 0 Then
                    If Ds_Estoque.Tables(0).Rows.Count > 0 Then
                        ' The pattern groups thousands and always shows five decimals, so a stock
                        ' of 1234.5 is shown as 1,234.50000 with the current culture's separators.
                        lbl_Estoque.Text = "Estoque Disponível: " & Format(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString), "#,#####0.00000")
                    End If
                End If
            End If

            If Not String.IsNullOrEmpty(txt_Produto.Text) Then
                ' Runs only after txt_Produto has been filled from the row, because the visibility
                ' check depends on a product being present.
                pnlArmamento.Visible = ValidarVisibilidadeCampoArmamento()
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("NR_PERCENTUAL_RET_PIS").Value) Then
                ' The PIS and COFINS retention percentages are kept in form fields. A NULL column
                ' leaves the earlier item's value in place.
                nr_Percentual_Retencao_Pis = TbNotaFaturamentoItens.Fields("NR_PERCENTUAL_RET_PIS").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("NR_PERCENTUAL_RET_COFINS").Value) Then
                nr_Percentual_Retencao_Cofins = TbNotaFaturamentoItens.Fields("NR_PERCENTUAL_RET_COFINS").Value
            End If

            If Not IsDBNull(TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO_CD_CODIGO").Value) Then
                CodigoRegistroArmamento = TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO_CD_CODIGO").Value
            End If

            'ComboBox manual da Reforma Tributaria.
            cmbIndicadorDoacao.SelectedIndex = Convert.ToInt32(TbNotaFaturamentoItens.Fields("X_INDICADOR_DOACAO").Value)

            ' The IBS and CBS reversal values are copied only when they are numeric, like the
            ' other numeric columns.
            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_ESTORNO_IBS").Value) Then
                txtEstornoIBS.Text = TbNotaFaturamentoItens.Fields("VL_ESTORNO_IBS").Value
            End If
            If IsNumeric(TbNotaFaturamentoItens.Fields("VL_ESTORNO_CBS").Value) Then
                txtEstornoCBS.Text = TbNotaFaturamentoItens.Fields("VL_ESTORNO_CBS").Value
            End If

            ' Formatting runs only after every field has been filled, so it works on the loaded
            ' values. The unit-price ST text is derived right after it.
            Formata_Campos()

            ObterTextoValorUnitarioSt()

            'Atualiza os dados do cabeçalho da tela.
            Carrega_Dados_Cabecalho()

            'Atualiza os dados da tela com eles atualizado.
            Carrega_Totais_Itens()

            ' ActiveControl is Nothing when no control has focus. In that case txt_DescCampo keeps
            ' its previous value.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Same button state as the no-row path, so both outcomes leave the toolbar alike.
            Controla_Botoes(4)

            ' Runs after the reversal fields and the donation indicator are loaded, so it sees the
            ' current item's values.
            ValidarCamposEstornoCredito()

            ' Closes the indicator opened by Loading_Inicia. The empty-result path calls it
            ' separately before returning.
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The message names the failing method through reflection, so it reads "Localizar",
            ' and the form name is passed for context.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
