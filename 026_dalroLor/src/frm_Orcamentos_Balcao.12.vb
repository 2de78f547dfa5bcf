' Saves one line of a counter quote from the form's entry fields, as a product row in
' TBL_ORCAMENTOS_ITENS or as a service row in TBL_ORCAMENTOS_SERVICOS, chosen by the product's
' X_SERVICO flag. Gravar_Itens first makes sure the quote header exists, clears the header
' discount and syncs the header's payment method, then validates the entry, marking problems on
' the main form's ErrorProvider and stopping once any are pending. Busca_Natureza supplies the
' stock nature code kept in the form field Cod_CME; the product branch may replace it from the tax
' grade, and the later FCP and tax calculations read it. Both branches write through the shared
' TbItens recordset, closing it and reopening it on the table they need. After the row is written,
' stored procedures and helper calls recompute volumes, totals, the header discount, tax rules,
' the item grid, automatic payment and the MD5 records, in a fixed order.
Imports ADODB
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Win32
Imports Mivorio.Empresarial.Design.Controles.Extensoes
Imports Mivorio.Empresarial.Design.ValidacaoCampos.Extensoes
Imports Mivorio.Empresarial.Design.Servicos.RelatorioServicos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.IntegracaoNFSe
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios.Arquivo.Arquivos.BancoImagens
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.Negocios.Fiscal.DeclaracaoImportacao.Nfe
Imports Mivorio.Empresarial.Negocios.RelatorioRcvDia.Enumeradores
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports System.Math

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The stock nature (CME) of the product in txt_Produto, as the counter-order screen finds it:
    ''' the company's product setting, then the product, its sub-group and the branch, taking the
    ''' in-state code (DUF) when the client is in the branch's state and the out-of-state one (FUF)
    ''' otherwise. "" when none is set.
    ''' </summary>
    Private Function Busca_Natureza() As String
        ' Any failure below, including a non-numeric client code reaching CInt, is reported
        ' through Trata_Erros and ends as "", which the caller treats as an unconfigured nature.
        Try
            ' The product code is checked before any query is built, because it is concatenated
            ' straight into the SQL text; a blank or non-numeric code returns "" without touching
            ' the database.
            Dim _codProduto = txt_Produto.Text
            If Not IsNumeric(_codProduto) Then Return ""
            ' Mesma_UF is computed once and decides, for every query in the loop, which of the two
            ' columns is read: the in-state one when client and branch share a state, the
            ' out-of-state one otherwise.
            Dim Mesma_UF As Boolean = Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text))
            ' The queries run in order and the first one that yields a numeric code wins. For
            ' example, if the company-level row exists but its chosen column is Null, the
            ' product's own columns are tried next, then its sub-group, then the branch.
            For Each X_SQL As String In New String() {
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & _codProduto & " AND CD_EMPRESA = " & Codigo_Empresa,
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & _codProduto & "",
                "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & _codProduto & "",
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & ""}
                ' A fresh recordset is made on each pass. The client-side cursor makes RecordCount
                ' a real count, so the test below can tell an empty result from a filled one.
                Dim X_Recordset As New ADODB.Recordset
                X_Recordset.ActiveConnection = CnBanco
                X_Recordset.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset, X_SQL)
                Dim X_Natureza As String = ""
                If X_Recordset.RecordCount > 0 Then
                    ' Only the first row is read. With Mesma_UF True and a row holding CD_CME_DUF
                    ' = 5102, the pass yields "5102" and the loop returns it at once.
                    Dim Valor = X_Recordset.Fields(If(Mesma_UF, "CD_CME_DUF", "CD_CME_FUF")).Value
                    ' A Null or non-numeric column value leaves X_Natureza empty, so the loop
                    ' moves on to the next source instead of returning an unusable code.
                    If IsNumeric(Valor) Then X_Natureza = CStr(Valor)
                End If
                ' The recordset is closed before the return check, so it is released both when a
                ' code is found and when the loop continues.
                X_Recordset.Close()
                If IsNumeric(X_Natureza) Then Return X_Natureza
            Next
            ' Reached only when all four sources gave no numeric code for the chosen column.
            Return ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Saves the item currently in the entry fields. Comando 0 also resets the entry afterwards;
    ''' gravacaoAutomaticaLote skips the duplicate-item check and is passed on to the stock
    ''' validation. Each early Exit Sub leaves the quote unchanged past the point where it happens.
    ''' </summary>
    Private Sub Gravar_Itens(ByVal Comando As Byte, Optional gravacaoAutomaticaLote As Boolean = False)

        Try

            ' Checked first, before the header can be created, so an empty product never causes a
            ' quote header to be saved.
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Necessário informar o produto", ErrorIconAlignment.MiddleLeft)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A non-numeric lbl_Cod means the header has not been saved yet. Gravar(0) is asked to
            ' create it; if lbl_Cod is still not a number afterwards, nothing more can be tied to
            ' a quote and the method stops.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            End If

            ' The price returned by the promotion lookup overwrites the unit value before any
            ' validation, so every price check below sees the promotional price. The promotion
            ' flags and the Promocao object written to the row later are read after this call.
            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

            If IsNumeric(lbl_Cod.Text) Then
                ' The header discount is cleared on every item save. It is written again near the
                ' end only when the payment method's value discount or the header percentage calls
                ' for it, recalculated on the new product total.
                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                ' GravarMD5 is called for TBL_ORCAMENTOS after each direct UPDATE of the header
                ' row in this method, so the stored record follows the changed values.
                GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                txt_VlDesconto.Text = "0,00"
                txt_PrDesconto.Text = "0,00"
                ' Requery reloads the header recordset so the form's bound header data shows the
                ' zeroed discount.
                TbCabecalho.Requery()
            End If

            ' The header's stored payment method is updated only when it differs from the field.
            ' Convert.ToInt32 raises on a non-numeric payment code, which ends in the generic
            ' Catch.
            If retornarValorConsulta(Of Integer)($"SELECT CD_FORMA_PAGAMENTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {lbl_Cod.Text}", 0, False) <> Convert.ToInt32(txt_FrPagto.Text) Then
                CnBanco.Execute($"UPDATE DBO.TBL_ORCAMENTOS SET CD_FORMA_PAGAMENTO = {Convert.ToInt32(txt_FrPagto.Text)} WHERE CD_ORCAMENTO = {lbl_Cod.Text}")
                GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
            End If

            Dim Sql_Produtos As String
            Dim Ds_CME As String = ""
            Dim Pr_Reducao As String = "0"
            Dim Margem_ICMS_ST As String = "0", Al_ICMS As String = "0"
            Dim Al_ICMS_ST As String = "0"
            Dim X_Servico As Boolean
            Dim Uf_Cliente As String

            ' Each status message is followed by DoEvents so the label repaints during the slow
            ' database steps that follow.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'se sair dessa validação, é pq não existe erro, desta maneira não faz grava-las novamente

            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The text is compared with a number through VB's implicit conversion. A blank or
            ' non-numeric value raises instead of being flagged and lands in the generic Catch.
            If txt_VlUnitario.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_NrQuantidade.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Both sides go through CDbl, so an item discount of 150 on a total of 100 is flagged,
            ' while equal values pass.
            If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_PrDesconto_Item.Text > 100 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            Call Validar_Desconto_Maximo_Saidas_Usuario()

            ' The visibility of the reason box is the only condition tested. When it is shown, a
            ' blank or whitespace-only reason is flagged.
            If Me.txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The duplicate-item check runs for interactive saves only; automatic batch saves skip
            ' it.
            If Not gravacaoAutomaticaLote Then Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            ' Validar_Desconto_Vendedor runs in every branch except one: a new entry (X_Editou
            ' False), the special-condition permission on, a positive special discount for the
            ' client, and an item percentage no higher than it. With a 10% special discount, an
            ' item at 8% skips the check and one at 12% goes through it. A False result ends the
            ' save.
            If Not X_Editou Then

                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then

                    If Trim(lbl_Desconto_especial.Text) <> "" Then

                        ' And, unlike AndAlso, evaluates both comparisons, so a non-numeric label
                        ' text raises here rather than being skipped.
                        If lbl_Desconto_especial.Text > 0 And CDbl(txt_PrDesconto_Item.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                            'dá a permissão para inserir item c/ desconto abaixo ou igual do que do desconto especial do cliente
                        Else

                            If Not Validar_Desconto_Vendedor() Then
                                Exit Sub
                            End If
                        End If
                    Else

                        If Not Validar_Desconto_Vendedor() Then
                            Exit Sub
                        End If
                    End If
                Else

                    If Not Validar_Desconto_Vendedor() Then
                        Exit Sub
                    End If
                End If
            Else

                If Not Validar_Desconto_Vendedor() Then
                    Exit Sub
                End If
            End If

            ' The packaging code is required only while its field is enabled. Seta_Foco_Erro then
            ' moves focus to a flagged control, if there is one.
            If txt_Tipo_Embalagem.Enabled Then

                If Not IsNumeric(txt_Tipo_Embalagem.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            End If

            ' Formatting and the metric total calculation run between the first checks and these,
            ' so quantity, unit value and total are checked again here, this time leaving at once
            ' on the first failure.
            Call Formata_Campos()

            ValidaCalcularValorTotalMetragem()

            If txt_NrQuantidade.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If txt_VlUnitario.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If ed_VlTotal.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "O Valor Total deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Necessário informar o produto", ErrorIconAlignment.MiddleLeft)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The lot code is required only while the lot field is enabled, in the same way as the
            ' packaging code.
            If txtLote.Enabled Then

                If Not IsNumeric(txtLote.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtLote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            End If

            'necessário ter para o alerta do material métrica
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' A missing pickup point stops the save only when it is mandatory. Otherwise the call
            ' with empty text clears any earlier mark on that field.
            If Not IsNumeric(txt_PontoRetirada.Text) Then

                If IsObrigatorioInformarPontoRetirada Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Código do Ponto de Retirada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            'mapeio a natureza cme para saírda

            Cod_CME = Busca_Natureza()

            '***************************************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Produto."
            Application.DoEvents()

            'verifica se o produto é um serviço, se for, utiliza os campos da unidade
            X_Servico = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", ""))
            '***************************************************************************************************************************

            If IsNumeric(txt_Cliente.Text) Then
                Uf_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & CLng(txt_Cliente.Text), "", "")
            Else
                Uf_Cliente = ""
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Product branch: checks the nature, stock, minimum price and brand discount, then
            ' writes the line with its tax data.
            If Not X_Servico Then

                'IsNumeric(Cod_CME) desta maneira garanto que veio um numero maior do que zero!
                If Not IsNumeric(Cod_CME) OrElse Cod_CME <= 0 Then
                    MsgBox("A Natureza de Estoque do Produto não está Configurada!" & vbCrLf & "Verifique o Cadastro de Produtos [Natureza Dentro UF].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' A failed stock check ends the save here. The EstoqueExcessao handler at the
                ' bottom only shows its message.
                If Not ValidarEstoque(gravacaoAutomaticaLote) Then
                    Exit Sub
                End If

                ' Special conditions are loaded only when the below-minimum permission is on.
                If X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais Then Call Get_Condicao_Especial(True)

                ' The minimum sale price is enforced only for items not on promotion and only
                ' while the reason box is hidden; when it is shown, the reason is already required
                ' above.
                If Not X_Produto_Promocao Then
                    If Not txt_Motivo_VlUnitario.Visible Then
                        If Not Get_Valor_Minimo_Venda() Then
                            Exit Sub
                        End If
                    End If
                End If

                ' A rejected brand discount sends focus to the item percentage, when that field
                ' can take it, and ends the save.
                If Not Get_Desconto_Marca(Me, txt_PrDesconto_Item.Text, txt_FrPagto.Text, txt_Produto.Text) Then
                    If txt_PrDesconto_Item.Enabled Then txt_PrDesconto_Item.Focus()

                    Exit Sub
                End If

                'fecho o TBL_ORCAMENTOS_SERVICOS
                If TbItens.Source.ToString.IndexOf("TBL_ORCAMENTOS_SERVICOS") >= 0 Then
                    If TbItens.State = 1 Then
                        TbItens.Close()
                    End If
                End If

                'Preciso deste trecho aqui, porque quando eu fecho o Tb_Itens, ele apaga variavel que informa quem está chamando, o frm_Chamou
                frm_Chamou = Me.Name
                'FIM Trecho

                If Gerar_Produtos_Ficha_Tecnica_Orcamento(Me) Then
                    Exit Sub
                End If

                ' The tax grade for this quote and product drives rates and CME below. When it
                ' comes back Nothing, the older lookups (Validar_Reducao, Get_Aliquota_ICMS) fill
                ' the values instead.
                Dim grade As DadosGradeTributariaItem = New BuscaGradeTributariaServico(_contexto, OrigemPagamento.Orcamento, CInt(txt_Codigo.Text), Nothing).Buscar(CInt(txt_Produto.Text))

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                With TbItens

                    ' A closed recordset and a new line lead to an open on the items columns
                    ' filtered by CD_ORCAMENTO = 0. That query serves only as the target for
                    ' AddNew.
                    If .State = 0 AndAlso Not IsNumeric(lbl_ID.Text) Then
                        Sql_Produtos = "SELECT CD_ID, CD_ORCAMENTO, CD_LOTE, CD_ALMOXARIFADO," &
                                                                " DS_DESCONTO_CASCATA, CD_TIPO_EMBALAGEM, CD_USUARIO, CD_USUARIOAT, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO," &
                                                                " CD_TABELA_PRECO, CD_ITEM, CD_CME, DS_CME, VL_CUSTO_DIGITADO, AL_ICMS, AL_PIS, AL_COFINS, AL_ICMS_SUBST, AL_MARGEM_SUBST," &
                                                                " PR_REDUCAO, PR_COMISSAO, AL_IPI, DS_OBS, CD_MATERIAL, NR_QUANTIDADE," &
                                                                " VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DT_CADASTRO, DT_ATUALIZACAO, DS_MOTIVO_VL_UNITARIO, DS_UNIDADE," &
                                                                " DS_MATERIAL, X_PROMOCAO, CD_ALMOXARIFADO, NR_INDICADOR_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, NR_ALTURA_ITEM, NR_LARGURA_ITEM," &
                                                                " VL_M2, VL_M2_CALCULADO, PR_REDUCAO_ST, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_LOTE, CD_PONTO_RETIRADA," &
                                                                " NR_QUANTIDADE_METRAGEM, NR_COMPRIMENTO, NR_LARGURA, NR_ESPESSURA, NR_ALTURA, NR_INDICE_PESO, NR_CORTE," &
                                                                " NR_DENSIDADE, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                                                " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                                                " FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = 0)"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Sql_Produtos)
                        Sql_Produtos = vbNullString
                    Else

                        ' Otherwise the recordset is closed and reopened: on the same filter for a
                        ' new line, or on the exact row for an existing one, identified by quote
                        ' number and item number, which is then edited in place.
                        If .State = 1 Then .Close()

                        If Not IsNumeric(lbl_ID.Text) Then
                            Sql_Produtos = "SELECT CD_ID, CD_ORCAMENTO, CD_LOTE, CD_ALMOXARIFADO," &
                                                                   " DS_DESCONTO_CASCATA, CD_TIPO_EMBALAGEM, CD_USUARIO, CD_USUARIOAT, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO," &
                                                                   " CD_TABELA_PRECO, CD_ITEM, CD_CME, DS_CME, VL_CUSTO_DIGITADO, AL_ICMS, AL_PIS, AL_COFINS, AL_ICMS_SUBST, AL_MARGEM_SUBST," &
                                                                   " PR_REDUCAO, PR_COMISSAO, AL_IPI, DS_OBS, CD_MATERIAL, NR_QUANTIDADE," &
                                                                   " VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DT_CADASTRO, DT_ATUALIZACAO, DS_MOTIVO_VL_UNITARIO, DS_UNIDADE," &
                                                                   " DS_MATERIAL, X_PROMOCAO, CD_ALMOXARIFADO, NR_INDICADOR_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, NR_ALTURA_ITEM, NR_LARGURA_ITEM," &
                                                                   " VL_M2, VL_M2_CALCULADO, PR_REDUCAO_ST, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_LOTE, CD_PONTO_RETIRADA," &
                                                                   " NR_QUANTIDADE_METRAGEM, NR_COMPRIMENTO, NR_LARGURA, NR_ESPESSURA, NR_ALTURA, NR_INDICE_PESO, NR_CORTE," &
                                                                   " NR_DENSIDADE, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                                                   " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                                                   " FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = 0)"


                        Else
                            Sql_Produtos = "SELECT CD_ID, CD_ORCAMENTO, CD_LOTE, CD_ALMOXARIFADO," &
                                                                   " DS_DESCONTO_CASCATA, CD_TIPO_EMBALAGEM, CD_USUARIO, CD_USUARIOAT, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO," &
                                                                   " CD_TABELA_PRECO, CD_ITEM, CD_CME, DS_CME, VL_CUSTO_DIGITADO, AL_ICMS, AL_PIS, AL_COFINS, AL_ICMS_SUBST, AL_MARGEM_SUBST," &
                                                                   " PR_REDUCAO, PR_COMISSAO, AL_IPI, DS_OBS, CD_MATERIAL, NR_QUANTIDADE," &
                                                                   " VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DT_CADASTRO, DT_ATUALIZACAO, DS_MOTIVO_VL_UNITARIO, DS_UNIDADE," &
                                                                   " DS_MATERIAL, X_PROMOCAO, CD_ALMOXARIFADO, NR_INDICADOR_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, NR_ALTURA_ITEM, NR_LARGURA_ITEM," &
                                                                   " VL_M2, VL_M2_CALCULADO, PR_REDUCAO_ST, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_LOTE, CD_PONTO_RETIRADA," &
                                                                   " NR_QUANTIDADE_METRAGEM, NR_COMPRIMENTO, NR_LARGURA, NR_ESPESSURA, NR_ALTURA, NR_INDICE_PESO, NR_CORTE," &
                                                                   " NR_DENSIDADE, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                                                   " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                                                   " FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text &
                                                                   ") AND (CD_ITEM = " & ed_Item.Text & ")"

                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Sql_Produtos)
                        Sql_Produtos = vbNullString
                    End If

                    ' For a new line the creator is stamped, and the next item number goes into
                    ' ed_Item so the FCP, margin, tax and D4 calls further down refer to this
                    ' line.
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text)
                    End If

                    ' The description is the label text before the marker with two leading spaces.
                    ' For example "PARAFUSO  Vl. Venda Dois: 1,50" gives "PARAFUSO", and a label
                    ' without the marker is kept whole.
                    Dim Desc_Produto() As String = Split(lbl_Produto.Text, "  Vl. Venda Dois: ")

                    .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = Desc_Produto(0)
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Item.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Item.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    .Fields("VL_CUSTO_DIGITADO").Value = CDbl(txt_VlCusto.Text)
                    .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)

                    If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                    Else
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                    End If

                    If Trim(txt_OBS_Item.Text) <> "" Then
                        ' The grade's observations are appended to the typed note with no
                        ' separator. With no typed note, the grade text alone is stored, or NULL
                        ' when there is no grade.
                        .Fields("DS_OBS").Value = txt_OBS_Item.Text & If(grade Is Nothing, "", grade.Observacoes)
                    Else
                        .Fields("DS_OBS").Value = If(grade Is Nothing, DBNull.Value, grade.Observacoes)
                    End If

                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Tipo_Embalagem.Text) Then
                        .Fields("CD_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text
                    Else
                        .Fields("CD_TIPO_EMBALAGEM").Value = DBNull.Value
                    End If

                    ' A line already stored as promotional keeps the flag on. A new line gets it
                    ' from X_Produto_Promocao. An existing line that was not promotional stays
                    ' off, even if the product is now on promotion.
                    If TbItens.Fields("X_PROMOCAO").Value = True OrElse (Not IsNumeric(lbl_ID.Text) AndAlso X_Produto_Promocao) Then
                        TbItens.Fields("X_PROMOCAO").Value = 1
                    Else
                        TbItens.Fields("X_PROMOCAO").Value = 0
                    End If

                    If IsNumeric(txtLote.Text) Then
                        .Fields("CD_LOTE").Value = txtLote.Text
                    Else
                        .Fields("CD_LOTE").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_PontoRetirada.Text) Then
                        .Fields("CD_PONTO_RETIRADA").Value = txt_PontoRetirada.Text
                    Else
                        .Fields("CD_PONTO_RETIRADA").Value = DBNull.Value
                    End If

                    ' An empty Promocao keeps the property reads below from failing when no
                    ' promotion was loaded; its code and dates then fail the checks and are stored
                    ' as NULL.
                    If Promocao Is Nothing Then Promocao = New Promocao

                    If IsNumeric(Promocao.CodigoPromocao) Then
                        .Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                    Else
                        .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Promocao.DataInicio) Then
                        .Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                    Else
                        .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Promocao.DataFim) Then
                        .Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                    Else
                        .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                    End If

                    ' This default warehouse is set only under warehouse control, but the
                    ' codigoAlmoxarifado assignment further down runs for every product line and
                    ' decides the value finally stored.
                    If Usa_Controle_por_Almoxarifado = 1 Then

                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            .Fields("CD_ALMOXARIFADO").Value = Cod_Almoxarifado_Padrao
                        Else
                            .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                        End If
                    End If

                    If Trim(lbl_PrDesconto_Cascata_Item.Text) <> "" Then
                        .Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata_Item.Text
                    Else
                        .Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
                    End If

                    ' With discount release control on, the authorizer is cleared. Otherwise it is
                    ' set only when numeric, so on an existing line a non-numeric value leaves the
                    ' stored authorizer as it was.
                    If controlarLiberacaoDesconto Then
                        .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
                    ElseIf IsNumeric(Cod_Usuario_Autorizou_Desconto) Then
                        .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Cod_Usuario_Autorizou_Desconto
                    End If

                    ' Defaults for the case without a grade, or a grade with zero PIS/COFINS:
                    ' those rates stay 0 and the ST reduction is zero.
                    Al_PIS = "0"
                    Al_COFINS = "0"
                    prReducaoIcmsSt = Decimal.Zero

                    CarregarConfiguracaoObservacao()

                    Dim usaBuscaGradeTributariaService As Boolean = False

                    If Not IsNothing(grade) Then

                        usaBuscaGradeTributariaService = True

                        ' The grade's exit CME replaces the one found by Busca_Natureza only when
                        ' positive. Its description comes with it, which skips the TBL_CME lookup
                        ' below.
                        If grade.CodigoCmeSaida > 0 Then
                            Cod_CME = grade.CodigoCmeSaida
                            Ds_CME = grade.DescricaoCmeSaida
                        End If

                        Pr_Reducao = grade.PercentualReducaoIcms
                        prReducaoIcmsSt = grade.PercentualReducaoIcmsSt
                        Margem_ICMS_ST = grade.MargemSituacaoTributaria
                        Al_ICMS = grade.AliquotaIcms
                        Al_ICMS_ST = grade.AliquotaIcmsSubstituto

                        If grade.AliquotaPis > 0 Then Al_PIS = grade.AliquotaPis
                        If grade.AliquotaCofins > 0 Then Al_COFINS = grade.AliquotaCofins

                    Else
                        'Preciso puxar a Al_ICMS_ST porque ele fica no Frm_Principal, qd executo o update ele zerava a Al_ICMS_ST
                        Pr_Reducao = Validar_Reducao(Me, txt_Produto.Text, Pr_Reducao)
                    End If

                    .Fields("CD_CME").Value = Cod_CME

                    ' The ICMS rate comes from the CME only when no grade was used; anything
                    ' non-numeric becomes "0" so the CDbl below does not raise.
                    If Not usaBuscaGradeTributariaService Then
                        Call Get_Aliquota_ICMS(Cod_CME, Al_ICMS)

                        If Not IsNumeric(Al_ICMS) Then
                            Al_ICMS = "0"
                        End If
                    End If

                    ' The description is fetched from TBL_CME only when neither the grade nor an
                    ' earlier step supplied one.
                    If Trim(Ds_CME) = "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque."
                        Application.DoEvents()

                        Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                    End If

                    .Fields("AL_PIS").Value = CDbl(Al_PIS)
                    .Fields("AL_COFINS").Value = CDbl(Al_COFINS)
                    .Fields("DS_CME").Value = Ds_CME
                    .Fields("AL_ICMS").Value = CDbl(Al_ICMS)
                    .Fields("AL_ICMS_SUBST").Value = CDbl(Al_ICMS_ST)
                    .Fields("AL_MARGEM_SUBST").Value = CDbl(Margem_ICMS_ST)
                    .Fields("PR_REDUCAO").Value = CDbl(Pr_Reducao)
                    .Fields("NR_INDICADOR_DESCONTO").Value = Nr_Indicador_Desconto

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota IPI."
                    Application.DoEvents()

                    ' The IPI rate is read from the product record on every save, so a change in
                    ' the product's record reaches the line the next time it is saved.
                    .Fields("AL_IPI").Value = CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_IPI", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", ""))

                    .Fields("PR_REDUCAO_ST").Value = prReducaoIcmsSt
                    .Fields("NR_ALTURA_ITEM").Value = CDbl(lbl_NrAltura.Text)
                    .Fields("NR_LARGURA_ITEM").Value = CDbl(lbl_NrLargura.Text)
                    .Fields("VL_M2").Value = CDbl(lbl_NrMetro_Quadrado.Text)
                    .Fields("VL_M2_CALCULADO").Value = CDbl(lbl_NrMetro_Quadrado_Calculado.Text)
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    'Obras
                    If IsNumeric(txt_obra_item.Text) Then
                        .Fields("CD_OBRA").Value = CType(txt_obra_item.Text, Integer)
                    Else
                        .Fields("CD_OBRA").Value = System.DBNull.Value
                    End If

                    If IsNumeric(codigoAlmoxarifado) Then
                        .Fields("CD_ALMOXARIFADO").Value = codigoAlmoxarifado
                    Else
                        .Fields("CD_ALMOXARIFADO").Value = System.DBNull.Value
                    End If

                    ' Metric measurements are written only when Metragem is flagged for update,
                    ' and each one only when numeric, so a missing value keeps what the row had.
                    ' Clear afterwards stops the next item from inheriting them.
                    If Metragem.Atualizar Then

                        If IsNumeric(Metragem.Quantidade) Then
                            TbItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                        End If

                        If IsNumeric(Metragem.Comprimento) Then
                            TbItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                        End If

                        If IsNumeric(Metragem.Largura) Then
                            TbItens.Fields("NR_LARGURA").Value = Metragem.Largura
                        End If

                        If IsNumeric(Metragem.Espessura) Then
                            TbItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                        End If

                        If IsNumeric(Metragem.Altura) Then
                            TbItens.Fields("NR_ALTURA").Value = Metragem.Altura
                        End If

                        If IsNumeric(Metragem.IndicePeso) Then
                            TbItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                        End If

                        If IsNumeric(Metragem.Corte) Then
                            TbItens.Fields("NR_CORTE").Value = Metragem.Corte

                        End If

                        If IsNumeric(Metragem.Densidade) Then
                            TbItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                        End If

                        Metragem.Clear()

                    End If

                    'Seletiva
                    TbItens.Fields("AL_IMPOSTO_SELETIVO").Value = Me.PercentualImpostoSeletivo

                    'IBS CBS
                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then

                        ' The IBS/CBS classification depends on client, branch and product. The
                        ' two codes are written only when a classification was found and resolved
                        ' to data; otherwise the row keeps its previous values.
                        Dim classificacaoTributaria = _classificacaoTributariaServico.BuscarNaturezaServico(txt_Cliente.Text, Codigo_Filial, txt_Produto.Text)

                        Dim dados = Nothing

                        If classificacaoTributaria.HasValue AndAlso Not String.IsNullOrWhiteSpace(classificacaoTributaria) Then

                            dados = _classificacaoTributariaServico.ObterClassificacaoTributaria(classificacaoTributaria)

                        End If

                        If dados IsNot Nothing Then

                            TbItens.Fields("CD_CST_IBS_CBS").Value = dados.CodigoCstIbsCbs
                            TbItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = dados.CodigoClassificacaoTributaria

                        End If

                    End If

                    ' Update commits the row. From here on CD_ID of a new row can be read from
                    ' TbItens, which the code near the end uses to fill lbl_ID.
                    .Update()

                    'chama a procedure que totaliza os volumes de orçamentos
                    CnBanco.Execute("SP_CALCULA_VOLUMES_ORCAMENTOS " & CInt(txt_Codigo.Text))

                    ' Receives the quote, the item, the line kind and whether the line existed
                    ' before, both as a Boolean and as 1 or 0.
                    Call Atualiza_Registro_D4(lbl_Cod.Text, ed_Item.Text, "ORCAMENTO_ITEM", IsNumeric(lbl_ID.Text), If(IsNumeric(lbl_ID.Text), 1, 0))

                End With

                frm_Principal.st_Status.Text = "Aguarde... Calculando FCP."
                Application.DoEvents()

                ' FCP is calculated after the row exists, from the quote and item number. A
                ' non-numeric Cod_CME is passed as 0.
                _fcpServico.CalcularImpostosFcpFcpSt(CInt(txt_Codigo.Text), CInt(ed_Item.Text), txt_Produto.Text, ToInteger(Cod_CME, 0), txt_Cliente.Text, OrigemLancamento.Orcamento, False)

                ' The sub-group quantity discount is checked against the quote with this line
                ' already saved.
                _orcamentoServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, CInt(txt_Produto.Text))

            'se for um serviço
            Else

                'IsNumeric(Cod_CME) desta maneira garanto que veio um numero maior do que zero!
                If Not IsNumeric(Cod_CME) OrElse Cod_CME <= 0 Then
                    MsgBox("A Natureza de Estoque do Serviço não está Configurada!" & vbCrLf & "Verifique o Cadastro de Serviços [Natureza Dentro UF].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '*****************************************************************************************************************************************
                'Fecho a tabela itens, caso esteja aberta, isto é feito para limpar os dados do Adodc(Itens), onde os dados são duplicados
                'ao adicionar um novo item, ao entrar novamente nesta janela.
                '*****************************************************************************************************************************************
                If TbItens.Source.ToString.IndexOf("TBL_ORCAMENTOS_ITENS") >= 0 Then

                    If TbItens.State = 1 Then TbItens.Close()

                End If

                With TbItens

                    ' Same open pattern as the product branch, on the services table and columns.
                    If .State = 0 AndAlso Not IsNumeric(lbl_ID.Text) Then

                        Sql_Produtos = "SELECT CD_ORCAMENTO, CD_ID, CD_USUARIO, CD_USUARIOAT, CD_TABELA_PRECO," &
                                        " CD_CME, DS_CME, CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL," &
                                        " VL_CUSTO_DIGITADO, AL_ISS, PR_COMISSAO, DS_OBS, DT_ATUALIZACAO, NR_ALTURA_ITEM," &
                                        " NR_LARGURA_ITEM, VL_M2, VL_M2_CALCULADO, VL_DESCONTO, PR_DESCONTO," &
                                        " CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA," &
                                        " AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                        " VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO," &
                                        " VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO," &
                                        " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                        " FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = 0)"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Sql_Produtos)
                        Sql_Produtos = vbNullString
                    Else

                        If .State = 1 Then .Close()

                        If Not IsNumeric(lbl_ID.Text) Then

                            Sql_Produtos = "SELECT CD_ORCAMENTO, CD_ID, CD_USUARIO, CD_USUARIOAT, CD_TABELA_PRECO," &
                                        " CD_CME, DS_CME, CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL," &
                                        " VL_CUSTO_DIGITADO, AL_ISS, PR_COMISSAO, DS_OBS, DT_ATUALIZACAO, NR_ALTURA_ITEM," &
                                        " NR_LARGURA_ITEM, VL_M2, VL_M2_CALCULADO, VL_DESCONTO, PR_DESCONTO," &
                                        " CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA," &
                                        " AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                        " VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO," &
                                        " VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO," &
                                        " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                        " FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = 0)"
                        Else
                            Sql_Produtos = "SELECT CD_ORCAMENTO, CD_ID, CD_USUARIO, CD_USUARIOAT, CD_TABELA_PRECO," &
                                       " CD_CME, DS_CME, CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL," &
                                       " VL_CUSTO_DIGITADO, AL_ISS, PR_COMISSAO, DS_OBS, DT_ATUALIZACAO, NR_ALTURA_ITEM," &
                                       " NR_LARGURA_ITEM, VL_M2, VL_M2_CALCULADO, VL_DESCONTO, PR_DESCONTO," &
                                       " CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA," &
                                       " AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS," &
                                       " VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO," &
                                       " VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO," &
                                       " CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                       " FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text &
                                       ") AND (CD_ITEM = " & ed_Item.Text & ")"

                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Sql_Produtos)
                        Sql_Produtos = vbNullString
                    End If

                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Cod.Text)
                    End If

                    ' The service description uses a marker with a single leading space and is
                    ' trimmed, unlike the product description above.
                    Dim Desc_Produto() As String = Split(lbl_Produto.Text, " Vl. Venda Dois: ")

                    .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_SERVICO").Value = txt_Produto.Text
                    .Fields("DS_SERVICO").Value = Trim(Desc_Produto(0))
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    .Fields("VL_CUSTO_DIGITADO").Value = CDbl(txt_VlCusto.Text)
                    .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Item.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Item.Text)

                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If

                    If Trim(txt_OBS_Item.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_OBS_Item.Text
                    Else
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If

                    ' The service row takes the authorizer from Variaveis whenever it is numeric
                    ' and does not consult controlarLiberacaoDesconto, so the line-level clearing
                    ' of the product branch does not happen here.
                    If IsNumeric(Variaveis.Cod_Usuario_Autorizou_Desconto) Then
                        .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Variaveis.Cod_Usuario_Autorizou_Desconto
                    End If

                    .Fields("NR_ALTURA_ITEM").Value = CDbl(lbl_NrAltura.Text)
                    .Fields("NR_LARGURA_ITEM").Value = CDbl(lbl_NrLargura.Text)
                    .Fields("VL_M2").Value = CDbl(lbl_NrMetro_Quadrado.Text)
                    .Fields("VL_M2_CALCULADO").Value = CDbl(lbl_NrMetro_Quadrado_Calculado.Text)

                    ' A throwaway TextBox preset to "0" is passed to Get_Aliquota_ISS, and its
                    ' text after the call is stored as the rate; if the call leaves it unchanged,
                    ' the rate is 0.
                    Dim Al_ISS_Txt As New TextBox With {.Text = "0"}
                    Get_Aliquota_ISS(Al_ISS_Txt, txt_Produto.Text, txt_Cliente.Text, "")
                    .Fields("AL_ISS").Value = CDbl(Al_ISS_Txt.Text)

                    ' Cod_CME already passed the numeric check above, so the code and its TBL_CME
                    ' description are stored on every service save.
                    If IsNumeric(Cod_CME) Then
                        .Fields("CD_CME").Value = Cod_CME
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque."
                        Application.DoEvents()

                        Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                        .Fields("DS_CME").Value = Ds_CME
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    'Obras
                    If IsNumeric(txt_obra_item.Text) Then
                        .Fields("CD_OBRA").Value = CType(txt_obra_item.Text, Integer)
                    Else
                        .Fields("CD_OBRA").Value = System.DBNull.Value
                    End If

                    'IBS CBS
                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then

                        Dim classificacaoTributaria = _classificacaoTributariaServico.BuscarNaturezaServico(txt_Cliente.Text, Codigo_Filial, txt_Produto.Text)

                        Dim dados = Nothing

                        If classificacaoTributaria.HasValue AndAlso Not String.IsNullOrWhiteSpace(classificacaoTributaria) Then

                            dados = _classificacaoTributariaServico.ObterClassificacaoTributaria(classificacaoTributaria)

                        End If

                        If dados IsNot Nothing Then

                            TbItens.Fields("CD_CST_IBS_CBS").Value = dados.CodigoCstIbsCbs
                            TbItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = dados.CodigoClassificacaoTributaria

                        End If

                    End If

                    .Update()

                    Call Atualiza_Registro_D4(lbl_Cod.Text, ed_Item.Text, "ORCAMENTO_SERVICO", IsNumeric(lbl_ID.Text), If(IsNumeric(lbl_ID.Text), 1, 0))

                End With

            End If

            ' With discount release control on, the header's authorizer is cleared too, for
            ' products and services alike.
            If controlarLiberacaoDesconto Then CnBanco.Execute($"UPDATE TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_ORCAMENTO =  {CInt(txt_Codigo.Text)} ")

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Chama a Procedure de Fechar Pedido.
            CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & lbl_Cod.Text)

            AtualizarObservacoes()

            ' ed_Item holds the new item number for a new line, so the margin update targets the
            ' row just written.
            If IsNumeric(txt_Codigo.Text) Then
                _orcamentoRepositorio.AtualizarMargemLucro(CInt(Me.ed_Item.Text), CInt(Me.txt_Produto.Text), CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(txt_Codigo.Text))
            End If

            ' For a new line the generated CD_ID goes into lbl_ID, so saving again without
            ' resetting the entry edits this row instead of adding another. Both branches read the
            ' same field.
            If Not IsNumeric(lbl_ID.Text) Then
                If Not X_Servico Then
                    lbl_ID.Text = TbItens.Fields("CD_ID").Value
                Else
                    lbl_ID.Text = TbItens.Fields("CD_ID").Value
                End If

            Else
                ' For an existing line the current screen is captured and compared with the
                ' snapshot taken earlier. The comparison is recorded only when that snapshot holds
                ' more than one element.
                Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)

                If Vetor_Dados_Anterior_Itens.Length > 1 Then
                    Call Grava_Vetor_Dados_Tela(Me, "TBL_ORCAMENTOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual_Itens, Vetor_Dados_Anterior_Itens)
                End If
            End If

            Call Carrega_Totais_NF()

            'Usa Desconto Valor
            If X_Usa_Desconto_Valor Then

                Dim PrDesconto_Valor As String = Get_Desconto_Valor_Forma_Pagamento(Me, txt_FrPagto.Text, ed_VlProdutos.Text)

                If PrDesconto_Valor > 0 Then

                    txt_VlDesconto.Text = ed_VlProdutos.Text * (PrDesconto_Valor / 100)
                    txt_PrDesconto.Text = CDbl(PrDesconto_Valor)

                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = " & Replace(txt_VlDesconto.Text, ",", ".") & ",PR_DESCONTO = " & Replace(txt_PrDesconto.Text, ",", ".") &
                            "  WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                                    )

                    Carrega_Totais_NF()
                    TbCabecalho.Requery()

                End If
            End If
            'Fim de Usa Desconto Valor

            'Chama a Verificação das Reguas de Impostos
            Call Regra_Calculo_Impostos(Me, lbl_Cod.Text, ed_Item.Text, 5, False)

            ' The reform tax calculation receives the item number and the final Cod_CME, including
            ' any value taken from the grade.
            _reformaTributariaServico.CalcularImpostos("TBL_ORCAMENTOS_ITENS", txt_Codigo.Text, txt_Cliente.Text, txt_Produto.Text, ed_Item.Text, Cod_CME, False, False)

            ' Only Comando 0 resets the entry for a new item; any other value leaves the saved
            ' line's fields on screen.
            If Comando = 0 Then  'Se apertou o Botão Novo
                Call Novo_Itens(0)
                txt_DescCampo = ""
            End If

            ' The header percentage was set to 0,00 at the start, so this is positive only if
            ' something set it since then, such as the payment-method branch above. The discount
            ' is then recalculated on the current product total, e.g. 300,00 at 5% gives 15.
            If txt_PrDesconto.Text > 0 Then

                txt_VlDesconto.Text = ed_VlProdutos.Text * (txt_PrDesconto.Text / 100)

                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = " & Replace(txt_VlDesconto.Text, ",", ".") & ",PR_DESCONTO = " & Replace(txt_PrDesconto.Text, ",", ".") &
                        "  WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                                )
                Call Carrega_Totais_NF()
                TbCabecalho.Requery()
                Call Controla_Botoes(3)
            End If

            ' The grid is reloaded and the tax rules and service tax bases are regenerated before
            ' the final totals read, so the totals shown include them.
            Call Carrega_Grid_Itens()

            Call Verifica_Regra_Impostos(Me, lbl_Cod.Text, 5)
            Call New LancamentoImpostoServico(TipoLancamentoImpostoServico.Orcamento).GerarBaseCalculoImpostosServicos(CInt(lbl_Cod.Text))

            Call Carrega_Totais_NF()
            TbCabecalho.Requery()

            lbl_Tabela_Preco.Text = vbNullString

            ' Item discounts are reset to 0 so the next entry starts without the last item's
            ' discount.
            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0

            Formata_Campos()

            If txt_Produto.Enabled Then txt_Produto.Focus()

            ' Automatic payment generation runs after all totals and discounts are settled.
            GerarPagamentoAutomaticamente()

            ' The MD5 records for the header, the item lines and the service lines are written
            ' last, after every change this method makes to those tables.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", txt_Codigo.Text), "TBL_ORCAMENTOS", "")
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", txt_Codigo.Text), "TBL_ORCAMENTOS_ITENS", "")
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", txt_Codigo.Text), "TBL_ORCAMENTOS_SERVICOS", "")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As EstoqueExcessao
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch err As Exception
            ' Any pending AddNew or edit on an open, positioned TbItens is cancelled so no
            ' half-filled row stays pending before the error is reported.
            If TbItens.State = 1 AndAlso Not TbItens.BOF AndAlso Not TbItens.EOF Then TbItens.CancelUpdate()
            Call Trata_Erros(err.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
