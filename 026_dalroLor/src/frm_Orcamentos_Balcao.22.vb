' Validates the product code typed into a counter quotation and loads that product's data into the
' item fields. The product validation handler checks the customer and code, then either routes a
' non-numeric entry through the material search window or queries the material view filtered by
' branch. It then builds the unit price in a fixed order of steps, fills stock, commission,
' warehouse and lot data, and applies any special condition. ValidarLote and
' DefinirCodigoLoteValidacaoProduto form the lot step, which runs before the database lookup.
' txt_DescCampo holds the last loaded code, so re-validating an unchanged code does not reload it.
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms
Imports dalroLor.Infrastructure
Imports Mivorio.Empresarial.Design.ViewModels.Faturamentos
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.CoreModels.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamentos.Comunicadores
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form


#Region " Métodos "


    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs)

        Try

            ' When the field already shows an error and its text is still the last loaded code,
            ' focus is returned and nothing is reloaded.
            If frm_Principal.ErrorProvider.GetError(sender) <> "" Then
                If txt_Produto.Text = txt_DescCampo Then
                    txt_Produto.Focus()
                    Exit Sub
                End If
            End If

            Call Loading_Inicia()

            txtLote.Text = ""
            lblLote.Text = ""

            ' The promotion flag is recomputed before the unchanged-code exit below, so it is
            ' refreshed even when the product is not reloaded.
            X_Produto_Promocao = VerificaProdutoPromocao()
            If txt_Produto.Text = txt_DescCampo Then
                Call Loading_Fim()
                Exit Sub
            End If

            X_Editou = False

            ' A customer is required first because product authorization, the special condition
            ' and the special-condition lookup all take txt_Cliente as input.
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Call Loading_Fim()
                Exit Sub
            End If

            ' Clears everything derived from the previous product, such as the price table, the
            ' price-reason prompt and the item discount, so no value carries over to the new item.
            txt_Motivo_VlUnitario.Text = ""
            txt_Motivo_VlUnitario.Visible = False
            lab_Motivo_VlUnitario.Visible = False
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Cod_Tabela_Preco_Validar = ""
            txt_VlDesconto_Item.Text = 0

            Call Formata_Campos()

            If txt_Produto.Text.Trim.Equals("") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Call Loading_Fim()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."

            Application.DoEvents()

            ' When the quotation is set to record items through the search window, any non-numeric
            ' text is treated as a description. The search form is opened and this path handles
            ' pricing, grid and totals itself, then leaves without running the direct lookup
            ' below.
            If X_Gravar_Item_Orcamento_Pesquisa Then
                If Not IsNumeric(txt_Produto.Text) Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais)
                    If txt_Produto.Enabled Then txt_Produto.Focus()
                    ' If the search was closed without picking a material, the text is still
                    ' non-numeric and is cleared.
                    If Not IsNumeric(txt_Produto.Text) Then txt_Produto.Text = ""
                    If IsNumeric(txt_Tabela_Preco.Text) Then
                        txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, , txt_Carteira.Text)
                        lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
                    Else
                        Call Get_Tabela_Preco()
                    End If
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then
                        Dim _Variacao As String = "0"
                        _Variacao = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                        ' The variation is a percentage added to the unit price. For example, 100
                        ' with a variation of 10 becomes 100 + 100 × 0.10 = 110.
                        If _Variacao <> 0 Then
                            txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (_Variacao / 100))
                            Call Formata_Campos()
                        End If
                    End If

                    Carrega_Grid_Itens()
                    Carrega_Totais_NF()

                    ValidarLote(sender)

                    Call Loading_Fim()
                    Exit Sub
                End If
            End If

            ' On the direct path the code must be numeric. ValidarLote also enables or disables
            ' lot entry before the database is queried.
            If Not ValidarLote(sender) Then
                Call Loading_Fim()
                Exit Sub
            End If

            Dim sql As String

            ' The branch filter accepts materials with no branch, an exact match, or the branch as
            ' the last, first or middle entry of a semicolon list. For example, branch 3 matches
            ' "3", "1;3", "3;5" and "1;3;5".
            sql = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, X_SERVICO, DS_ABREVIATURA, AL_IPI, NR_INDICE_CALCULO_QUANTIDADE_PESO, VL_MINIMO_VENDA, NR_ESTOQUE_DISPONIVEL, VL_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, NR_LARGURA_MINIMA, NR_ALTURA_MINIMA, NR_METRO_QUADRADO_MINIMO, X_CONTROLE_ESTOQUE_LOTE, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL FROM DBO.SEL_MATERIAIS WHERE (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')",
                                Codigo_Filial, Codigo_Filial, Codigo_Filial)

            Dim Rst As ADODB.Recordset

            Try
                ' The loading indicator is hidden while the product is fetched and shown again
                ' afterwards. When no product is returned, the error is set and e.Cancel keeps
                ' focus in the field.
                Call Loading_Fim()
                Rst = funcoes.ObterProduto(sql, txt_Produto.Text)
                Call Loading_Inicia()
            Catch erroProduto As ProdutoNaoRetornadoException
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, erroProduto.Message, ErrorIconAlignment.MiddleLeft)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                e.Cancel = True
                Call Loading_Fim()
                Exit Sub
            End Try

            ' With no recordset, all loading is skipped and only the quantity field is selected.
            If IsNothing(Rst) Then GoTo Pula_Material

            With Rst
                ' The code is overwritten with the CD_MATERIAL returned, so later steps use the
                ' stored material code rather than the typed text.
                txt_Produto.Text = .Fields("CD_MATERIAL").Value

                If (_loteServico.UsaControleLote(txt_Produto.Text)) Then
                    txtLote.Enabled = True
                    btnLote.Enabled = True
                    usaControleLote = True
                End If

                ' An unauthorized product, or one failing the entity check below, closes the
                ' recordset and stops without loading prices.
                If Not Get_Produto_Autorizado(txt_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                    Rst.Close()
                    Rst = Nothing
                    Call Loading_Fim()
                    Exit Sub
                End If

                ' Packaging-type entry is only used when that option is on. It is disabled for
                ' services and enabled for goods.
                If Usa_Tipo_Embalagem = 1 Then
                    If .Fields("X_SERVICO").Value = True Then
                        txt_Tipo_Embalagem.Enabled = False
                        lbl_Tipo_Embalagem.Enabled = False
                        btn_Tipo_Embalagem.Enabled = False
                        lab_Tipo_Embalagem.Enabled = False
                    Else
                        txt_Tipo_Embalagem.Enabled = True
                        lbl_Tipo_Embalagem.Enabled = True
                        btn_Tipo_Embalagem.Enabled = True
                        lab_Tipo_Embalagem.Enabled = True
                    End If
                End If

                If Not Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value, txt_Cliente.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    rst.Close()
                    rst = Nothing
                    Call Loading_Fim()
                    Exit Sub
                End If

                Nr_Indice_Calculo_Peso_Produto = CDbl(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

                If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
                End If

                If X_Nome_Venda_Produto AndAlso Not IsDBNull(.Fields("DS_MATERIAL_NF").Value) Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL_NF").Value
                Else
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

                lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                ' The base price comes from the second sale price when the wallet setting returns
                ' 2, and from the normal sale price otherwise. Each later step below receives the
                ' current value and may replace it.
                If Get_Valor_Venda_Carteira(2) = 2 Then
                    txt_VlUnitario.Text = .Fields("VL_VENDA_DOIS").Value
                Else
                    txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                End If

                ' The product's commission is only copied when it is positive, so a zero leaves
                ' the current commission in place.
                If CDbl(.Fields("NR_PERCENTUAL_COMISSAO").Value) > 0 Then txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
            End With

            Nr_Largura_Minima_Produto = Rst.Fields("NR_LARGURA_MINIMA").Value
            Nr_Altura_Minima_Produto = Rst.Fields("NR_ALTURA_MINIMA").Value
            Nr_Metro_Quadrado_Minimo_Produto = Rst.Fields("NR_METRO_QUADRADO_MINIMO").Value

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            ' Price pipeline order: branch price table, then Get_Tabela_Preco, then the header
            ' price table when one is typed. Average cost, when enabled, replaces all of these.
            ' The table variation is applied last.
            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text)

            Call Get_Tabela_Preco()

            If IsNumeric(txt_Tabela_Preco.Text) Then
                txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, , txt_Carteira.Text)
                lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
            End If

            If X_Preco_Venda_Custo_Medio Then
                txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
            End If

            If Trim(lbl_Tabela_Preco.Text) <> "" Then
                Dim _Variacao As String = "0"
                _Variacao = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                If _Variacao <> 0 Then
                    txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (_Variacao / 100))
                    Call Formata_Campos()
                End If
            End If

            Call Get_Condicao_Especial()

            ' The payment-method index is only applied when no special condition was found, so the
            ' two adjustments are never combined.
            If Not PossuiCondicaoEspecial Then
                Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, _
                                             Nr_Metodo_Calculo_Indice_Forma_Pagamento, _
                                             txt_NrQuantidade.Text, txt_VlDesconto_Item.Text, txt_PrDesconto_Item.Text)
            End If

            ' The commission is resolved for the salesperson with the X_SERVICO flag of this
            ' material, so services and goods can use different rates.
            If Rst.Fields("X_SERVICO").Value = True Then
                txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, True)
            Else
                txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, False)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Disponível."

            Application.DoEvents()

            Dim Nr_Estoque_Produto As String = _estoqueServico.ObterEstoqueTotal(txt_Produto.Text)

            ' An empty total-stock result is shown as 0 instead of failing conversion.
            lbl_Estoque.Text = "Vl. Mín. Venda: " + Format(CDbl(Rst.Fields("VL_MINIMO_VENDA").Value), "#,#####0.00000") +
                               " Estoq. Atual: " + Format(CDbl(IIf(String.IsNullOrEmpty(Nr_Estoque_Produto), 0, Nr_Estoque_Produto)), "Standard")

            Dim Ds_Dataset As New DataSet

            Ds_Dataset = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

            If Ds_Dataset.Tables.Count > 0 Then
                If Ds_Dataset.Tables(0).Rows.Count > 0 Then
                    ' The permitted stock is the available stock minus the quantity held by
                    ' pending quotations. For example, 50 available and 12 pending shows 38.
                    lbl_Estoque.Text = lbl_Estoque.Text + " Estoq. Disp.: " + Ds_Dataset.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString + " Orçam. Pend.: " + Ds_Dataset.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString + " Estoq. Permitido: " + Format(Ds_Dataset.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString - Ds_Dataset.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString, "#,#######0.0000000")
                End If
            End If

            ' The suggested item note is only copied when that option is on and the material's NF
            ' note is neither null nor blank.
            If X_Sugerir_OBS_NF AndAlso Not IsDBNull(Rst.Fields("DS_OBSNF").Value) AndAlso Not Trim(Rst.Fields("DS_OBSNF").Value) = "" Then
                txt_OBS_Item.Text = Rst.Fields("DS_OBSNF").Value
            End If

            PercentualImpostoSeletivo = Rst.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
            PercentualCompraGovernamental = Rst.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

            ' Recording the loaded code lets the unchanged-code checks at the top skip reloading
            ' on the next validation.
            txt_DescCampo = txt_Produto.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()
            Call ValidaCalcularValorTotalMetragem()
            Call Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)
            Call Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)

            ' Any of the four area, volume, linear or weight flags opens the metric calculation
            ' form. After it closes, fields are formatted and the total is recalculated from its
            ' values.
            If Rst.Fields("X_CALCULA_METRO_CUBICO").Value Or Rst.Fields("X_CALCULA_METRO_QUADRADO").Value Or Rst.Fields("X_CALCULA_METRO_LINEAR").Value Or Rst.Fields("X_CALCULA_QUANTIDADE_PESO").Value Then
                frm_Nome = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Call Formata_Campos()
                Call ValidaCalcularValorTotalMetragem()
            End If

            ' A lot is proposed only when lot control is enabled and no lot is typed. An unsaved
            ' quotation, with an empty code, is passed as 0.
            If txtLote.Text = "" And txtLote.Enabled Then
                Dim lote = _loteServico.ObterIndicacaoCodigoLote(txt_Produto.Text, If(String.IsNullOrEmpty(txt_Codigo.Text), 0, CInt(txt_Codigo.Text)))
                txtLote.Text = If(lote > 0, lote, "")
                txtLote_Validating(sender, New CancelEventArgs)
            End If

            ' A non-numeric code is passed as 0. The material's default warehouse wins when
            ' positive; otherwise the general default is used if numeric, else the warehouse stays
            ' empty.
            Dim codigoAlmoxarifadoMaterial As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), txt_Vendedor.Text, Codigo_Empresa, Codigo_Filial)

            codigoAlmoxarifado = ""
            If codigoAlmoxarifadoMaterial > 0 Then
                codigoAlmoxarifado = codigoAlmoxarifadoMaterial
            ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                codigoAlmoxarifado = Cod_Almoxarifado_Padrao
            End If

            ' All three keys are converted with Convert.ToInt32, so customer, payment method and
            ' product must be numeric here.
            Dim condicaoEspecial = BuscarCondicaoEspecial(Convert.ToInt32(txt_Cliente.Text), Convert.ToInt32(txt_FrPagto.Text), Convert.ToInt32(txt_Produto.Text))

            If (Not condicaoEspecial Is Nothing) Then
                txt_PrDesconto.Text = condicaoEspecial.PR_DESCONTO
                If condicaoEspecial.VL_VENDA > 0 Then
                    txt_VlUnitario.Text = condicaoEspecial.VL_VENDA
                End If
                ' The discount value is price × quantity × percent / 100. For example, 20 × 5 × 10
                ' / 100 = 10.
                txt_VlDesconto.Text = (CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(condicaoEspecial.PR_DESCONTO)) / 100
                ' The discount is added to the stored quotation's service discount. The
                ' Brazilian-formatted text is turned into a SQL decimal, so "1.234,56" becomes
                ' 1234.56.
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE TBL_ORCAMENTOS SET VL_DESCONTO_SERVICOS = VL_DESCONTO_SERVICOS + {txt_VlDesconto.Text.Replace(".", "").Replace(",", ".")} WHERE CD_ORCAMENTO = {Convert.ToInt32(txt_Codigo.Text)}")
                _condicaoEspecialServicoAnterior = True
            Else
                ' A previous special condition leaves header discounts filled. The flag clears
                ' them once, when the next product has no condition.
                If (_condicaoEspecialServicoAnterior) Then
                    _condicaoEspecialServicoAnterior = False
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                End If
            End If

            Call Formata_Campos()

            ' The recordset is released here; the lot fallback below reads only form fields and
            ' repositories.
            Rst.Close()
            Rst = Nothing

            ' The branch's default lot for the material is only looked up when no numeric lot is
            ' set and the configuration does not search lots automatically.
            If (Not IsNumeric(txtLote.Text) AndAlso _faturamentoRepositorio.ObterConfiguracao(Codigo_Empresa, Codigo_Filial).BuscarLoteAutomaticamente = 0) Then
                Dim lotePadraoFilialMaterial As LotePadraoFilialMaterial = _materialRepositorio.BuscarLotePadraoFilialMaterial(CInt(txt_Produto.Text), Codigo_Filial, Codigo_Empresa)

                If (Not IsNothing(lotePadraoFilialMaterial)) Then
                    Dim lote = _materialRepositorio.BuscarLote(lotePadraoFilialMaterial.CodigoLote)
                    txtLote.Text = lote.CodigoLote
                    lblLote.Text = lote.Descricao
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

' Target of the jump taken when the product query returns no recordset.
Pula_Material:

            txt_NrQuantidade.SelectAll()

            Call Loading_Fim()

        Catch Ex As Exception
            ' Any failure is reported with the handler's name through Trata_Erros instead of
            ' propagating out of the Validating event.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only for an empty or non-numeric code, clearing it and pointing to the
    ''' search-window setting needed to search by description. Otherwise it sets up the lot fields
    ''' and returns True.
    ''' </summary>
    Private Function ValidarLote(sender As Object) As Boolean
        If (String.IsNullOrEmpty(txt_Produto.Text) OrElse Not IsNumeric(txt_Produto.Text)) Then
            txt_Produto.Text = String.Empty
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, $"Verificar configuração [Utilizar Janela de Pesquisa de Materiais para Gravar Itens]{Environment.NewLine}nas configurações de orçamento para realizar busca de material por descrição.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        DefinirCodigoLoteValidacaoProduto(sender)
        Return True
    End Function

    ''' <summary>
    ''' Resolves the typed text to an integer code with VerificarCodigoBarras, then toggles lot
    ''' entry from that code's lot-control setting.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)
        Dim codigoErp As Integer = VerificarCodigoBarras(txt_Produto.Text)

        If (_loteServico.UsaControleLote(codigoErp)) Then
            txtLote.Enabled = True
            btnLote.Enabled = True

            ' An unsaved quotation has an empty code and is passed as 0 when asking for a
            ' suggested lot.
            Dim codigoOrcametno As Integer = If(String.IsNullOrEmpty(txt_Codigo.Text), 0, Integer.Parse(txt_Codigo.Text))
            Dim codigoLote As Integer = _loteServico.ObterIndicacaoCodigoLote(codigoErp, codigoOrcametno)
            ' A suggestion of 0 or less leaves the lot empty. The lot handler then runs so its own
            ' checks apply to the suggested value.
            txtLote.Text = If(codigoLote > 0, codigoLote, "")
            txtLote_Validating(sender, New CancelEventArgs)
            Exit Sub
        End If

        ' Without lot control, lot entry is disabled and any earlier lot error is removed so it
        ' cannot block the item.
        txtLote.Enabled = False
        btnLote.Enabled = False
        Call Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
    End Sub
#End Region

End Class
