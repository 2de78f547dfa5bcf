' Handles the focus, key and validation events of the total value and product fields on the
' counter order form, plus a helper that sets up lot entry for the chosen product. Validating the
' product first checks that a customer and a product code are present. It then finds the product
' among active items for the current branch, runs authorization and customer checks, and fills the
' description, unit and stock labels. The unit price is then built step by step, and each step may
' overwrite txt_VlUnitario: base or second sale value, price table, special condition, average
' cost, promotion, payment form index, table variation, then the header or branch price table with
' currency conversion. Side effects store the minimum width and height, the tax percentages and
' the unit flag in form members, pick a warehouse, load taxes and finally call the lot helper.
Imports System.ComponentModel
Imports dalroLor.Entidades
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entidades.Constantes
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile

Partial Public Class frm_Pedidos_Balcao
    Inherits Form

    Private Sub ed_VlTotal_LostFocus(sender As Object, e As EventArgs) Handles ed_VlTotal.LostFocus

        ' Passes 1 to SemFocus, the same argument the product field uses on LostFocus, while
        ' GotFocus handlers pass 0.
        SemFocus(Me, ed_VlTotal, 1)

    End Sub

    Private Sub ed_VlTotal_Validating(sender As Object, e As CancelEventArgs) Handles ed_VlTotal.Validating

        Try

            ' When the text equals txt_DescCampo, validation ends without formatting anything; any
            ' other text makes Formata_Campos reformat the form's fields.
            If ed_VlTotal.Text = txt_DescCampo Then

                Exit Sub

            Else

                Formata_Campos()

            End If

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the current method name appended, so
            ' the message shows which event failed; nothing is rethrown, so focus changes go on.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq starts the same search as clicking
            ' btn_Produto; DoEvents then lets pending UI messages run.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)

            Application.DoEvents()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is replaced by what Letras returns for it, so the field only
        ' receives characters that Letras lets through.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

        ' Declared outside the Try so the Catch can close the recordset through Fechar_Recordset
        ' when any later step throws.
        Dim _rs_Materiais As ADODB.Recordset = Nothing

        Try

            ' The customer is checked first because later steps convert txt_Cliente with CDbl and
            ' pass it to the authorization checks; the product text and label are cleared so no
            ' product stays without a customer.
            If txt_Cliente.Text.Trim.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            End If

            If txt_Produto.Text.Trim.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' When txt_Codigo is not numeric, Gravar(0) and Alterar() run before the lookup; the
            ' typed code is saved first and written back after refocusing, so the lookup still
            ' uses what the user typed.
            If Not IsNumeric(txt_Codigo.Text) Then

                Dim _codigoProduto As String = txt_Produto.Text

                Gravar(0)

                Alterar()

                Me.txt_Produto.Focus()

                Me.txt_Produto.Text = _codigoProduto

            End If

            Dim _ds_Rows As DataSet = Nothing

            Dim Valor_Venda_Material As Decimal = 0

            If txt_Produto.Text = txt_DescCampo Then

                Exit Sub

            Else

                ' txt_OBS keeps its text only when the query returns True; otherwise it is
                ' emptied.
                txt_OBS.Text = IIf(retornarValorConsulta(Of Boolean)("SELECT DS_OBS FROM TBL_PEDIDOS", True, False), txt_OBS.Text, String.Empty)

                lbl_Tabela_Preco.Text = ""

                ' Price table state is cleared before the lookup so values from a previous product
                ' cannot carry over into Get_Tabela_Preco.
                Cod_Tabela_Preco_Validar = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."

                Application.DoEvents()

                ' Keeps active items whose type is not '07' and whose CD_FILIAL_MATERIAL is null,
                ' equal to the branch, or holds it in a semicolon list; with branch 3, the values
                ' '3', '1;3', '3;5' and '1;3;5' match, but '13' does not.
                Dim sql_Materiais As String = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, " +
                                             "NR_LARGURA_MINIMA, NR_ALTURA_MINIMA, " +
                                             "DS_ABREVIATURA, AL_IPI, " +
                                             "VL_MINIMO_VENDA, VL_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, " +
                                             "NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, " +
                                             "NR_CERTIFICADO, DS_UF_CERTIFICADO, " +
                                             "X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, " +
                                             "X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, " +
                                             "NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL " +
                                             "FROM DBO.SEL_MATERIAIS " +
                                             "WHERE (CD_TIPO_ITEM <> '07') " +
                                             "AND (X_ATIVO = 1) " +
                                             "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')",
                                             Codigo_Filial, Codigo_Filial, Codigo_Filial)

                Try

                    ' When no product is found, ObterProduto throws ProdutoNaoRetornadoException:
                    ' the error is shown, e.Cancel keeps focus, non-numeric text is cleared, and
                    ' _rs_Materiais stays Nothing so every step below is skipped.
                    _rs_Materiais = ObterProduto(sql_Materiais, txt_Produto.Text, True, False)

                Catch erroProduto As ProdutoNaoRetornadoException

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, erroProduto.Message, ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                    If Not IsNumeric(txt_Produto.Text) Then txt_Produto.Text = ""

                End Try


                If Not IsNothing(_rs_Materiais) Then

                    Dim rs_Produto As ADODB.Recordset = _rs_Materiais

                    With rs_Produto

                        ' The field is replaced by CD_MATERIAL, so whatever the query matched on
                        ' becomes the material code used by every later call.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' VL_VENDA is kept as the fallback price for when the header price table
                        ' returns no quotation.
                        Valor_Venda_Material = .Fields("VL_VENDA").Value

                        nrLarguraMinima = .Fields("NR_LARGURA_MINIMA").Value

                        nrAlturaMinima = .Fields("NR_ALTURA_MINIMA").Value

                    End With

                    ' On an authorization failure only the recordset is closed; the product text
                    ' stays, unlike the customer check just below, which also clears the field and
                    ' label.
                    If Not Get_Produto_Autorizado(txt_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then

                        rs_Produto.Close()

                        Exit Sub

                    End If

                    If Not Get_Entidade_Especifica(rs_Produto.Fields("CD_MATERIAL").Value, txt_Cliente.Text) Then

                        txt_Produto.Text = ""

                        lbl_Produto.Text = ""

                        rs_Produto.Close()

                        rs_Produto = Nothing

                        Exit Sub

                    End If

                    ' When the product is flagged with X_LEMBRETE_VENDA_OBS, its observation is
                    ' shown in a message box, but only if DS_OBS is not DBNull.
                    If rs_Produto.Fields("X_LEMBRETE_VENDA_OBS").Value = True Then

                        If Not IsDBNull(rs_Produto.Fields("DS_OBS").Value) Then

                            MsgBox(rs_Produto.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)

                        End If

                    End If

                    Dim FilialRepositorio As New FilialRepositorio.FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

                    ' A branch setting decides whether the label shows the fiscal description
                    ' DS_MATERIAL_NF or the regular DS_MATERIAL.
                    If FilialRepositorio.BuscarValidacaoNomeVendaProdutoNfe(Codigo_Filial) Then

                        lbl_Produto.Text = rs_Produto.Fields("DS_MATERIAL_NF").Value

                    Else

                        lbl_Produto.Text = rs_Produto.Fields("DS_MATERIAL").Value

                    End If


                    ' The second sale value is appended with seven decimals; a non-numeric value
                    ' such as DBNull appends nothing after the caption.
                    lbl_Produto.Text = lbl_Produto.Text & "  Vl. Venda Dois: " & If(IsNumeric(rs_Produto.Fields("VL_VENDA_DOIS").Value), Format(CDbl(rs_Produto.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000"), "")

                    lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(rs_Produto.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(rs_Produto.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                    lbl_Unidade.Text = rs_Produto.Fields("DS_ABREVIATURA").Value

                    ' Takes the first special condition for this customer and payment form; a
                    ' non-numeric customer or payment code makes CDbl throw into the outer Catch.
                    Dim _entidadeCondicoesEspeciais As EntidadesCondicoesEspeciais = _contexto.BuscarTodosRegistros(Of EntidadesCondicoesEspeciais)(Function(x) x.CodigoEntidade = CDbl(txt_Cliente.Text) AndAlso
                                                                                                                                                      x.CodigoFormaPagamento = CDbl(txt_FrPagto.Text)).FirstOrDefault()

                    If _entidadeCondicoesEspeciais IsNot Nothing AndAlso
                        Not IsNothing(_entidadeCondicoesEspeciais.PorcentagemDesconto) AndAlso
                        _entidadeCondicoesEspeciais.PorcentagemDesconto > 0 Then
                        ' The discount is copied to both the order and item discount fields, but
                        ' only when it is greater than zero.
                        txt_PrDesconto.Text = _entidadeCondicoesEspeciais.PorcentagemDesconto
                        txt_PrDescontoItem.Text = _entidadeCondicoesEspeciais.PorcentagemDesconto
                    End If

                    ' A result of 2 from Get_Valor_Venda_Carteira(4) starts from VL_VENDA_DOIS;
                    ' any other result starts from VL_VENDA.
                    If Get_Valor_Venda_Carteira(4) = 2 Then

                        txt_VlUnitario.Text = rs_Produto.Fields("VL_VENDA_DOIS").Value

                    Else

                        txt_VlUnitario.Text = rs_Produto.Fields("VL_VENDA").Value

                    End If

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    ' Both percentages are stored in form members while the recordset is still
                    ' open, because it is closed before the taxes are loaded.
                    PercentualImpostoSeletivo = rs_Produto.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
                    PercentualCompraGovernamental = rs_Produto.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

                    Get_Tabela_Preco()

                    Get_Condicao_Especial()

                    If X_Preco_Venda_Custo_Medio Then

                        ' When X_Preco_Venda_Custo_Medio is set, the average cost replaces the
                        ' price from tables and conditions, but the promotion below is still
                        ' applied to it.
                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)

                    End If

                    ' The promotion step receives the current price and its return value becomes
                    ' the new unit value.
                    txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

                    ' The payment form index is applied only when no special condition was found.
                    If Possui_Condicao_Especial = False Then Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, "0", "0", "0", "0")

                    If Trim(lbl_Tabela_Preco.Text) <> "" Then

                        Dim nr_Desc_Tab_Preco As String = "0"

                        nr_Desc_Tab_Preco = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

                        ' A non-zero variation adds price × rate / 100: 100 with 5 gives 105, and
                        ' 100 with -10 gives 90.
                        If CDbl(nr_Desc_Tab_Preco) <> 0 Then

                            txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + (CDbl(txt_VlUnitario.Text) * (CDbl(nr_Desc_Tab_Preco) / 100))

                            Formata_Campos()

                        End If

                    End If

                    ' The item total is recomputed once the price from all the steps above is
                    ' settled.
                    CalculaValorTotalItemValorMetragem()

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Disponível."

                    Application.DoEvents()

                    ' Stock is matched on either the material code or the barcode within the
                    ' current company and branch; CDbl below throws if the result is not numeric.
                    Dim NR_ESTOQUE_DISPONIVEL As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_ESTOQUE_DISPONIVEL",
                                                                              "SEL_MATERIAIS_ESTOQUE",
                                                                              "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                                                             "CD_FILIAL = " & Codigo_Filial & " AND " &
                                                                             "(CD_MATERIAL = " & txt_Produto.Text & " OR " &
                                                                             "CD_CODBARRA = '" & txt_Produto.Text & "')",
                                                                             "", "")


                    lbl_Produto.Text = lbl_Produto.Text & "  Estoque Atual: " & Format(CDbl(NR_ESTOQUE_DISPONIVEL), "Standard")

                    lbl_Estoque.Text = "Vl. Custo Gerencial: " & If(IsNumeric(rs_Produto.Fields("VL_CUSTO_GERENCIAL").Value), Format(CDbl(rs_Produto.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000"), "")

                    If X_Exibir_Dados_Estoque Then

                        _ds_Rows = New DataSet

                        _ds_Rows = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                        If _ds_Rows.Tables.Count > 0 AndAlso _ds_Rows.Tables(0).Rows.Count > 0 Then

                            ' Permitted stock is stock minus pending orders; for example 50 and 12
                            ' give 38, shown with seven decimals.
                            lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & _ds_Rows.Tables(0).Rows(0)("NR_ESTOQUE").ToString & "   Pedidos Pendentes: " & _ds_Rows.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString & "  Estoque Permitido: " & Format(CDbl(_ds_Rows.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(_ds_Rows.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString), "#,#######0.0000000")

                        End If

                    End If

                    Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)

                    Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)

                    Formata_Campos()

                    ' If any of the four calculation flags is set, frm_Calcular_Metros_Cubicos
                    ' opens after frm_Nome is set; formatting and the total are recomputed after
                    ' it closes.
                    If rs_Produto.Fields("X_CALCULA_METRO_CUBICO").Value Or
                       rs_Produto.Fields("X_CALCULA_METRO_QUADRADO").Value Or
                       rs_Produto.Fields("X_CALCULA_METRO_LINEAR").Value Or
                       rs_Produto.Fields("X_CALCULA_QUANTIDADE_PESO").Value Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                        CalculaValorTotalItemValorMetragem()
                    End If

                    ' Lot setup runs after the price and before the warehouse, and it may run the
                    ' lot validation at once.
                    DefinirCodigoLoteValidacaoProduto(sender)

                    ' Non-numeric product or seller codes are passed as 0; a positive result is
                    ' used and its description is looked up, otherwise the form default is used if
                    ' numeric, else both fields stay blank.
                    Dim CodigoAlmoxarifado As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0),
                                                                                                         If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0),
                                                                                                         Codigo_Empresa, Codigo_Filial)
                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""

                    If CodigoAlmoxarifado > 0 Then

                        txt_Almoxarifado.Text = CodigoAlmoxarifado

                        lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {CodigoAlmoxarifado}")

                    ElseIf IsNumeric(Me.Cod_Almoxarifado_Padrao) Then

                        txt_Almoxarifado.Text = Me.Cod_Almoxarifado_Padrao

                        lbl_Almoxarifado.Text = Me.Ds_Almoxarifado_Padrao

                    End If

                    ' The recordset is closed here; the tax and currency steps after it read only
                    ' form fields.
                    rs_Produto.Close()

                    rs_Produto = Nothing

                    ObterImpostosComGradeOuSemGradeTributaria()

                    ' Fix(Val(...)) turns an empty or non-numeric currency code into 0 inside the
                    ' query.
                    Dim cotacaoAtual As Decimal = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {Fix(Val(txt_Moeda.Text))} ORDER BY DT_COTACAO DESC", 1, False)

                    'Tabela de Preço
                    If IsNumeric(txt_Tabela_Preco.Text) Then

                        ' With a numeric header price table, the price comes from
                        ' Get_Tabela_Preco_Cabecalho_Lcto, and the quotation list may then replace
                        ' it.
                        Dim _valorUnitario As String = txt_VlUnitario.Text

                        txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_Moeda.Text, txt_Carteira.Text, txt_Cliente.Text)

                        lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text

                        Dim cotacaoTemp As List(Of Decimal) = New List(Of Decimal)

                        Dim codTabelaPreco As Integer = If(Not IsNumeric(txt_Tabela_Preco.Text), 0, txt_Tabela_Preco.Text)

                        Dim codProduto As Integer

                        If Not IsNumeric(txt_Produto.Text) Then
                            codProduto = 0
                        Else
                            codProduto = CInt(txt_Produto.Text)
                        End If

                        Dim codFormaPagamento As Integer = If(Not IsNumeric(txt_FrPagto.Text), 0, txt_FrPagto.Text)

                        Dim codCarteira As Integer = If(Not IsNumeric(txt_Carteira.Text), 0, txt_Carteira.Text)

                        Dim codMoeda As Integer = If(Not IsNumeric(txt_Moeda.Text), 0, txt_Moeda.Text)

                        ' With two values, index 1 is the local price and index 0 the currency
                        ' price; with one value, the currency price is that value divided by
                        ' cotacaoAtual, so 200 with a quotation of 4 gives 50.
                        cotacaoTemp = retornaCotacaoTabelaPreco(codTabelaPreco, codProduto, codFormaPagamento, codCarteira, codMoeda)

                        If cotacaoTemp.Count > 0 Then

                            If cotacaoTemp.Count > 1 Then

                                txt_VlUnitario.Text = cotacaoTemp(1)
                                txt_VlUnitario_Moeda.Text = cotacaoTemp(0)

                            Else

                                txt_VlUnitario.Text = cotacaoTemp(0)

                                If codMoeda > 0 Then

                                    txt_VlUnitario_Moeda.Text = cotacaoTemp(0) / cotacaoAtual

                                End If

                            End If

                        Else

                            ' With no quotation, the price falls back to VL_VENDA; the currency
                            ' price is computed only when a currency and a positive quotation
                            ' exist, and it is set to 1 when no currency is set.
                            txt_VlUnitario.Text = Valor_Venda_Material

                            If codMoeda > 0 Then

                                If cotacaoAtual > 0 Then

                                    txt_VlUnitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / cotacaoAtual

                                End If

                            Else

                                txt_VlUnitario_Moeda.Text = 1

                            End If

                        End If

                    Else

                        ' Without a header table, the branch price table sets the price; the
                        ' currency unit value follows the same quotation rule, and
                        ' CarregarTotalMoeda runs only on this path.
                        txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", txt_FrPagto.Text, txt_DtEmissao.Text, "")

                        If IsNumeric(txt_Moeda.Text) Then

                            If cotacaoAtual > 0 Then

                                txt_VlUnitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / cotacaoAtual

                            End If

                        Else

                            txt_VlUnitario_Moeda.Text = 1

                        End If

                        CarregarTotalMoeda()

                    End If

                End If

            End If

            ' This is also reached after a failed lookup, so focus moves to the lot field whenever
            ' it is still enabled from an earlier product.
            If txt_Lote.Enabled Then

                txt_Lote.Focus()

            End If


        Catch ex As Exception
            ' The recordset is closed before the error is reported, so a failure partway through
            ' does not leave it open.
            Fechar_Recordset(_rs_Materiais)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enables and fills lot entry when the product uses lot control; otherwise disables lot entry
    ''' and clears the lot field's error icon.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)

        Dim codEmpresa As Integer
        ' TryParse leaves codEmpresa at 0 when txt_Codigo is not numeric.
        Integer.TryParse(txt_Codigo.Text, codEmpresa)

        ' VerificarCodigoBarras turns the product text into the code used for the lot checks.
        Dim codProduto As Integer = VerificarCodigoBarras(txt_Produto.Text)

        If _loteServico.UsaControleLote(codProduto) Then

            txt_Lote.Enabled = True

            btn_Lote.Enabled = True

            Dim codLote As Integer = _loteServico.ObterIndicacaoCodigoLote(codProduto, codEmpresa, Nothing, False)

            ' A suggested lot of 0 or less leaves the field blank.
            txt_Lote.Text = If(codLote > 0, codLote, "")

            ' Runs lot validation right away with a new CancelEventArgs, so any cancel it sets is
            ' not passed back to the caller.
            txt_Lote_Validating(sender, New CancelEventArgs)

        Else

            txt_Lote.Enabled = False

            btn_Lote.Enabled = False

            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

End Class
