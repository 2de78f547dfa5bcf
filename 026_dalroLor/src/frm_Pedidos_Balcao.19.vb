' Saves the item being edited on the counter order form. The item goes either as a product row in
' TBL_PEDIDOS_ITENS or as a service row in TBL_PEDIDOS_SERVICOS, chosen by the material's
' X_SERVICO flag. Gravar_Itens validates the screen fields through the shared ErrorProvider and
' checks stock. It then fills the ADODB recordset held in TbOrcamentosItens with values, tax rates
' and tax classification, runs stored procedures that recompute the order's totals and volumes,
' and reloads the grid and totals. Executar_Comando is the helper it uses for every parameterized
' statement on ConexaoBd.CnBanco. The order header must exist before an item can be written, so
' Gravar(2) creates it when lbl_Cod holds no number, and Gravar runs again at the end to store the
' re-derived header discount.
Imports System.Linq.DynamicLibrary
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Integracao.Compartilhada
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.TalsaRo.Negocios
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports System.Runtime.CompilerServices

Partial Public Class frm_Pedidos_Balcao
    Inherits Form

    ''' <summary>
    ''' Comando only matters after a successful save. With 0, and X_Gravar_Produto_Lote off,
    ''' Novo_Itens(0) prepares the screen for the next item; any other value leaves the fields as
    ''' they are. A numeric lbl_ID means an existing row is being edited; otherwise a new row is
    ''' appended.
    ''' </summary>
    Private Sub Gravar_Itens(Comando As Byte)

        Try

            ' Mensagem holds the SELECT used to open the recordset and is emptied again right
            ' after each Open.
            Dim Mensagem As String
            Dim Valor As Object


            If IsNumeric(lbl_Cod.Text) Then
                ' Before an item is saved, the order's header discount is zeroed in the table and
                ' its value on screen, and Requery reloads it. The percentage stays on screen, and
                ' the discount is recomputed from it near the end of this method, after the new
                ' totals exist.
                Executar_Comando("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = ?", lbl_Cod.Text)
                txt_VlDesconto.Text = "0,00"
                TbOrcamentos.Requery()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint while this method keeps the UI thread busy; the
            ' same pattern is repeated before each slow step below.
            Application.DoEvents()

            ' These checks only attach messages to controls and do not leave the method. The
            ' single Verifica_ErrorProvider test further down then rejects the save once, so the
            ' user sees every problem together.
            If IsNumeric(txt_Produto.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If


            ' Zero or negative prices are flagged here; the foreign-currency price has its own
            ' check further down.
            If txt_VlUnitario.Text <= 0 Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            End If

            If txt_NrQuantidade.Text <= 0 Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            End If


            If IsNumeric(txt_Vendedor.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' The motive box is required only while it is visible. Its visibility also decides
            ' further down whether the minimum-price check runs, so a filled motive replaces that
            ' check.
            If txt_Motivo_VlUnitario.Visible AndAlso Trim(txt_Motivo_VlUnitario.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' An empty message clears any earlier error on the delivery address while the box is
            ' hidden, so a stale icon on a control the user cannot see does not block the save.
            If txtEnderecoEntrega.Visible = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega, "", ErrorIconAlignment.MiddleLeft)

            End If

            ' These run before the ErrorProvider test, so any errors they record are counted with
            ' the ones above.
            ValidaQuantidadeEmbalagem()
            ValidarCampoLote()

            ' The currency price error is cleared first, so only the current state of the fields
            ' below decides whether it is set again.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)

            ' The currency unit price is required only when a currency code is set and the field
            ' is enabled. OrElse keeps CDbl from ever seeing non-numeric text; for example, an
            ' empty box fails IsNumeric and gets the icon without a conversion.
            If IsNumeric(txt_Moeda.Text) Then
                If txt_VlUnitario_Moeda.Enabled = True Then
                    If Not IsNumeric(txt_VlUnitario_Moeda.Text) OrElse CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

                    End If
                End If

            End If

            'Verifica Material Duplicado ------------------------------------------------------------------
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", _
                                    dgv_Detalhamento, False)

            ' A True result means some control still carries an error message. Focus moves to the
            ' first such control and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            ' Cod_CME is the stock nature code used for the stock check, the technical-sheet test
            ' and CD_CME. In the product branch it can be replaced later by the exit nature from
            ' the tax grid.
            Cod_CME = Busca_Natureza()

            ' This is a per-batch and per-warehouse availability check, with the quantity passed
            ' as text with seven decimals. Because the ErrorProvider summary has already run, a
            ' failure here only marks the warehouse field and leaves the method without a message
            ' box.
            If IsNumeric(txt_Produto.Text) = True AndAlso X_Valida_Estoque Then
                If Not Funcoes.Verifica_Estoque_Material(Cod_CME, txt_Produto.Text, Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"),
                                           txt_Lote.Text, txt_Almoxarifado.Text, True, False, txt_Codigo.Text, False) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Quantidade Solicitada Indisponível no Lote.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            ' Gerar_Produtos_Ficha_Tecnica_Pedido receives the form, with this form's name
            ' recorded in Variaveis.frm_Chamou beforehand. When it returns True, this method ends
            ' without writing a row itself.
            If IsNumeric(Cod_CME) Then
                Variaveis.frm_Chamou = Me.Name

                If Gerar_Produtos_Ficha_Tecnica_Pedido(Me) Then
                    Return
                End If
            End If

            ' The minimum sale price is enforced only for items that are not on promotion and have
            ' no visible motive box; a False result from Get_Valor_Minimo_Venda cancels the save.
            If X_Produto_Promocao = False Then
                If txt_Motivo_VlUnitario.Visible = False Then
                    If Get_Valor_Minimo_Venda() = False Then
                        Exit Sub
                    End If
                End If
            End If

            ' Formata_Campos runs before any field is read into the recordset, so the CDbl
            ' conversions below see the formatted text.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' When X_SERVICO for the material is False, the item is a product and goes to
            ' TBL_PEDIDOS_ITENS; otherwise the Else branch writes a service row. The same lookup
            ' is repeated after the save to choose the identity table.
            If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_SERVICO",
                                  "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") = False Then

                'Verifica Saldo em Estoque
                If X_Valida_Estoque Then

                    Dim Ds As New DataSet
                    ' Only the first row's NR_ESTOQUE is used as the available stock; an empty
                    ' result skips the stock comparison entirely.
                    Ds = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                    If Ds.Tables.Count > 0 Then
                        If Ds.Tables(0).Rows.Count > 0 Then

                            ' Campos_qt starts from the typed quantity. For a new item (lbl_ID
                            ' empty) it adds the quantities of grid rows with the same product,
                            ' narrowed to the same batch when a batch is typed, or else to the
                            ' same warehouse. For example, typing 5 with grid rows of 3 and 2 for
                            ' that product and no batch or warehouse gives 10. When both batch and
                            ' warehouse are typed, only the batch is matched. An edited item
                            ' counts only its typed quantity.
                            Dim Campos_qt As String = txt_NrQuantidade.Text

                            If dgv_Detalhamento.RowCount > 0 Then
                                For X As Integer = 0 To dgv_Detalhamento.RowCount - 1

                                    If Not IsNumeric(lbl_ID.Text) Then

                                        If Not IsNumeric(txt_Lote.Text) And Not IsNumeric(txt_Almoxarifado.Text) Then

                                            If dgv_Detalhamento.Rows(X).Cells("CD_MATERIAL").Value = txt_Produto.Text Then
                                                Campos_qt += CDbl(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE").Value)
                                            End If

                                        ElseIf IsNumeric(txt_Lote.Text) Then
                                            If dgv_Detalhamento.Rows(X).Cells("CD_MATERIAL").Value = txt_Produto.Text And
                                                dgv_Detalhamento.Rows(X).Cells("CD_LOTE").Value = txt_Lote.Text Then

                                                Campos_qt += CDbl(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE").Value)
                                            End If

                                        ElseIf IsNumeric(txt_Almoxarifado.Text) Then
                                            If dgv_Detalhamento.Rows(X).Cells("CD_MATERIAL").Value = txt_Produto.Text And
                                                dgv_Detalhamento.Rows(X).Cells("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text Then

                                                Campos_qt += CDbl(dgv_Detalhamento.Rows(X).Cells("NR_QUANTIDADE").Value)
                                            End If
                                        End If
                                    End If
                                Next
                            End If

                            'Caso o sistema esteja validando a quantidade anterior
                            'Verifica se há pedidos em aberto.
                            If X_Valida_Estoque_Quantidade_Anterior = True Then

                                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Pedidos Pendentes."
                                Application.DoEvents()

                                ' This sums quantities of the same product on other open orders of
                                ' this company and branch: not finalized, not lost and not quotes.
                                ' The current order is excluded by its code, or by 0 while it has
                                ' none.
                                Dim Pedidos_Pendentes As String = ""
                                Pedidos_Pendentes = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE",
                                                                             "SEL_PEDIDOS_ITENS",
                                                                             "CD_MATERIAL = " & txt_Produto.Text & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_PEDIDO <> " & If(IsNumeric(lbl_Cod.Text), lbl_Cod.Text, "0") & "")

                                ' No matching rows leaves a non-numeric result, which is treated
                                ' as zero so the CDbl below does not fail.
                                If Not IsNumeric(Pedidos_Pendentes) Then _
                                    Pedidos_Pendentes = "0"

                                ' For example, with stock 10, a requested 8 and 3 on other orders,
                                ' 11 exceeds 10 and the save is refused with all three figures
                                ' shown.
                                If (CDbl(Campos_qt) + CDbl(Pedidos_Pendentes)) > CDbl(Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString) Then
                                    MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbCrLf _
                                           & "Quantidade Disponível: " & Format(CDbl(Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbCrLf _
                                           & "Outros Pedidos: " & Format(CDbl(Pedidos_Pendentes), "Standard") & vbCrLf _
                                           & "Quantidade Solicitada: " & Format(CDbl(Campos_qt), "Standard"),
                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    txt_NrQuantidade.Focus()
                                    ' Loading_Fim(False) is called on this path only; the plain
                                    ' comparison below just moves focus and leaves.
                                    Loading_Fim(False)
                                    Exit Sub
                                End If

                            Else
                                'Controle Geral como era antes
                                If CDbl(Campos_qt) > CDbl(Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString) Then
                                    ' Without the pending-order option, only the requested
                                    ' quantity, including matching grid rows, is compared with
                                    ' stock.
                                    MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbCrLf & "Quantidade Disponível: " & Format(CDbl(Ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbCrLf & "Quantidade Solicitada: " & Format(CDbl(Campos_qt), "Standard"),
                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    txt_NrQuantidade.Focus()
                                    Exit Sub

                                End If
                            End If

                        End If
                    End If

                End If
                'Verifica se possui natureza cadastrada
                If Not IsNumeric(Cod_CME) OrElse Cod_CME <= 0 Then
                    ' Products without a positive nature code are refused here, after the stock
                    ' check. OrElse keeps the comparison from running on non-numeric text.
                    MsgBox("A Natureza de Estoque do Produto não está Configurada!" & vbNewLine & "Verifique o Cadastro de Produtos [Natureza Dentro UF].",
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub
                End If

                Dim codigoMaterial As Integer
                ' TryParse leaves codigoMaterial at 0 when the product text is not a whole number.
                Int32.TryParse(txt_Produto.Text, codigoMaterial)

                ' With batch control and automatic batch search configured, BuscarLoteDisponivel
                ' runs before the screen fields are copied into the recordset, so any field it
                ' changes is what gets saved.
                If _loteServico.UsaControleLote(codigoMaterial) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica <> TipoBuscaAutomaticaLote.Nenhum Then
                    btn_Editar.Enabled = True
                    BuscarLoteDisponivel()
                End If

                ' CD_PEDIDO comes from lbl_Cod, so the header is saved first through Gravar(2). If
                ' lbl_Cod is still not numeric afterwards, the item is not written.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(2)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                End If

                ' TbOrcamentosItens is shared by the product and service branches. When it is open
                ' on the service table it is closed here so it can be reopened on the items table;
                ' State 1 is open and 0 is closed in ADODB.
                If TbOrcamentosItens.Source.ToString.IndexOf("TBL_PEDIDOS_SERVICOS") >= 0 AndAlso TbOrcamentosItens.State = 1 Then
                    TbOrcamentosItens.Close()
                End If

                With TbOrcamentosItens
                    ' The filter CD_PEDIDO = 0 opens an empty rowset only to get the table's
                    ' schema for AddNew, with a dynamic cursor and pessimistic locking (2, 2).
                    If .State = 0 Then
                        Mensagem = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = 0)"
                        .Open(Mensagem, , 2, 2)
                        Mensagem = String.Empty
                    End If

                    ' BuscarComissao(False) gives the product commission; the service branch
                    ' passes True.
                    _comissaoItemServico = BuscarComissao(False)

                    ' When lbl_ID is numeric no row is added, so the assignments below overwrite
                    ' whichever row the recordset is currently on.
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ' The item number comes from Busca_MaxItem over CD_ITEM for this order and
                        ' is shown in ed_Item before being copied into the row.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text)
                    End If

                    ' Campos_Lbl_Produtos starts as the screen's ICMS reduction percentage. It may
                    ' be replaced by the tax grid or Validar_Reducao, and it is forced to 0 when
                    ' non-numeric.
                    Dim Campos_Lbl_Produtos As String = txt_PrReducao.Text

                    'Salva os Dados ===============================================================>
                    Dim descricaoCMESaida As String = String.Empty

                    ' The product label can carry an appended second sale price; Split keeps only
                    ' the text before that marker for DS_MATERIAL. For example, "PARAFUSO  Vl.
                    ' Venda Dois: 1,50" stores "PARAFUSO"; without the marker the whole label is
                    ' kept.
                    Dim Vetor = Split(lbl_Produto.Text, "  Vl. Venda Dois: ")
                    .Fields("CD_PEDIDO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    .Fields("DS_MATERIAL").Value = Vetor(0)
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text

                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO_ST").Value = CDbl(txt_ValorUnitarioSt.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("PR_COMISSAO").Value = _comissaoItemServico
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    ' The net value is the line total minus the item discount, e.g. 100,00 - 5,00
                    ' = 95,00.
                    .Fields("VL_LIQUIDO").Value = CDbl(ed_VlTotal.Text) - CDbl(txt_VlDescontoItem.Text)

                    ' Optional fields are written as NULL when their boxes are blank or
                    ' non-numeric, never as empty strings or zeros.
                    If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                    Else
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Tipo_Embalagem.Text) Then
                        .Fields("CD_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text
                    Else
                        .Fields("CD_TIPO_EMBALAGEM").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                        .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                    Else
                        .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                    End If

                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If

                    ' The promotion flag is stored as 0 or 1.
                    If X_Produto_Promocao = False Then
                        .Fields("X_PROMOCAO").Value = 0
                    Else
                        .Fields("X_PROMOCAO").Value = 1
                    End If

                    If IsNumeric(txt_Lote.Text) Then
                        .Fields("CD_LOTE").Value = txt_Lote.Text
                    Else
                        .Fields("CD_LOTE").Value = DBNull.Value
                    End If

                    'Moeda ---------------------------------------------------------------------- 
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)

                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDescontoItem.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDescontoItem.Text)

                    If Trim(txt_NroItemOrdemCompra.Text) <> "" Then
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = txt_NroItemOrdemCompra.Text
                    Else
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = DBNull.Value
                    End If

                    If Trim(txt_NroPedidoCompra.Text) <> "" Then
                        .Fields("DS_PEDIDO_COMPRA").Value = txt_NroPedidoCompra.Text
                    Else
                        .Fields("DS_PEDIDO_COMPRA").Value = DBNull.Value
                    End If

                    ' An empty Promocao is created when none exists, so the property reads below
                    ' cannot fail; an empty instance leaves all three promotion columns NULL.
                    If Promocao Is Nothing Then Promocao = New Promocao()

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

                    ' PIS and COFINS are reset so rates from a previously saved item never carry
                    ' over when the tax grid returns nothing.
                    Al_PIS = "0"
                    Al_COFINS = "0"

                    Dim editouNatureza As Boolean = False

                    Dim aliquotaICMS As String = String.Empty
                    Dim percentualICMSSubstituto As String = String.Empty
                    Dim percentualMargemLucro As String = String.Empty
                    Dim UfClienteTemp As String
                    ' The client's state code is taken as the last two characters of the client
                    ' label.
                    UfClienteTemp = Strings.Right(lbl_Cliente.Text, 2)

                    Get_Grade_Tributaria(Me, "", txt_Cliente.Text, txt_Produto.Text, UfClienteTemp, False, 0, 0)

                    ' The tax grid service is built from the context resolved by the IoC kernel,
                    ' for order-item origin and this order number. Buscar returns Nothing when no
                    ' grid applies to the material.
                    Dim gradeTributariaItemServico As New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(IoC.Kernel.Get(Of BancoContexto)(), OrigemPagamento.TabelaPedidoItem, .Fields("CD_PEDIDO").Value, Nothing)

                    Dim dadosGradeTributariaItem = gradeTributariaItemServico.Buscar(.Fields("CD_MATERIAL").Value)
                    ' When a grid exists, its exit nature replaces Cod_CME if numeric. Its
                    ' reduction is used when greater than zero; otherwise Validar_Reducao decides.
                    ' The grid also supplies the ICMS, substitute ICMS, margin, PIS and COFINS
                    ' rates.
                    If Not dadosGradeTributariaItem Is Nothing Then
                        If IsNumeric(dadosGradeTributariaItem.CodigoCmeSaida) Then
                            Cod_CME = dadosGradeTributariaItem.CodigoCmeSaida
                            descricaoCMESaida = dadosGradeTributariaItem.DescricaoCmeSaida
                        End If
                        Campos_Lbl_Produtos = If(dadosGradeTributariaItem.PercentualReducaoIcms > 0, dadosGradeTributariaItem.PercentualReducaoIcms, Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, Campos_Lbl_Produtos))
                        percentualMargemLucro = dadosGradeTributariaItem.MargemSituacaoTributaria
                        aliquotaICMS = dadosGradeTributariaItem.AliquotaIcms
                        percentualICMSSubstituto = dadosGradeTributariaItem.AliquotaIcmsSubstituto
                        Al_PIS = dadosGradeTributariaItem.AliquotaPis
                        Al_COFINS = dadosGradeTributariaItem.AliquotaCofins

                    Else
                        Campos_Lbl_Produtos = Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, Campos_Lbl_Produtos)
                    End If

                    .Fields("CD_CME").Value = Cod_CME
                    ' editouNatureza is set to False above and never changed, so this block runs
                    ' on every product save. Get_Aliquota_ICMS receives the final Cod_CME together
                    ' with the current rate text.
                    If editouNatureza = False Then
                        'Obtem dados Natureza
                        Get_Aliquota_ICMS(Cod_CME, aliquotaICMS)
                        If Not IsNumeric(aliquotaICMS) Then aliquotaICMS = "0"

                    End If

                    ' The nature description is read from TBL_CME only when the tax grid did not
                    ' supply one.
                    If Trim(descricaoCMESaida) = "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque."
                        Application.DoEvents()
                        descricaoCMESaida = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME",
                                                               "TBL_CME", "CD_CME = " & Cod_CME, "", "")

                    End If

                    ' These defaults keep the CDbl conversions below from failing on empty
                    ' strings.
                    If Not IsNumeric(percentualICMSSubstituto) Then
                        percentualICMSSubstituto = "0"
                    End If

                    If Not IsNumeric(percentualMargemLucro) Then
                        percentualMargemLucro = "0"
                    End If

                    If Not IsNumeric(Campos_Lbl_Produtos) Then
                        Campos_Lbl_Produtos = "0"
                    End If

                    ' valorCalculoMetros is form-level state and is reset to 0 right after the
                    ' save, so the next item does not reuse it.
                    .Fields("VL_M2_CALCULADO").Value = CDbl(valorCalculoMetros)
                    .Fields("DS_CME").Value = descricaoCMESaida
                    .Fields("AL_ICMS").Value = CDbl(aliquotaICMS)
                    .Fields("AL_ICMS_SUBST").Value = CDbl(percentualICMSSubstituto)
                    .Fields("AL_MARGEM_SUBST").Value = CDbl(percentualMargemLucro)
                    .Fields("PR_REDUCAO").Value = CDbl(Campos_Lbl_Produtos)
                    .Fields("AL_PIS").Value = CDbl(Al_PIS)
                    .Fields("AL_COFINS").Value = CDbl(Al_COFINS)

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota IPI."
                    Application.DoEvents()

                    ' The IPI rate is read from the material record on every save instead of from
                    ' the screen.
                    .Fields("AL_IPI").Value = CDbl(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                      "AL_IPI", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", ""))

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    If IsNumeric(txt_Almoxarifado.Text) Then
                        .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                    Else
                        .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                    End If

                    ' The delivery-control rows for this order and item number are removed before
                    ' the item row is written.
                    Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", _
                                 String.Format("(CD_PEDIDO = {0}) And (CD_ITEM = {1})",
                                               .Fields("CD_PEDIDO").Value, ed_Item.Text))

                    'Em 26/01/2024 o desconto por item seria autorizado por um supervisor, ao alterar a quantidade do item no pedido o sistema deseja resetar o campo para solicitar uma nova autorização do supervisor.
                    If controlarLiberacaoDesconto Then
                        .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
                    End If

                    'Gravação da metragem
                    If Metragem.Atualizar Then
                        ' Each measurement is stored only when numeric, so blanks leave the column
                        ' as it was. Metragem.Clear() afterwards keeps the values from reaching
                        ' the next item.
                        If IsNumeric(Metragem.Quantidade) Then
                            TbOrcamentosItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                        End If

                        If IsNumeric(Metragem.Comprimento) Then
                            TbOrcamentosItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                        End If

                        If IsNumeric(Metragem.Largura) Then
                            TbOrcamentosItens.Fields("NR_LARGURA").Value = Metragem.Largura
                        End If

                        If IsNumeric(Metragem.Espessura) Then
                            TbOrcamentosItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                        End If

                        If IsNumeric(Metragem.Altura) Then
                            TbOrcamentosItens.Fields("NR_ALTURA").Value = Metragem.Altura
                        End If

                        If IsNumeric(Metragem.IndicePeso) Then
                            TbOrcamentosItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                        End If

                        If IsNumeric(Metragem.Densidade) Then
                            TbOrcamentosItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                        End If

                        If IsNumeric(Metragem.Corte) Then
                            TbOrcamentosItens.Fields("NR_CORTE").Value = Metragem.Corte
                        End If

                        Metragem.Clear()

                    End If

                    TbOrcamentosItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then

                        ' BuscarNatureza returns Nothing when no nature applies; in that case the
                        ' IBS/CBS columns are not touched.
                        Dim naturezaId As Integer? = _reformaTributariaServico.BuscarNatureza(txt_Cliente.Text, Variaveis.Codigo_Filial, txt_Produto.Text)

                        If Not IsNothing(naturezaId) Then
                            Dim classificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(naturezaId.Value)
                            If classificacaoTributaria IsNot Nothing Then
                                TbOrcamentosItens.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                                TbOrcamentosItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                            End If
                        End If
                    End If

                    ' Update commits the row first; the stored procedures and tax calculations
                    ' after it depend on the saved item being present.
                    .Update()

                    ' Order totals and volumes are recomputed from the saved items, with the order
                    ' code and company passed as integer parameters.
                    Executar_Comando("EXEC SP_TOTAL_PEDIDOS ?", txt_Codigo.Text)
                    Executar_Comando("EXEC SP_CALCULA_VOLUMES_PEDIDOS ?, ?", txt_Codigo.Text, Variaveis.Codigo_Empresa)

                    nrMetroQuadrado = 0.0
                    valorCalculoMetros = 0.0

                    ' The tax calculations take the item number from ed_Item and the nature code,
                    ' with ToInteger falling back to 0 for FCP. They run after Update and after
                    ' the totals procedure.
                    _reformaTributariaServico.CalcularImpostos("TBL_PEDIDOS_ITENS", txt_Codigo.Text, txt_Cliente.Text, txt_Produto.Text, ed_Item.Text, Cod_CME, False, False)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando FCP."
                    Application.DoEvents()

                    _fcpServico.CalcularImpostosFcpFcpSt(txt_Codigo.Text, ed_Item.Text, txt_Produto.Text, ToInteger(Cod_CME, 0), txt_Cliente.Text, OrigemLancamento.Pedido, True)

                    ' The subgroup quantity discount is validated against the order only after the
                    ' new item is stored.
                    _pedidoServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, txt_Produto.Text)
                End With

            Else

                If Not IsNumeric(Cod_CME) = True Or Cod_CME <= 0 Then
                    MsgBox("A Natureza de Estoque Do Serviço não está Configurada!" & vbNewLine & "Verifique o Cadastro de Serviços [Natureza Dentro UF].",
                          MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' This mirrors the product branch: an open recordset on the items table is closed
                ' so it can be reopened on the services table.
                If TbOrcamentosItens.Source.ToString.IndexOf("TBL_PEDIDOS_ITENS") >= 0 AndAlso TbOrcamentosItens.State = 1 Then
                    TbOrcamentosItens.Close()
                End If

                ' The Aliquota_IRRF, Aliquota_INSS and Aliquota_CSLL values written further down
                ' are read after this call.
                Get_Aliquota_Impostos(Cod_CME, txt_Produto.Text)

                With TbOrcamentosItens
                    If .State = 0 Then
                        Mensagem = "Select * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = 0)"
                        .Open(Mensagem, , 2, 2)
                        Mensagem = String.Empty
                    End If

                    _comissaoItemServico = BuscarComissao(True)

                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & lbl_Cod.Text)
                    End If

                    .Fields("CD_PEDIDO").Value = lbl_Cod.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_SERVICO").Value = txt_Produto.Text
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    ' Services keep the full label as their description, and the unit is always
                    ' "UN".
                    .Fields("DS_SERVICO").Value = lbl_Produto.Text
                    .Fields("DS_UNIDADE").Value = "UN"

                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    .Fields("PR_COMISSAO").Value = _comissaoItemServico
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)

                    ImpostoDoPedido.Empresa = Variaveis.Codigo_Empresa
                    ImpostoDoPedido.Filial = Variaveis.Codigo_Filial
                    ImpostoDoPedido.Pedido = Convert.ToInt32(lbl_Cod.Text)
                    ' Item receives the service code from txt_Produto, not the row's item number.
                    ' ObterValorISS then supplies the ISS rate for AL_ISS.
                    ImpostoDoPedido.Item = Convert.ToInt32(txt_Produto.Text)

                    ImpostoDoPedido.ISS = ImpostoDoPedido.ObterValorISS()
                    .Fields("AL_ISS").Value = ImpostoDoPedido.ISS

                    .Fields("CD_CME").Value = Cod_CME
                    .Fields("DS_CME").Value = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")

                    If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                        .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                    Else
                        .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                    End If

                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    .Fields("AL_IRRF").Value = CDbl(Aliquota_IRRF)
                    .Fields("AL_INSS").Value = CDbl(Aliquota_INSS)
                    .Fields("AL_CSLL").Value = CDbl(Aliquota_CSLL)

                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDescontoItem.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDescontoItem.Text)

                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then
                        ' Services look up their nature through BuscarNaturezaServico; the
                        ' classification step is the same as for products.
                        Dim naturezaId As Integer? = _classificacaoTributariaServico.BuscarNaturezaServico(txt_Cliente.Text, Variaveis.Codigo_Filial, txt_Produto.Text)
                        If Not IsNothing(naturezaId) Then
                            Dim classificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(naturezaId.Value)
                            If classificacaoTributaria IsNot Nothing Then
                                TbOrcamentosItens.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                                TbOrcamentosItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                            End If
                        End If
                    End If
                    .Update()

                End With

            End If

            ' Totals are recomputed again here for both branches, so a service row is included
            ' too.
            Executar_Comando("EXEC SP_TOTAL_PEDIDOS ?", txt_Codigo.Text)
            'Day 15 Fev 2024 Ao encerrar uma Autorização de Desconto no Item do Pedido, perde o Cadastro
            If controlarLiberacaoDesconto Then
                ' With discount authorization control on, the header's authorizing user is
                ' cleared, keyed here by lbl_Cod and further down by txt_Codigo.
                Executar_Comando("UPDATE TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO = ?", lbl_Cod.Text)
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, lbl_ID is filled from Busca_Identity on the table the row went to,
            ' chosen by the same X_SERVICO lookup.
            If Not IsNumeric(lbl_ID.Text) Then
                If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                      "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") = False Then

                    lbl_ID.Text = Busca_Identity("TBL_PEDIDOS_ITENS")
                Else
                    lbl_ID.Text = Busca_Identity("TBL_PEDIDOS_SERVICOS")
                End If
            Else

                ' For an edit, the current screen values are compared with the snapshot in
                ' Vetor_Dados_Anterior_Itens. That snapshot is used only when it has more than one
                ' element.
                Vetor_Dados_Atual_Itens = Procedures.Carrega_Vetor_Dados_Tela(Me)

                If Vetor_Dados_Anterior_Itens.Length > 1 Then

                    Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS",
                                                      lbl_ID.Text, Vetor_Dados_Atual_Itens,
                                                      Vetor_Dados_Anterior_Itens)

                End If

            End If

            ' The service tax calculation base is regenerated for the whole order after every item
            ' save, product or service.
            Call New LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido).GerarBaseCalculoImpostosServicos(CInt(lbl_Cod.Text))


            If controlarLiberacaoDesconto Then
                Executar_Comando("UPDATE TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO = ?", txt_Codigo.Text)
            End If

            ' The grid and totals are reloaded before the header discount is recomputed below from
            ' ed_VlProdutos.
            Carrega_Grid_Itens()
            Carrega_Totais_NF()

            Application.DoEvents()

            ' With X_Gravar_Produto_Lote on, lbl_ID is cleared instead of resetting the item
            ' fields, so the next save adds a new row with the same screen values.
            If X_Gravar_Produto_Lote = False Then
                If Comando = 0 Then
                    Novo_Itens(0)
                    Variaveis.txt_DescCampo = ""
                End If

            Else
                lbl_ID.Text = ""

            End If

            ' The header discount is rebuilt from the percentage kept on screen and the new
            ' product total. For example, 250,00 at 10% gives 25; Gravar(0) then stores it, while
            ' without a percentage Gravar(2) is called.
            If CDbl(txt_PrDesconto.Text) > 0 Then
                txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(txt_PrDesconto.Text) / 100)

                Formata_Campos()
                Gravar(0)
                Controla_Botoes(3)
            Else
                Formata_Campos()
                Gravar(2)
                Controla_Botoes(3)
            End If

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            ' Localizar runs last, after the header has been saved again.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Pending recordset edits are discarded only when the recordset is open and on a
            ' record, since CancelUpdate needs a current row. The error is then reported with this
            ' method's name.
            If TbOrcamentosItens.State = 1 AndAlso Not TbOrcamentosItens.BOF AndAlso Not TbOrcamentosItens.EOF Then TbOrcamentosItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each value becomes an adInteger input parameter, appended in order to match the "?"
    ''' placeholders. For example, "EXEC SP_CALCULA_VOLUMES_PEDIDOS ?, ?" takes the order code and
    ''' then the company code, so every value must convert to an integer. No values means no
    ''' parameters. The command runs on the shared connection and returns nothing to the caller.
    ''' </summary>
    Private Sub Executar_Comando(Sql As String, ParamArray Valores As Object())
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ConexaoBd.CnBanco
        Cmd.CommandText = Sql
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        For Each ValorParametro As Object In Valores
            ' Size 0 is accepted for a fixed-length integer parameter; the empty name leaves
            ' binding purely by position.
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, ValorParametro))
        Next
        Cmd.Execute()
    End Sub

End Class
