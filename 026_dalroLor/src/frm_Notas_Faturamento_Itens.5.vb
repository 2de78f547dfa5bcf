' Saves one item line of a billing note from this item form into TBL_NOTAS_FATURAMENTO_ITENS
' through the TbNotaFaturamentoItens recordset. Gravar first runs checks that leave at once
' (stock, sales rule, apportionment, date window, lot, discount), then a run of field checks that
' only mark controls on frm_Principal.ErrorProvider, and stops if any mark remains. It then writes
' the row, either as a new row or over the row already loaded when lbl_ID holds a number. After
' Update it runs the tax, observation, serial-number, retention and payment steps, which read the
' saved row by launch and item number. The header form frm_Notas_Faturamento supplies launch,
' client, issue date, currency and observations, while shared flags such as X_Editou,
' X_Produto_Promocao and Metragem steer the path.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Negocios.Itens

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits Form

    ''' <summary>
    ''' gravacaoAutomaticaLote changes four things: it lets the save run with the button disabled,
    ''' forces the insert path by clearing lbl_ID, skips the duplicate-item check, and skips
    ''' ValidarInserirNovoRegistro at the end.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte, Optional ByVal gravacaoAutomaticaLote As Boolean = False)
        Try
            ' The save is refused only when the button is disabled and this is not an automatic
            ' lot save, so a lot-driven call goes ahead even with the button off.
            If Not btn_Salvar.Enabled And Not gravacaoAutomaticaLote Then Exit Sub

            ' SendKeys.Send queues a TAB to the active window so focus leaves the field being
            ' edited; it does not wait for the key to be handled, and the DoEvents calls further
            ' down pump it. Formata_Campos and ValidaQuantidadeEmbalagem run on the field text
            ' before any check reads it.
            SendKeys.Send("{TAB}") : Formata_Campos() : ValidaQuantidadeEmbalagem()

            ' The stock check runs only when both the nature and product codes are numeric. A
            ' failure empties txt_OBS and leaves the save, so no field mark is set for this case.
            If IsNumeric(txt_CME.Text) And IsNumeric(txt_Produto.Text) Then
                If Not Verifica_Estoque_Material(txt_CME.Text, txt_Produto.Text, frm_Notas_Faturamento.ed_Filial.Text, txt_NrQuantidade.Text, txt_Lote.Text, txt_Almoxarifado.Text, True, False, 0, False) Then
                    txt_OBS.Text = "" : Exit Sub
                End If
            End If


            ' Sales rule for the product and nature pair; a False result ends the save without
            ' marking any field.
            If IsNumeric(txt_CME.Text) And IsNumeric(txt_Produto.Text) Then
                If Verifica_Regra_Venda(txt_Produto.Text, txt_CME.Text) = False Then Exit Sub
            End If

            ' codigo_material keeps the product code for the serial-number prompts after the save.
            ' When the product text is not numeric, the earlier value is left as it was.
            If IsNumeric(txt_Produto.Text) Then
                codigo_material = txt_Produto.Text
            End If

            ValidaAlteraçãoClassificacaoCabecalho(frm_Notas_Faturamento.txt_Cliente.Text, frm_Notas_Faturamento.txtUltimaClassificacao.Text)

            ' Zerar_Valores_Rateio(True) must return True before the field checks start; False
            ' stops the save here.
            If Zerar_Valores_Rateio(True) = False Then Exit Sub

            ' Runs before the field checks, so it takes effect even when a later check stops the
            ' save. GerarPagamentoAutomaticamente near the end runs only if the save gets that
            ' far.
            ExcluirPagamentosAntecipados()

            ' DoEvents repaints the status bar and lets the queued TAB be handled before the
            ' checks read the fields.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios." : Application.DoEvents()

            ' From here on, each check only marks its control through Provider_Erro and goes on.
            ' All problems are collected in one pass and judged together at Verifica_ErrorProvider
            ' further down.
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The Text is converted to a number implicitly for the comparison. Text that is not
            ' numeric raises a conversion exception, which ends in the Catch block.
            If txt_NrQuantidade.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_VlUnitario.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Example: a total of 100.00 with a discount of 120.00 marks the discount field; a
            ' discount equal to the total passes.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Exactly 100 passes; only values above 100 are marked.
            If txt_PrDesconto.Text > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Armamento is required only when its panel is visible, its text is not numeric, and
            ' ValidarVisibilidadeCampoArmamento returns True. AndAlso skips that call when the
            ' panel is hidden or a number is already typed.
            If pnlArmamento.Visible AndAlso Not IsNumeric(txtArmamento.Text) AndAlso ValidarVisibilidadeCampoArmamento() Then
                Provider_Erro(frm_Principal.ErrorProvider, txtArmamento, "Campo Armamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Produto.Text) AndAlso IsNumeric(txtArmamento.Text) Then
                ' Collects every calibre of the product: its own CodigoCalibre from the material
                ' repository plus each calibre linked to it in MaterialCalibreVinculado.
                Dim listaCalibreMaterial As List(Of Integer) = New List(Of Integer)
                listaCalibreMaterial.Add(_materialRepositorio.BuscarMaterial(txt_Produto.Text).CodigoCalibre)
                _bancoContexto.
                    BuscarTodosRegistros(Of MaterialCalibreVinculado)(Function(x) x.CodigoMaterial = CInt(txt_Produto.Text)).
                    ToList().
                    ForEach(Sub(x) listaCalibreMaterial.Add(x.CodigoCalibre))

                ' Loads the CalibreArmamento rows whose Codigo is in the product's calibre list.
                Dim materiaisArma As List(Of Armamento.CalibreArmamento) = _bancoContexto.
                        BuscarTodosRegistros(Of Armamento.CalibreArmamento)(Function(x) listaCalibreMaterial.Contains(x.Codigo)).
                        ToList()

                ' Compatibility is enforced only when every loaded calibre description matches
                ' *CARABINA* or *ESPINGARDA* through Like wildcards. All returns True for an empty
                ' list, so a product with no matching calibre rows also goes through the check.
                If materiaisArma.All(Function(x) x.Descricao Like "*CARABINA*" OrElse x.Descricao Like "*ESPINGARDA*") Then
                    ' The weapon's calibres come from two sources: links in
                    ' MaterialCalibreVinculado and the Armamento rows for the typed weapon product
                    ' code.
                    Dim listaCalibreArma As New List(Of Integer)
                    _bancoContexto.
                        BuscarTodosRegistros(Of MaterialCalibreVinculado)(Function(x) x.CodigoMaterial = CInt(txtArmamento.Text)).
                        ToList().
                        ForEach(Sub(x) listaCalibreArma.Add(x.CodigoCalibre))

                    _bancoContexto.
                        BuscarTodosRegistros(Of Armamento.Armamento)(Function(x) x.CodigoProduto = CInt(txtArmamento.Text)).
                        ToList().
                        ForEach(Sub(x) listaCalibreArma.Add(x.CodigoCalibre))

                    ' Example: product calibres {3, 7} and weapon calibres {7} share 7, so nothing
                    ' is marked. Product {3} against weapon {5, 9} marks the product field.
                    If Not listaCalibreMaterial.Intersect(listaCalibreArma).Any() Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Munição possui calibre incompatível com arma(s) registrada(s)!", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            If IsNumeric(txtArmamento.Text) Then

                ' Fetches CD_CODIGO of the registration row that joins the typed weapon material
                ' to the client in ed_Cliente. Long.Parse throws on either field if it is not a
                ' whole number, which sends control to Catch.
                Dim codigoCliente As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_CODIGO FROM TBL_REGISTRO_ARMAMENTO JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_REGISTRO_ARMAMENTO.CD_MATERIAL WHERE TBL_MATERIAIS.CD_MATERIAL = {Long.Parse(txtArmamento.Text)} AND CD_CLIENTE = {Long.Parse(ed_Cliente.Text)}")

                Dim clienteArmamento = _buscarArmamentoServico.BuscarRegistroArmamento(codigoCliente)

                ' The registration is rejected only when both the registration image and the
                ' identity document image are missing; either one alone is enough to pass.
                If clienteArmamento.ImgRegistro Is Nothing AndAlso clienteArmamento.ImgDocumentoIdentificacao Is Nothing Then
                    MsgBox($"Registro de Armamento inválido, verifique a documentação do Cliente!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txtArmamento, "Campo Armamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The date-window check uses the header's issue date and is skipped when that text is
            ' not a valid date.
            If IsDate(frm_Notas_Faturamento.txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, frm_Notas_Faturamento.txt_DtEmissao.Text) Then Exit Sub
            End If

            ' ValidarLote gets the lot-save flag and can stop the save before the discount checks.
            If ValidarLote(gravacaoAutomaticaLote) = False Then Exit Sub

            ' Discount authorisation: in every branch but one, Validar_Desconto_Vendedor decides
            ' and a False result stops the save. The only bypass is a new item (X_Editou False)
            ' for a user with X_Permitir_Desconto_Condicao_Especial_Superior_Usuario set, when the
            ' special discount label is positive and the typed percentage does not exceed it.
            If Not X_Editou Then
                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                    If Trim(lbl_Desconto_especial.Text) <> "" Then
                        ' Example: a special discount of 10 with 8 typed skips the vendor check;
                        ' 12 typed, or a special discount of 0, calls it. The And here evaluates
                        ' both sides.
                        If Not (lbl_Desconto_especial.Text > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then
                            If Validar_Desconto_Vendedor() = False Then Exit Sub
                        End If
                    Else
                        If Validar_Desconto_Vendedor() = False Then Exit Sub
                    End If
                Else
                    If Validar_Desconto_Vendedor() = False Then Exit Sub
                End If
            Else
                If Validar_Desconto_Vendedor() = False Then Exit Sub
            End If


            ' Called for its own effects; no result is tested here.
            Validar_Desconto_Maximo_Saidas_Usuario()


            If Not Valida_PrDescontoMarca() Then Exit Sub

            ' The currency unit value is required only when the header holds a numeric currency
            ' code. Otherwise Provider_Erro is called for that field with an empty message.
            If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Then
                If txt_VlUnitario_Moeda.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Lot and warehouse are required only while their boxes are enabled. When the row is
            ' written, CD_LOTE also depends on Enabled, while CD_ALMOXARIFADO is written whenever
            ' the text is numeric.
            If txt_Lote.Enabled = True Then
                If Not IsNumeric(txt_Lote.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Almoxarifado.Enabled = True Then
                If Not IsNumeric(txt_Almoxarifado.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The motive box is shown elsewhere; while visible it must not be blank, and its
            ' visibility also decides whether the minimum-price check runs later.
            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Entidade_Venda_Ordem.Enabled Then
                If Not IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' With both panels shown, at least one of the two reversal values must be positive. If
            ' both are zero or negative, both fields are marked; otherwise both marks are cleared.
            ' Example: IBS 0 and CBS 5 passes.
            If pnlEstornoIBS.Visible AndAlso pnlEstornoCBS.Visible Then
                If txtEstornoIBS.Text <= 0 AndAlso txtEstornoCBS.Text <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtEstornoIBS, "O Valor de Estorno IBS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtEstornoCBS, "O Valor de Estorno CBS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.ErrorProvider.SetError(txtEstornoIBS, String.Empty)
                    frm_Principal.ErrorProvider.SetError(txtEstornoCBS, String.Empty)
                End If
            End If

            ' For an existing item (numeric lbl_ID) that already has serial numbers, only a
            ' warning is shown and the save continues.
            If IsNumeric(lbl_ID.Text) Then
                If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text) & " AND CD_ITEM_NF = " & Long.Parse(ed_Item.Text)) <> 0 Then
                    MsgBox("Existem Números de Série Informados para o Produto Atual!" & vbNewLine & _
                           "Se Houve Alteração nas Quantidades, verifique o Detalhamento de Números de Séries.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            ' Checks for a duplicate CD_MATERIAL in the detail grid. Automatic lot saves skip it.
            If Not gravacaoAutomaticaLote Then Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            ' When a description label is still empty, the product or nature Validating handler is
            ' called directly with a throwaway CancelEventArgs. Its effect shows up only through
            ' the labels and error marks it sets before the gate below.
            Dim tmp As New System.ComponentModel.CancelEventArgs()
            If Trim(lbl_Produto.Text) = "" Then
                txt_Produto_Validating(Me, tmp)
            End If

            If Trim(lbl_CME.Text) = "" Then
                txt_CME_Validating(Me, tmp)
            End If

            ' This is the single gate for all collected marks. Any remaining mark shows one
            ' message, sends focus to a marked field through Seta_Foco_Erro, and leaves without
            ' saving.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) : Exit Sub
            Else
                ' Reads X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA for the chosen nature from TBL_CME;
                ' the current method and form names go along with the column, table and filter.
                ' The value is stored in X_SIMPLES_REMESSA_ENTREGA_FUTURA below.
                X_Simples_Remessa_Entrega_Futura = Convert.ToBoolean(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", ""))

                ' When the flag is set but the delivered-quantity box is hidden, the delivered
                ' quantity is forced to 0, so NR_QUANTIDADE_ENTREGUE is written as 0.
                If X_Simples_Remessa_Entrega_Futura = True And txt_NrQuantidade_Entregue.Visible = False Then
                    txt_NrQuantidade_Entregue.Text = 0
                End If

                ' A True result from Gerar_Produtos_Ficha_Tecnica_Faturar ends the save here,
                ' before any row is written.
                If Gerar_Produtos_Ficha_Tecnica_Faturar() = True Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Controlado." : Application.DoEvents()
                ' Two separate monthly limits: X_CONTROLADO goes through Limite_Venda_Mes and
                ' X_CONTROLE_EXERCITO through LimiteVendaMesExercito. A product with both flags
                ' must pass both, and each uses the header client and issue date with the typed
                ' quantity.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CONTROLADO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") Then
                    If Not Limite_Venda_Mes(frm_Notas_Faturamento.txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, frm_Notas_Faturamento.txt_DtEmissao.Text, 1) Then Exit Sub
                End If

                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CONTROLE_EXERCITO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") Then
                    If Not LimiteVendaMesExercito(frm_Notas_Faturamento.txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, frm_Notas_Faturamento.txt_DtEmissao.Text, 1) Then Exit Sub
                End If

                ' For new items only: a launch may carry a single entity for venda ordem. If an
                ' item of the launch already holds one and it differs from the typed code, the
                ' save stops; existing items skip this check.
                If Not IsNumeric(lbl_ID.Text) Then
                    If txt_Entidade_Venda_Ordem.Enabled = True Then
                        If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_ENTIDADE_VENDA_ORDEM > 0 AND CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text)) > 0 Then
                            ' The stored code is compared with the typed text. For example, stored
                            ' 15 with 15 typed passes, while 15 with 20 typed shows the message
                            ' and stops.
                            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE_VENDA_ORDEM", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text) & " AND CD_ENTIDADE_VENDA_ORDEM IS NOT NULL", "", "") <> txt_Entidade_Venda_Ordem.Text Then
                                MsgBox("Já Existe Outra Entidade Informada para Gerar Venda Ordem!" & vbNewLine & _
                                       "Não é Possível Gerar Entidades Diferentes para Venda Ordem.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' The minimum sale price check applies only to items that are not on promotion,
                ' and only while the motive box is hidden; when it is shown, the non-blank motive
                ' check above applies instead.
                If Not X_Produto_Promocao Then
                    If Not txt_Motivo_VlUnitario.Visible Then
                        If Not Get_Valor_Minimo_Venda(True) Then Exit Sub
                    End If
                End If

                If X_Usa_Comissao_Meta Then
                    Get_Comissao_Metas(Me, txt_Produto.Text, txt_PrComissao.Text, txt_PrDesconto.Text)
                End If

                ' Fields are formatted again and the total is recalculated through
                ' CalculaValorTotalItemValorMetragem right before they are copied into the record.
                Formata_Campos()

                CalculaValorTotalItemValorMetragem()

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação." : Application.DoEvents()

                Loading_Inicia(False)

                Dim strsql As String = ""

                ' Prepares the recordset. When State is 0 it is opened on CD_LANCAMENTO = 0 only
                ' to obtain the table layout for AddNew. For a new item an open recordset is
                ' reopened the same way; for an existing item it is kept as is, so the row it
                ' points to is the one updated.
                If TbNotaFaturamentoItens.State = 0 Then
                    strsql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = 0)"
                    TbNotaFaturamentoItens.Open(strsql, , 2, 2)
                    strsql = String.Empty
                Else
                    If Not IsNumeric(lbl_ID.Text) Then
                        TbNotaFaturamentoItens.Close()
                        strsql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = 0)"
                        TbNotaFaturamentoItens.Open(strsql, , 2, 2)
                        strsql = String.Empty
                    End If
                End If

                ' Lot saves always insert. lbl_ID is cleared after the reopen step above, so an
                ' already open recordset is kept and AddNew appends to it.
                If gravacaoAutomaticaLote Then
                    lbl_ID.Text = ""
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' On a new row the creating user is set once and the item number comes from
                    ' Busca_MaxItem over the header launch in lbl_Cod. ed_Item then feeds CD_ITEM
                    ' and every later per-item call.
                    TbNotaFaturamentoItens.AddNew()
                    TbNotaFaturamentoItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Long.Parse(frm_Notas_Faturamento.lbl_Cod.Text))
                End If

                ' The fields from here on are written for both new and existing rows. CD_USUARIOAT
                ' always gets the current user, while CD_USUARIO is set only on insert.
                TbNotaFaturamentoItens.Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                TbNotaFaturamentoItens.Fields("CD_ITEM").Value = ed_Item.Text
                TbNotaFaturamentoItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value = txt_Produto.Text
                TbNotaFaturamentoItens.Fields("DS_MATERIAL").Value = lbl_Produto.Text
                TbNotaFaturamentoItens.Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                TbNotaFaturamentoItens.Fields("CD_CME").Value = txt_CME.Text
                TbNotaFaturamentoItens.Fields("DS_CME").Value = lbl_CME.Text
                TbNotaFaturamentoItens.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                ' CDbl fails on empty or non-numeric text, which sends control to Catch, where the
                ' pending row is cancelled.
                TbNotaFaturamentoItens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = CDbl(txt_NrQuantidade_Entregue.Text)
                TbNotaFaturamentoItens.Fields("VL_UNITARIO_ST").Value = CDbl(txt_ValorUnitarioSt.Text)
                TbNotaFaturamentoItens.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)

                ' Royalty: when X_ROYALTIE is set for this company and nature, VL_ROYLATIE = item
                ' total × PR_ROYALTIE / 100. For example, a total of 250.00 with PR_ROYALTIE 4
                ' gives 10.00. When the flag is off the column is not assigned, so an existing row
                ' keeps its earlier value.
                Dim royaltie As Boolean = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_ROYALTIE FROM TBL_CME WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_CME = {txt_CME.Text}")
                If royaltie Then
                    Dim prRoyaltie As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT PR_ROYALTIE FROM TBL_IMPOSTOS WHERE CD_EMPRESA = {Codigo_Empresa}")
                    TbNotaFaturamentoItens.Fields("VL_ROYLATIE").Value = CDbl(ed_VlTotal.Text) * Convert.ToDouble(prRoyaltie / 100)
                End If

                TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
                TbNotaFaturamentoItens.Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(lbl_VlUnitario_Convertido.Text)
                TbNotaFaturamentoItens.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                TbNotaFaturamentoItens.Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                TbNotaFaturamentoItens.Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                TbNotaFaturamentoItens.Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
                TbNotaFaturamentoItens.Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                TbNotaFaturamentoItens.Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                TbNotaFaturamentoItens.Fields("AL_ICMS_SUBST").Value = CDbl(txt_AliquotaICMS_ST.Text)
                TbNotaFaturamentoItens.Fields("AL_MARGEM_SUBST").Value = CDbl(txt_PrMargem_ST.Text)
                TbNotaFaturamentoItens.Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
                TbNotaFaturamentoItens.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                TbNotaFaturamentoItens.Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                TbNotaFaturamentoItens.Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                TbNotaFaturamentoItens.Fields("X_SIMPLES_REMESSA_ENTREGA_FUTURA").Value = X_Simples_Remessa_Entrega_Futura
                ' Al_PIS and Al_COFINS are form-level values and are written as they stand at this
                ' point.
                TbNotaFaturamentoItens.Fields("AL_PIS").Value = Al_PIS
                TbNotaFaturamentoItens.Fields("AL_COFINS").Value = Al_COFINS
                ' The authorising user is written only when numeric; otherwise the column keeps
                ' whatever the row already holds.
                If IsNumeric(Cod_Usuario_Autorizou_Desconto) Then
                    TbNotaFaturamentoItens.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Cod_Usuario_Autorizou_Desconto
                End If

                ' The optional codes below follow one pattern: numeric text is stored and anything
                ' else becomes DBNull. Clearing a box on an existing item therefore clears its
                ' column too.
                If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value = txt_Entidade_Venda_Ordem.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_ENTIDADE_VENDA_ORDEM").Value = DBNull.Value
                End If

                ' The lot is stored only when its box is enabled and numeric, so a disabled lot
                ' box clears CD_LOTE even if it still shows a number.
                If txt_Lote.Enabled = True AndAlso IsNumeric(txt_Lote.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_LOTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                If IsNumeric(Cod_Vendedor_Indicador) Then
                    TbNotaFaturamentoItens.Fields("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
                Else
                    TbNotaFaturamentoItens.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_OBRA").Value = DBNull.Value
                End If

                ' Mid with start 1 and length 50 keeps at most the first 50 characters.
                If Trim(txt_NrFCI.Text) <> "" Then
                    TbNotaFaturamentoItens.Fields("NR_FICHA_IMPORTACAO").Value = Mid(txt_NrFCI.Text, 1, 50)
                Else
                    TbNotaFaturamentoItens.Fields("NR_FICHA_IMPORTACAO").Value = DBNull.Value
                End If

                ' The observation is stored trimmed. It may be replaced after Update by the
                ' rule-based text further down.
                If Trim(txt_OBS.Text) <> "" Then
                    TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text.Trim
                Else
                    TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
                End If

                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    TbNotaFaturamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                Else
                    TbNotaFaturamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                End If

                If Not X_Produto_Promocao Then
                    TbNotaFaturamentoItens.Fields("X_PROMOCAO").Value = 0
                Else
                    TbNotaFaturamentoItens.Fields("X_PROMOCAO").Value = 1
                End If

                If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                    TbNotaFaturamentoItens.Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
                Else
                    TbNotaFaturamentoItens.Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
                End If

                ' An empty Promocao is created when none is set, so the checks below can read its
                ' properties. Any property that is not numeric or not a date is stored as DBNull.
                If Promocao Is Nothing Then
                    Promocao = New Promocao()
                End If

                If IsNumeric(Promocao.CodigoPromocao) Then
                    TbNotaFaturamentoItens.Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                Else
                    TbNotaFaturamentoItens.Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                End If

                If IsDate(Promocao.DataInicio) Then
                    TbNotaFaturamentoItens.Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                Else
                    TbNotaFaturamentoItens.Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                End If

                If IsDate(Promocao.DataFim) Then
                    TbNotaFaturamentoItens.Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                Else
                    TbNotaFaturamentoItens.Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    TbNotaFaturamentoItens.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                ' CD_REGISTRO_ARMAMENTO gets the typed weapon product code.
                ' CD_REGISTRO_ARMAMENTO_CD_CODIGO gets the form-level CodigoRegistroArmamento, not
                ' the codigoCliente local found during validation.
                If IsNumeric(txtArmamento.Text) Then
                    TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO").Value = (txtArmamento.Text)
                    TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO_CD_CODIGO").Value = CodigoRegistroArmamento
                Else
                    TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO").Value = DBNull.Value
                    TbNotaFaturamentoItens.Fields("CD_REGISTRO_ARMAMENTO_CD_CODIGO").Value = DBNull.Value
                End If

                ' The timestamp comes from the server through Busca_DataHora_Servidor rather than
                ' the local clock.
                TbNotaFaturamentoItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)


                Dim codigoMaterialFornecedor As String

                ' NR_ITEM_ORDEM_COMPRA is filled only when the row does not already hold a numeric
                ' value there. BuscarMaterialFornecedor looks it up by header client and product,
                ' and an empty result leaves the column untouched.
                If Not IsNumeric(TbNotaFaturamentoItens.Fields("NR_ITEM_ORDEM_COMPRA").Value) Then
                    codigoMaterialFornecedor = BuscarMaterialFornecedor(frm_Notas_Faturamento.txt_Cliente.Text, txt_Produto.Text, Nothing)
                    If codigoMaterialFornecedor <> "" Then
                        TbNotaFaturamentoItens.Fields("NR_ITEM_ORDEM_COMPRA").Value = codigoMaterialFornecedor
                    End If
                End If

                ' Metragem values are copied only when Atualizar is True, and each dimension only
                ' when numeric. Metragem.Clear() runs inside this branch after copying; saves
                ' without Atualizar leave these columns as they are.
                If Metragem.Atualizar = True Then
                    If IsNumeric(Metragem.Quantidade) Then
                        TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                    End If

                    If IsNumeric(Metragem.Comprimento) Then
                        TbNotaFaturamentoItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                    End If

                    If IsNumeric(Metragem.Largura) Then
                        TbNotaFaturamentoItens.Fields("NR_LARGURA").Value = Metragem.Largura
                    End If

                    If IsNumeric(Metragem.Espessura) Then
                        TbNotaFaturamentoItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                    End If

                    If IsNumeric(Metragem.Altura) Then
                        TbNotaFaturamentoItens.Fields("NR_ALTURA").Value = Metragem.Altura
                    End If

                    If IsNumeric(Metragem.IndicePeso) Then
                        TbNotaFaturamentoItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                    End If

                    If IsNumeric(Metragem.Densidade) Then
                        TbNotaFaturamentoItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                    End If

                    If IsNumeric(Metragem.Corte) Then
                        TbNotaFaturamentoItens.Fields("NR_CORTE").Value = Metragem.Corte
                    End If

                    Metragem.Clear()
                End If

                TbNotaFaturamentoItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

                ' When the nature text is blank, _reformaTributariaServico supplies one for
                ' client, filial and product. It is written back to txt_CME, so the later tax and
                ' FCP calls read the same code.
                Dim codigoCME = txt_CME.Text
                If String.IsNullOrWhiteSpace(codigoCME) Then
                    txt_CME.Text = _reformaTributariaServico.BuscarNatureza(ed_Cliente.Text, Variaveis.Codigo_Filial, txt_Produto.Text).Value
                    codigoCME = txt_CME.Text
                End If

                ' When no classification is returned, the CST and classification columns are left
                ' unchanged.
                Dim classificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoCME)

                If Not classificacaoTributaria Is Nothing Then
                    TbNotaFaturamentoItens.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                    TbNotaFaturamentoItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                End If

                ' SelectedIndex is stored as is, so -1 is written when nothing is selected.
                TbNotaFaturamentoItens.Fields("X_INDICADOR_DOACAO").Value = cmbIndicadorDoacao.SelectedIndex
                TbNotaFaturamentoItens.Fields("VL_ESTORNO_IBS").Value = CDbl(txtEstornoIBS.Text)
                TbNotaFaturamentoItens.Fields("VL_ESTORNO_CBS").Value = CDbl(txtEstornoCBS.Text)

                ' Update commits the row. Every step after this works on the saved data by launch
                ' and item number, so these steps must stay after this call.
                TbNotaFaturamentoItens.Update()

                ValidarAplicarDescontoQuantidadeNota(ed_Lancamento.Text, txt_Produto.Text)

                _notaFiscalVendaServico.RecalcularDesoneradoIcmsSt(frm_Notas_Faturamento.lbl_Cod.Text, ed_Item.Text)

                _notaFiscalVendaServico.CalcularIRRFeCSLL(frm_Notas_Faturamento.lbl_Cod.Text)

                ' The tax rules run for the whole launch, then GravarMD5 is called with a filter
                ' covering all of the launch's items.
                Verifica_Regra_Impostos(Me, ed_Lancamento.Text, 1)
                GravarMD5("CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                ValidarDescontoQuantidadeItem(X_Desconto_Quantidade)

                AlterarCustoMedioItem()

                frm_Principal.st_Status.Text = "Aguarde... Calculando FCP." : Application.DoEvents()

                ' Funcoes.ToInteger passes 0 when the nature text is not a valid integer.
                _fcpServico.CalcularImpostosFcpFcpSt(ed_Lancamento.Text, ed_Item.Text, txt_Produto.Text, Funcoes.ToInteger(txt_CME.Text, 0), ed_Cliente.Text, Nothing, False)

                ' Rule-based observation text for this item. It is applied only when non-blank and
                ' not already contained in txt_OBS. With X_Gerar_Observacao_Regra_Automatico set
                ' it is written without asking; otherwise the user confirms, with No as the
                ' default button. Single quotes are doubled for the SQL literal.
                Dim OBS_NFe As String = Get_Regra_OBS_NF_Item(ed_Lancamento.Text, ed_Item.Text, txt_OBS.Text.Trim, 1)

                If Trim(OBS_NFe) <> "" Then
                    If txt_OBS.Text.IndexOf(OBS_NFe) < 0 Then
                        If Not X_Gerar_Observacao_Regra_Automatico Then
                            If MsgBox("Atualizar Observações de Acordo com a Regra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações." : Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & OBS_NFe.Trim.Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text) & " AND CD_ITEM = " & Long.Parse(ed_Item.Text))
                            End If
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações." : Application.DoEvents()
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = '" & OBS_NFe.Trim.Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text) & " AND CD_ITEM = " & Long.Parse(ed_Item.Text))
                        End If
                        ' Runs after either path, including when the user answered No.
                        GravarMD5("CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text) & " AND CD_ITEM = " & Long.Parse(ed_Item.Text), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                    End If
                End If

                ' The success text is shown before the margin check and the remaining steps, which
                ' can still leave early.
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                Lei_Transparencia_Itens(Me, txt_OBS.Text, ed_Lancamento.Text, ed_Item.Text)

                ' The minimum margin check runs after the row is saved. A failure exits here, so
                ' the grid reload, commission, serial, tax, payment and header GravarMD5 steps
                ' below do not run.
                If Not X_Produto_Promocao Then
                    If Not Get_Margem_Minima() Then
                        Exit Sub
                    End If
                End If

                Carrega_Grid_Itens()

                If IsNumeric(txt_Vendedor.Text) Then Comissao_Vendedor_Agrupado()

                ' Ds_OBS_Grade_Tributaria goes into the header DS_OBS. It replaces the column when
                ' the header observation box is empty and is appended after a space otherwise; the
                ' test reads the form box, not the stored column.
                If Trim(Ds_OBS_Grade_Tributaria) <> "" Then
                    If Trim(frm_Notas_Faturamento.txt_OBS.Text) = "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações." : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & Trim(Ds_OBS_Grade_Tributaria.Trim).Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text))
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações." : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Trim(Ds_OBS_Grade_Tributaria.Trim).Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text))
                    End If
                End If

                ' When Variaveis.Codigo_Item_Pesquisado is nonzero, lbl_ID is cleared, so the next
                ' save takes the insert path.
                If Variaveis.Codigo_Item_Pesquisado <> 0 Then
                    lbl_ID.Text = ""
                End If

                _notaVendaServico.ValidarDescontoQuantidadeSubGrupo(ed_Lancamento.Text, txt_Produto.Text)

                ' Serial numbers: when the product falls under weapon control and none are
                ' recorded for this item, the serial form opens. The loop then repeats until the
                ' recorded count equals the quantity, asking each time. No deletes the saved item,
                ' reloads the grid, resets the form through Novo(0) and leaves the loop, while the
                ' steps below still run.
                If ValidarProdutoControleArmamento(txt_Produto.Text) AndAlso
                    RetornarInseriuNumeroSerie(ed_Lancamento.Text, codigo_material, ed_Item.Text).Count = 0 Then


                    MsgBox($"Produto com controle de número de série. Necessário informá-lo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' frm_Nome and frm_Chamou are set before the serial form opens; frm_Chamou is
                    ' set again on each retry.
                    Variaveis.frm_Nome = Me.Name
                    Variaveis.frm_Chamou = Me.Name

                    Centra_Detalhamento(frm_Notas_Faturamento_Itens_Numero_Serie, 1)

                    ' The count is compared with the quantity text converted implicitly. For
                    ' example, a quantity of 3 with 2 serials recorded asks again.
                    While RetornarInseriuNumeroSerie(ed_Lancamento.Text, txt_Produto.Text, ed_Item.Text).Count <> txt_NrQuantidade.Text

                        If MsgBox($"Para o produto {codigo_material}, é obrigatório o preenchimento Do número de série. Deseja inseri-lo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Variaveis.frm_Chamou = Me.Name

                            Centra_Detalhamento(frm_Notas_Faturamento_Itens_Numero_Serie, 1)
                        Else
                            ExcluirItem(ed_Lancamento.Text, ed_Item.Text, txt_Produto.Text)
                            Carrega_Grid_Itens()
                            Novo(0)
                            Exit While
                        End If

                    End While

                End If

                ' The reform tax calculation, item taxes, retained values, note retention total
                ' and automatic payment run in this order, after the row and any serial-number
                ' changes are in place.
                _reformaTributariaServico.CalcularImpostos("TBL_NOTAS_FATURAMENTO_ITENS", ed_Lancamento.Text, ed_Cliente.Text, txt_Produto.Text, ed_Item.Text, txt_CME.Text, False, False)

                _notaFiscalVendaServico.CalcularImpostosItem(frm_Notas_Faturamento.lbl_Cod.Text, ed_Item.Text)

                AtualizarValoresRetidos()

                AtualizarTotalRetencaoNota()

                GerarPagamentoAutomaticamente()

                ' GravarMD5 is now called at header level with TBL_NOTAS_FATURAMENTO, after the
                ' item-level calls above.
                GravarMD5("CD_LANCAMENTO = " & Long.Parse(ed_Lancamento.Text), "TBL_NOTAS_FATURAMENTO", "")

                ' Manual saves continue with ValidarInserirNovoRegistro; automatic lot saves
                ' return to their caller without it.
                If Not gravacaoAutomaticaLote Then
                    ValidarInserirNovoRegistro()
                End If

                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' The pending change is cancelled only when State is 1 and the cursor sits on a row
            ' (neither BOF nor EOF). The message passed to Trata_Erros carries the method name.
            If TbNotaFaturamentoItens.State = 1 AndAlso Not TbNotaFaturamentoItens.BOF AndAlso Not TbNotaFaturamentoItens.EOF Then TbNotaFaturamentoItens.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
