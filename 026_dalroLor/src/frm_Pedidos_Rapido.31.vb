' Handles field entry and validation for a quick order form: picking a product fills in taxes,
' lot, sale-order controls and a chain of unit-price steps, then the unit-price and minimum-price
' checks run and keystroke filters guard the weight and quantity boxes. State passes between the
' methods through the form's text boxes and a few flags (X_Retornou_Pesquisa_Produto,
' X_Unidade_Inteira, isEvento, Variaveis.X_Autorizou_Credito). Order matters in btn_Produto_Click.
' Get_Impostos can overwrite txt_CME, and the lot lookup and the sale-order check both read
' txt_CME, so they run after it.
Imports System.ComponentModel
Imports System.Math
Imports System.Windows.Forms.VisualStyles
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Linq.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Esquemas
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Enumeracoes

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region " Validação dos campos "

    ''' <summary>
    ''' Turns the lot box and button on only for products under lot control, fills in a suggested
    ''' lot code, and runs the lot validation straight away. If the product has no lot control, both
    ''' are turned off and any lot error is cleared.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)
        Dim codigoCliente As Integer
        ' When TryParse fails the value stays 0, so an empty client or CME box reaches the lot
        ' service as 0.
        Integer.TryParse(Me.txt_Codigo.Text, codigoCliente)
        Dim codigoCme As Integer
        Integer.TryParse(Me.txt_CME.Text, codigoCme)
        Dim codigoProduto = Funcoes.VerificarCodigoBarras(Me.txt_Produto.Text)
        Dim usaControleLote = Me._loteServico.UsaControleLote(codigoProduto)
        If usaControleLote Then
            Me.txt_Lote.Enabled = True
            Me.btn_Lote.Enabled = True
            Dim codigoLote = Me._loteServico.ObterIndicacaoCodigoLote(codigoProduto, codigoCliente, codigoCme, False)
            ' A suggestion of 0 or less leaves the box empty; a suggestion of 17 shows "17".
            Me.txt_Lote.Text = If(codigoLote > 0, codigoLote, "")
            ' The Cancel flag that the validation handler may set on this new CancelEventArgs is
            ' not read here.
            Me.txt_Lote_Validating(sender, New CancelEventArgs)
        Else
            Me.txt_Lote.Enabled = False
            Me.btn_Lote.Enabled = False
            ' An empty message removes the error icon from the lot box now that it is disabled.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Loads everything that depends on the chosen product. Each pricing step takes the current
    ''' txt_VlUnitario text and returns a new value, so a later step replaces what an earlier one
    ''' set: branch table, header table, table variation, average cost, promotion, payment-method
    ''' index.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' The flag starts False on each click. The table-price variation further down applies
            ' only if code called during this click sets it to True.
            X_Retornou_Pesquisa_Produto = False
            ' Without a client the product fields are cleared and nothing else runs.
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.txt_Produto.Text = ""
                Me.lbl_Produto.Text = ""
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' A non-numeric lbl_Cod triggers Gravar(0). If lbl_Cod is still not numeric
            ' afterwards, the click stops before any pricing.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
                If Me.txt_CME.Enabled Then Me.txt_CME.Focus()
            End If
            X_Editou = False

            Me.lbl_Tabela_Preco.Text = ""
            Me.Cod_Tabela_Preco_Validar = ""
            ' Stops here when the product is not authorized for the client, so taxes and prices
            ' are left as they were.
            If Not Get_Produto_Autorizado(Me.txt_Cliente.Text, Me.txt_Produto.Text, Me.txt_Produto, Me) Then Exit Sub

            ' False lets Get_Impostos fall back to Busca_Natureza when no tax grid is found.
            Call Get_Impostos(False)

            ' Runs after Get_Impostos because that call may have replaced txt_CME, which the lot
            ' suggestion uses.
            Call DefinirCodigoLoteValidacaoProduto(sender)

            Call Get_Reducao_ICMS()

            Call Get_Venda_Ordem()

            Call Get_Condicao_Especial()
            Call Get_Indice_Margem_Lucro()

            ' Read later by the quantity KeyPress handler to choose between the integer and
            ' decimal key filters.
            Me.X_Unidade_Inteira = Get_Unidade_Inteira(Me.txt_Produto.Text)

            Call Get_Carteira_Autorizada_Material(Me.txt_Produto, Me.txt_Carteira.Text)
            Call Get_Forma_Pagamento_Autorizada_Material(Me.txt_Produto, Me.txt_FrPagto.Text)

            ' Atualiza Valor Unitário Novamente
            Me.txt_VlUnitario.Text = Get_Tabela_Preco_Filial(Me.txt_Produto.Text, Me.txt_VlUnitario.Text, "", Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, "")

            ' The header price table replaces the branch price only when txt_Tabela_Preco holds a
            ' number; lbl_Tabela_Preco keeps that table for the variation step.
            Call Get_Tabela_Preco()
            If IsNumeric(Me.txt_Tabela_Preco.Text) Then
                Me.txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(Me.txt_Produto.Text, Me.txt_VlUnitario.Text, txt_Tabela_Preco.Text, Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, Me.txt_Moeda.Text, Me.txt_Carteira.Text, Me.txt_Cliente.Text)
                Me.lbl_Tabela_Preco.Text = Me.txt_Tabela_Preco.Text
            End If

            If Me.X_Retornou_Pesquisa_Produto Then
                ' Tabela de PREÇO
                If Trim(Me.lbl_Tabela_Preco.Text) <> "" Then
                    ' The variation is a percentage added to the price: a price of 100 with
                    ' variation 10 gives 110, and with -5 gives 95.
                    Dim y_Variacao_Tabela_Preco As String = "0"
                    y_Variacao_Tabela_Preco = Get_Variacao_Tabela_Preco(Me.lbl_Tabela_Preco.Text)
                    If y_Variacao_Tabela_Preco <> 0 Then
                        Me.txt_VlUnitario.Text = CDbl(Me.txt_VlUnitario.Text) + (CDbl(Me.txt_VlUnitario.Text) * (CDbl(y_Variacao_Tabela_Preco) / 100))
                        Call Formata_Campos()
                    End If
                End If
            End If

            ' Stores the most recent positive exchange rate of the selected currency.
            ' VlUnitarioValidating later checks this box for a value above zero.
            If IsNumeric(Me.txt_Moeda.Text) Then Me.txt_VlUnitario_Moeda.Text =
                Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & CLng(Val(Me.txt_Moeda.Text)), "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")

            ' When this flag is set, the average cost replaces every price worked out above it.
            If Me.X_Preco_Venda_Custo_Medio Then
                Me.txt_VlUnitario.Text = Busca_CustoMedio(Me.txt_Produto.Text, CLng(Me.ed_Filial.Text))
            End If

            ' PROMOÇÃO @@@ Calcula Unitário Líquido @@@ 
            Me.txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, Me.txt_Produto.Text, Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, Me.txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
            ' The promotion step also fills X_Produto_Promocao, the promotion message and the
            ' maximum promotion discount. Here the seller's commission is filled in next.
            Me.txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(Me.txt_Vendedor.Text, Me.txt_PrComissao.Text, False)
            ' Applies the payment-method index to the unit price, using the quantity and the
            ' product discount value and percentage.
            Call Calcula_Venda_Indice_FrPagto(Me, Me.txt_VlUnitario.Text, Me.Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, Me.txt_NrQuantidade.Text, Me.txt_VlDesconto_Produto.Text, Me.txt_PrDesconto_Produto.Text)

            ' A Tag of "True" opens the cubic-metre calculator, then the fields are formatted
            ' again.
            If Me.Tag = "True" Then
                Variaveis.frm_Nome = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Call Formata_Campos()
            End If
            ' The ST unit value is computed and then updated when a CME is present. The last step
            ' of the block sets the box to "0" no matter what these steps left in it.
            If Me.txt_Produto.Text <> "" Then
                ' Calcula VALOR UNITÁRIO DE ST (CAMPO)
                Me.txt_ValorUnitarioSt.Text = ObterValorUnitarioSt(0)
            End If
            If Me.txt_CME.Text <> "" Then
                AtualizarValorUnitarioSt()
            End If
            Me.txt_ValorUnitarioSt.Text = "0"
        Catch Ex As Exception
            ' Errors are shown through Trata_Erros with the method name and are not rethrown, so
            ' the click simply ends.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the tax grid for the client and product through a service built from the IoC
    ''' context. When found, the grid supplies the output CME (only if above zero), ICMS and ST
    ''' rates, reductions, PIS and COFINS. Otherwise it falls back to the older lookups. Both paths
    ''' finish by passing the five rate boxes, converted with CDec, to the Obter methods.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        Try
            ' Exits before CInt when the product box is not numeric.
            If Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub

            Dim contexto As BancoContexto = IoC.Kernel.[Get](Of BancoContexto)()
            Dim origemPagamento As OrigemPagamento = OrigemPagamento.VendaProduto
            ' CInt throws when the client code box is empty; the handler below catches it.
            Dim CodigoCliente As Integer = CInt(Me.txt_Codigo.Text)
            Dim CodigoContaContabil As Integer? = Nothing

            Dim busca = New BuscaGradeTributariaServico(contexto, origemPagamento, CodigoCliente, CodigoContaContabil)
            'relaciona novamente com o cod cme
            Dim gradeTributaria = busca.Buscar(CInt(Me.txt_Produto.Text))
            If Not gradeTributaria Is Nothing Then
                ' CodigoCmeSaida is nullable. A Nothing value makes the test not true, so the
                ' current CME stays.
                If gradeTributaria.CodigoCmeSaida > 0 Then
                    Me.txt_CME.Text = gradeTributaria.CodigoCmeSaida.Value
                    Me.lbl_CME.Text = gradeTributaria.DescricaoCmeSaida
                End If
                Me.txt_Aliquota_ICMS.Text = gradeTributaria.AliquotaIcms
                Me.ed_AliquotaICMS_ST.Text = gradeTributaria.AliquotaIcmsSubstituto
                Me.txt_PrReducao.Text = gradeTributaria.PercentualReducaoIcms
                Me.txt_PrReducaoST.Text = gradeTributaria.PercentualReducaoIcmsSt
                Me.Al_PIS = gradeTributaria.AliquotaPis
                Me.Al_COFINS = gradeTributaria.AliquotaCofins
                ' If the notes box on the invoice form does not already contain the header note,
                ' it is replaced with the header note followed by the grid's notes. Otherwise the
                ' header note is cleared.
                If Not frm_Notas_Faturamento.txt_OBS.Text.Contains(Me.Ds_Obs_Cabecalho) Then
                    frm_Notas_Faturamento.txt_OBS.Text = Me.Ds_Obs_Cabecalho & gradeTributaria.Observacoes
                Else
                    Me.Ds_Obs_Cabecalho = ""
                End If
            Else
                ' btn_Produto_Click passes False, so the nature lookup runs there. A True caller
                ' skips it and only reloads the ICMS rate.
                If Not X_Buscou_CME Then Call Busca_Natureza()
                Call Get_Aliquota_ICMS()
            End If

            ' CDec throws on empty or non-numeric text, which skips the remaining Obter calls and
            ' goes to the error handler.
            Me.ObterAliquotaIcmsStInterno(CDec(Me.ed_AliquotaICMS_ST.Text))
            Me.ObterAliquotaMargemStInterno(CDec(Me.ed_PrMargem_ST.Text))
            Me.ObterReducaoIcms(CDec(Me.txt_PrReducao.Text))
            Me.ObterReducaoIcmsSt(CDec(Me.txt_PrReducaoST.Text))
            Me.ObterAliquotaIcms(CDec(Me.txt_Aliquota_ICMS.Text))
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the four sale-order entity controls on when the CME record's X_VENDA_ORDEM flag is
    ''' true. Otherwise it turns them off and clears their error, and it does the same when no
    ''' numeric CME is set. The status bar shows a wait message during the lookup and "Pronto." at
    ''' the end.
    ''' </summary>
    Private Sub Get_Venda_Ordem()
        Try
            If IsNumeric(Me.txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Natureza Gera Venda Ordem."
                ' DoEvents lets the status text repaint before the blocking database lookup.
                Application.DoEvents()
                If CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VENDA_ORDEM", "TBL_CME", "CD_CME = " & Me.txt_CME.Text, "", "")) Then
                    Me.txt_Entidade_Venda_Ordem.Enabled = True
                    Me.lbl_Entidade_Venda_Ordem.Enabled = True
                    Me.btn_Entidade_Venda_Ordem.Enabled = True
                    Me.lkb_Entidade_Venda_Ordem.Enabled = True
                Else
                    Me.txt_Entidade_Venda_Ordem.Enabled = False
                    Me.lbl_Entidade_Venda_Ordem.Enabled = False
                    Me.btn_Entidade_Venda_Ordem.Enabled = False
                    Me.lkb_Entidade_Venda_Ordem.Enabled = False
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Me.txt_Entidade_Venda_Ordem.Enabled = False
                Me.lbl_Entidade_Venda_Ordem.Enabled = False
                Me.btn_Entidade_Venda_Ordem.Enabled = False
                Me.lkb_Entidade_Venda_Ordem.Enabled = False
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Peso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Bruto.GotFocus
        Call ComFocus(Me, Me.txt_Peso_Bruto, "Peso Bruto.", 0)
    End Sub

    Private Sub txt_Peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Peso_Bruto.KeyPress
        ' NumerosD gets the typed character code and the box's current text, and returns the
        ' character to use instead.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Peso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Bruto.LostFocus
        Call SemFocus(Me, txt_Peso_Bruto, 1)
    End Sub

    Private Sub txt_Peso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Peso_Bruto.Validating
        Try
            ' Formatting is skipped while the box holds the shared Variaveis.txt_DescCampo text.
            If Me.txt_Peso_Bruto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Peso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Liquido.GotFocus
        Call ComFocus(Me, Me.txt_Peso_Liquido, "Peso Líquido.", 0)
    End Sub

    Private Sub txt_Peso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Peso_Liquido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Peso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Liquido.LostFocus
        Call SemFocus(Me, Me.txt_Peso_Liquido, 1)
    End Sub

    Private Sub txt_Peso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Peso_Liquido.Validating
        Try
            If Me.txt_Peso_Liquido.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, Me.txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' Without a numeric product the key is marked handled and not entered, though it still
        ' goes through the filter below.
        If Not IsNumeric(Me.txt_Produto.Text) Then
            e.Handled = True
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, Me.txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario.Validating
        ' Sets isEvento to True so the shared routine resets the ST unit value at its end.
        Me.isEvento = True
        VlUnitarioValidating()
    End Sub

    ''' <summary>
    ''' Checks the unit price: converts it to the selected currency, recomputes the discount amount,
    ''' then runs the minimum-price check with lbl_Tabela_Preco briefly loaded.
    ''' </summary>
    Private Sub VlUnitarioValidating()
        Try
            If Me.txt_VlUnitario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub

            ' CONVERTENDO VALOR UNITÁRIO PARA MOEDA ORIGEM 
            If Not IsNumeric(Me.txt_VlUnitario.Text) Then
                ' ******************************* O VALOR UNITÁRIO TEM QUE SER INFORMADO! *************************************
                Exit Sub
            End If

            ' Only when a rate was stored earlier: the unit value is divided by the latest rate
            ' again, with Decimal.One as the default. For example, 50 at a rate of 5 gives 10.
            ' CDbl throws if the box is empty.
            If CDbl(Me.txt_VlUnitario_Moeda.Text) > 0 Then
                Dim moeda As Decimal = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC ", CLng(Val(Me.txt_Moeda.Text))), Decimal.One, False)
                Me.txt_VlUnitario_Moeda.Text = CDbl(Me.txt_VlUnitario.Text) / CDbl(moeda)
            End If

            Call Get_Indice_Margem_Lucro()
            Call Formata_Campos()

            ' Clears any earlier credit approval so it cannot cover this new price.
            Variaveis.X_Autorizou_Credito = False

            ' The discount amount is the total times the percentage: a total of 200 at 5 gives 10.
            ' If the total is zero or less, both the amount and the percentage are set to zero.
            If CDbl(Me.txt_PrDesconto_Produto.Text) > 0 Then
                If CDbl(Me.ed_VlTotal.Text) > 0 Then
                    Me.txt_VlDesconto.Text = CDbl(Me.ed_VlTotal.Text) * (CDbl(Me.txt_PrDesconto_Produto.Text) / 100)
                Else
                    Me.txt_VlDesconto.Text = 0
                    Me.txt_PrDesconto_Produto.Text = 0
                End If
                Call Formata_Campos()
            End If

            If IsNumeric(Me.txt_Tabela_Preco.Text) Then
                ' Carrega dados do Controle "Tabela de Preço" para o Label
                Me.lbl_Tabela_Preco.Text = Me.txt_Tabela_Preco.Text
            End If

            Call Get_Valor_Minimo_Venda()

            ' The label was loaded only so Get_Valor_Minimo_Venda could read it, and is cleared
            ' right after.
            Me.lbl_Tabela_Preco.Text = ""

            If Me.isEvento Then
                Me.txt_ValorUnitarioSt.Text = "0"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric product or the net price passes the minimum. On
    ''' failure it opens the credit authorization form, shows the reason box and returns False
    ''' unless credit was approved and a reason was typed. An exception returns the Boolean default,
    ''' False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        Try
            Call Formata_Campos()

            If Not IsNumeric(Me.txt_Produto.Text) Then Return True

            ' Division binds first, so the net price is unit price minus (discount value ÷
            ' quantity). For example, 10 - 6 / 3 = 8.
            If Not Verifica_Valor_Minimo(Me.txt_Produto.Text, CDbl(txt_VlUnitario.Text) - CDbl(txt_VlDesconto_Produto.Text) / CDbl(txt_NrQuantidade.Text), Me.lbl_Tabela_Preco.Text, Me.txt_Carteira.Text, Me.txt_FrPagto.Text, False, 0, True) Then
                ' Records the calling form with this suffix before the authorization form opens;
                ' the result comes back in Variaveis.X_Autorizou_Credito.
                Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not Variaveis.X_Autorizou_Credito Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If

                Me.txt_Motivo_VlUnitario.Visible = True
                Me.lab_Motivo_VlUnitario.Visible = True

                If Trim(Me.txt_Motivo_VlUnitario.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The reason box was just made visible, so focus always moves to it.
                If Me.txt_Motivo_VlUnitario.Visible Then Me.txt_Motivo_VlUnitario.Focus()

                ' Both conditions are required: approved credit and a non-blank reason. Either one
                ' missing returns False.
                If Variaveis.X_Autorizou_Credito = False Or Trim(Me.txt_Motivo_VlUnitario.Text) = "" Then
                    Return False
                End If
            Else
                ' A price that passes hides and clears the reason box and removes both error
                ' icons.
                Me.txt_Motivo_VlUnitario.Text = ""
                Me.txt_Motivo_VlUnitario.Visible = False
                Me.lab_Motivo_VlUnitario.Visible = False
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Resets the approval so it does not carry over to the next check.
            Variaveis.X_Autorizou_Credito = False
            Return True
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, Me.txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        ' F5 opens the lot stock lookup, with this form recorded as the caller.
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(Me.txt_Produto.Text) Then
            e.Handled = True
        End If
        ' Products sold in whole units use the Numeros filter, which gets no current text. Other
        ' products use the decimal filter NumerosD.
        If Not Me.X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, Me.txt_NrQuantidade, 1)
    End Sub

#End Region


End Class
