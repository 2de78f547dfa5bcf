' Handles the quantity, total-value and product fields of a simplified pre-sale form. Validating a
' product runs a branch-filtered material query and fills the description, unit, unit price,
' minimum sale value and stock. The unit price then passes through a fixed chain of price-table,
' special-condition, promotion and variation adjustments. Validating a product also sets the
' shared weight index and clears `_quantidadeCalculadaPeso`. Pressing Enter in the quantity field
' later multiplies the quantity by that index once, applies the percent discount, and, unless a
' fiscal coupon is linked, asks for confirmation and records the item.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.PDV
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Extensoes
Imports Mivorio.Empresarial

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the quantity text as it was after the weight index was applied and the fields were
    ''' formatted. Enter compares against it so the index is not applied again; product validation
    ''' resets it to Nothing.
    ''' </summary>
    Private _quantidadeCalculadaPeso As String = Nothing

#Region "Calculo do Produto"

#End Region

#Region "Quantidade do Produto"

    ''' <summary>
    ''' Enter first recomputes quantity and discount, then stops if the unit price, discount or
    ''' reason fields still need input; otherwise it asks for confirmation and records the item.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        Try
            If (e.KeyCode = Keys.Enter) Then
                Formata_Campos()
                ' Example: with an index of 2.5 and a quantity of 4, the quantity becomes 10 and
                ' the formatted text is stored. A second Enter then finds the same text and leaves
                ' it unchanged.
                If CDbl(Nr_Indice_Calculo_Peso_Produto) > 0 AndAlso txt_NrQuantidade.Text <> _quantidadeCalculadaPeso Then
                    txt_NrQuantidade.Text = CDbl(txt_NrQuantidade.Text) * CDbl(Nr_Indice_Calculo_Peso_Produto)
                    Formata_Campos()
                    _quantidadeCalculadaPeso = txt_NrQuantidade.Text
                End If
                ' The percent discount becomes a value discount taken from the total; for example,
                ' a total of 200 at 5% gives 10. When the total is zero, both discount fields are
                ' reset to 0.
                If CDbl(txt_PrDesconto_Item.Text) > 0 Then
                    If CDbl(ed_VlTotal.Text) > 0 Then
                        txt_VlDesconto_Item.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto_Item.Text) / 100)
                    Else
                        txt_VlDesconto_Item.Text = CStr(0)
                        txt_PrDesconto_Item.Text = CStr(0)
                    End If
                    Formata_Campos()
                End If
                ' Any of these open conditions leaves the item unrecorded here, so confirmation is
                ' deferred until those fields are dealt with.
                If txt_VlUnitario.Enabled = True Then Exit Sub
                If txt_VlDesconto_Item.Enabled = True Then Exit Sub
                If txt_Motivo_VlUnitario.Visible = True Then Exit Sub
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' The linked fiscal coupon is looked up in TBL_PDV by the current pre-sale
                    ' code. A numeric result blocks the change and reloads the record through
                    ' Localizar using Codigo_Pesquisado.
                    If IsNumeric(lbl_Cod.Text) Then
                        Dim Nr_Cupom = ""
                        Nr_Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL",
                                                          "TBL_PDV",
                                                          "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                        If IsNumeric(Nr_Cupom) Then
                            MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Nr_Cupom, MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)
                            If IsNumeric(lbl_Cod.Text) Then
                                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                                Localizar()
                            End If
                            Exit Sub
                        End If
                    End If
                    Gravar_Itens(0)
                End If
            End If
        Catch ex As System.Exception
            ' Errors are reported together with the name of the handler that raised them.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If the product code is not numeric, the key is suppressed. Products with integer units are
    ''' filtered by Numeros; all others go through NumerosD, which also receives the field's current
    ''' text.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then e.Handled = True
        If X_Unidade_Inteira = False Then
            e.KeyChar = System.Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' The text is left alone when it equals the field's description placeholder.
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            ' When the item is already in the grid under the conditions in
            ' VerificarExistenciaItem, the quantity change is refused and the earlier quantity in
            ' itemQuantidadeOriginal is restored.
            If VerificarExistenciaItem() Then
                Dim msg = New StringBuilder()
                msg.AppendLine($"CONFORME LEGISLAÇÃO DO PAF-ECF, REQUISITO V:")
                msg.AppendLine($"Não é permitido realizar a alteração da quantidade do item.")

                MsgBox(msg.ToString(), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrQuantidade.Text = itemQuantidadeOriginal
            End If


            Formata_Campos()
            ' The error icon is cleared only for a positive quantity; a zero quantity keeps
            ' whatever error was already shown.
            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a Boolean in an Object. It is True only when the product and ID are filled, the UF
    ''' is SC, the branch has at least one printer, and a grid row's CD_PRODUTO equals the product
    ''' text. Because the SC test comes first, the repository is queried only for SC.
    ''' </summary>
    Private Function VerificarExistenciaItem() As Object
        If String.IsNullOrEmpty(txt_Produto.Text) OrElse String.IsNullOrEmpty(lbl_ID.Text) OrElse frm_Principal.st_UF.Text <> "SC" OrElse
           (frm_Principal.st_UF.Text = "SC" AndAlso New PdvRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeImpressoras(CInt(Codigo_Filial)) <= 0) Then
            Return False
        End If

        For i = 0 To dgv_Detalhamento.RowCount - 1
            If dgv_Detalhamento.Rows(i).Cells("CD_PRODUTO").Value = txt_Produto.Text Then
                Return True
            End If
        Next

        Return False
    End Function

#End Region

#Region "Valor Total do Produto"

    Private Sub ed_VlTotal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_VlTotal.GotFocus
        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub ed_VlTotal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ed_VlTotal.KeyPress
        e.KeyChar = System.Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_VlTotal_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_VlTotal.LostFocus
        SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub ed_VlTotal_Validating(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating
        Try
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The configured search key opens the product search through btn_Produto_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' The lot fields are enabled or disabled from the product resolved by VerificarCodigoBarras.
    ''' For lot-controlled products, the suggested lot for the current order (0 when no order code
    ''' exists) is filled only if it is positive. The lot is then validated with a fresh
    ''' CancelEventArgs, so a cancel from that validation does not reach the caller.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)
        Dim codigoProduto = Funcoes.VerificarCodigoBarras(txt_Produto.Text)

        Dim usaControleLote = _loteServico.UsaControleLote(codigoProduto)

        If usaControleLote Then
            txtLote.Enabled = True
            btnLote.Enabled = True

            Dim codigoOrcamento = If(String.IsNullOrEmpty(txt_Codigo.Text), 0, Integer.Parse(txt_Codigo.Text))

            Dim indicacaoLote = _loteServico.ObterIndicacaoCodigoLote(codigoProduto, codigoOrcamento, Nothing, False)

            txtLote.Text = If(indicacaoLote > 0, $"{indicacaoLote}", String.Empty)

            txtLote_Validating(sender, New ComponentModel.CancelEventArgs())
        Else
            txtLote.Enabled = False
            btnLote.Enabled = False

            Provider_Erro(frm_Principal.ErrorProvider, txtLote, $"", ErrorIconAlignment.MiddleLeft)

        End If
    End Sub

    ''' <summary>
    ''' Fills the product data in a fixed order: lot setup, client check, material lookup,
    ''' authorizations, base price, adjustments, minimum value and stock, and finally the area or
    ''' volume calculator.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Dim Rst_Pesq As ADODB.Recordset = Nothing
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            lbl_ID.Text = ""

            ' Lot setup runs before the client check, so it happens even when the product is then
            ' cleared for a missing client.
            DefinirCodigoLoteValidacaoProduto(sender)

            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            Else
                ' Price-table labels are cleared here so the pricing chain below starts with no
                ' table selected.
                lbl_Tabela_Preco.Text = ""
                lbl_Tabela_Preco_Nome.Text = ""
                Cod_Tabela_Preco_Validar = ""
                If (txt_Produto.Text.Trim.Equals("")) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    lbl_Produto.Text = ""
                    Exit Sub
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    Application.DoEvents()
                    ' Only active materials whose item type is not '07' are returned. Branch
                    ' availability matches an empty list, an exact code, or a semicolon-separated
                    ' list; for example, "1;3;5" matches branch 3 through the '%;3;%' pattern.
                    Dim concatenado = $"SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, X_SERVICO, DS_ABREVIATURA, AL_IPI, NR_INDICE_CALCULO_QUANTIDADE_PESO, VL_MINIMO_VENDA, VL_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO FROM DBO.SEL_MATERIAIS WHERE (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial};%')"
                    ' For scale barcodes the raw code is kept so the total can be read from it
                    ' later; for any other code it is 0.
                    Dim Codigo_Produto_Balanca = If(Funcoes.IsCodigoBalanca(txt_Produto.Text), txt_Produto.Text, 0)

                    Try
                        Rst_Pesq = Funcoes.ObterProduto(concatenado,
                                                        txt_Produto.Text, True, False)

                    Catch ex As ProdutoNaoRetornadoException
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                        ' When no product is found, the error is shown and focus is kept. Rst_Pesq
                        ' stays Nothing, so the Else branch below exits.
                        e.Cancel = True
                        If Not IsNumeric(txt_Produto.Text) Then txt_Produto.Text = ""
                    End Try

                    If Not IsNothing(Rst_Pesq) Then
                        ' The typed code, which may be a barcode, is replaced by the material code
                        ' that the later lookups use.
                        txt_Produto.Text = Rst_Pesq.Fields("CD_MATERIAL").Value
                        Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)
                        Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)
                        If Not Get_Produto_Autorizado(txt_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then Exit Sub
                        If Not Get_Entidade_Especifica(CStr(Rst_Pesq.Fields("CD_MATERIAL").Value), txt_Cliente.Text) Then
                            txt_Produto.Text = ""
                            lbl_Produto.Text = ""
                            Rst_Pesq.Close()
                            Rst_Pesq = Nothing
                            Exit Sub
                        Else
                            ' A new product brings its own weight index, so the guard value is
                            ' cleared and the next Enter applies the index.
                            Nr_Indice_Calculo_Peso_Produto = CDbl(Rst_Pesq.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)
                            _quantidadeCalculadaPeso = Nothing
                            If Rst_Pesq.Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                                If Not IsDBNull(Rst_Pesq.Fields("DS_OBS").Value) Then
                                    MsgBox(Rst_Pesq.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                                End If
                            End If
                            lbl_Produto.Text = Rst_Pesq.Fields("DS_MATERIAL_NF").Value
                            lbl_Unidade.Text = Rst_Pesq.Fields("DS_ABREVIATURA").Value
                            ' The carteira setting decides whether the second sale price or the
                            ' standard one is used.
                            If Get_Valor_Venda_Carteira(7) = 2 Then
                                txt_VlUnitario.Text = Rst_Pesq.Fields("VL_VENDA_DOIS").Value
                            Else
                                txt_VlUnitario.Text = Rst_Pesq.Fields("VL_VENDA").Value
                            End If
                            If Funcoes.IsCodigoBalanca(CStr(Codigo_Produto_Balanca)) Then
                                ' Characters 8–10 of the scale code give the integer part of the
                                ' total and characters 11–12 the decimals, with leading zeros
                                ' trimmed. For example, "012" and "50" give "12,50"; at a unit
                                ' price of 5 the quantity becomes 2.5.
                                ed_VlTotal.Text = String.Format("{0},{1}", Mid(CStr(Codigo_Produto_Balanca), 8, 3), Mid(CStr(Codigo_Produto_Balanca), 11, 2)).TrimStart("0")
                                txt_NrQuantidade.Text = CDbl(ed_VlTotal.Text) / CDbl(txt_VlUnitario.Text)
                                ' The unit price is checked before the quantity, so the message
                                ' names the price whenever both are invalid. Either failure stops
                                ' before any pricing adjustment.
                                If Funcoes.ToDouble(txt_VlUnitario.Text, 0) <= 0 OrElse Funcoes.ToDouble(txt_NrQuantidade.Text, 0) <= 0 Then
                                    Dim message_validation_error = If(Funcoes.ToDouble(txt_VlUnitario.Text, 0) <= 0, "Valor Unitário", "Quantidade")
                                    lbl_Produto.Text = $"{message_validation_error} da Mercadoria/Serviço Inválido!"
                                    MsgBox($"{message_validation_error.ToUpper()} DA MERCADORIA/SERVIÇO INVÁLIDO!", MsgBoxStyle.Critical, My.Application.Info.Title)
                                    Exit Sub
                                End If
                            End If
                            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                            ' Each step below may overwrite txt_VlUnitario, so the order decides
                            ' the final price: branch table, optional average cost, header table,
                            ' special condition, promotion, then table variation.
                            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "")
                            Get_Tabela_Preco()
                            If X_Preco_Venda_Custo_Medio Then
                                txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
                            End If
                            If IsNumeric(txt_Tabela_Preco.Text) Then
                                txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "", txt_Carteira.Text, "")
                                lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
                            End If

                            Get_Condicao_Especial(Me.Name, txt_Produto.Text, txt_Cliente.Text, txt_FrPagto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_PrDesconto_Item.Text, txt_VlDesconto.Text, frm_Principal.st_Status)

                            Formata_Campos()
                            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                            If Trim(lbl_Tabela_Preco.Text) <> "" Then
                                Dim Var_Tabela_Preco As String = "0"
                                Var_Tabela_Preco = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                                If CDbl(Var_Tabela_Preco) <> 0 Then
                                    ' The variation is a percentage of the current price; for
                                    ' example, 100 with a variation of 10 gives 110.
                                    txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + (CDbl(txt_VlUnitario.Text) * (CDbl(Var_Tabela_Preco) / 100))
                                    Formata_Campos()
                                End If
                            End If
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Mínimo."
                            Application.DoEvents()
                            ' The minimum sale value and available stock are matched by either the
                            ' material code or the barcode, within this company and branch for
                            ' stock.
                            Dim Vl_Minimo_Venda As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                                               "VL_MINIMO_VENDA",
                                                                               "TBL_MATERIAIS",
                                                                               "(" & "CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = " & "'" & txt_Produto.Text & "'" & ")", "",
                                                                               "")
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Disponível."
                            Application.DoEvents()
                            Dim Nr_Estoque_Disponivel_Local As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                                                           "NR_ESTOQUE_DISPONIVEL",
                                                                                           "SEL_MATERIAIS_ESTOQUE",
                                                                                           "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND " & "(" & "CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = " & "'" & txt_Produto.Text & "'" & ")",
                                                                                           "",
                                                                                           "")
                            lbl_Estoque.Text = "Vl. Mín. Venda: " & Format(CDbl(Vl_Minimo_Venda), "#,#####0.00000") & " Estoq. Atual: " & Format(CDbl(Nr_Estoque_Disponivel_Local), "Standard")
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                            Formata_Campos()
                            ' The authorized carteira and payment-method checks run again after
                            ' pricing, against the final material code.
                            Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)
                            Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)
                            ' Volume takes precedence over area. Both open the same calculator
                            ' form after recording this form's name in frm_Nome.
                            If Rst_Pesq.Fields("X_CALCULA_METRO_CUBICO").Value = True Then
                                frm_Nome = Me.Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                                Formata_Campos()
                            ElseIf Rst_Pesq.Fields("X_CALCULA_METRO_QUADRADO").Value = True Then
                                frm_Nome = Me.Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                                Formata_Campos()
                            End If
                            Rst_Pesq.Close()
                            Rst_Pesq = Nothing
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' The recordset is also closed on early exits and errors; the explicit Close above has
            ' already set it to Nothing on the normal path.
            Fechar_Recordset(Rst_Pesq)
        End Try
    End Sub

#End Region

End Class
