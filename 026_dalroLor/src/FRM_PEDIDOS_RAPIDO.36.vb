' Handles several item and order actions of the quick order form. It checks an item's discount
' against the payment method's limits and asks for credit authorization when a limit is exceeded.
' It opens lot classification and agricultural data forms, then reloads the order. It recalculates
' the ST unit value from tax rates kept in CamposCalculoInterno, which the Obter... setters fill
' in. It also builds the payment-method validation object and fills the delivery address fields.
' Results pass between forms through shared Variaveis fields such as frm_Chamou, Codigo_Pesquisado
' and X_Autorizou_Credito.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.LibrodeProducao
Imports Mivorio.Empresarial.Negocios.CupomFiscal
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix.Models

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With both flags False, the item percentage is copied from PR_MAXIMO_DESCONTO and the value
    ''' is derived from the item total: a total of 200 with a 5% maximum gives a discount of 10.
    ''' With a flag True, only the typed value or percentage is checked against the configured cap.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto_Item(Optional X_Verifica_Valor As Boolean = False, Optional X_Verifica_Percentual As Boolean = False)
        Try
            ' A non-numeric payment code returns before any query, so neither the status bar nor
            ' the discount fields change.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is the ADODB client-side cursor, which makes RecordCount usable
                ' below.
                .CursorLocation = 3
                If .State = 1 Then .Close()

                ' Only payment methods flagged X_SOMENTE_VENDA = 1 match. Any other code returns
                ' no row, so the discount fields stay unchanged and Formata_Campos is not called.
                Sql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Funcoes.ToInteger(txt_FrPagto.Text, 0) & " AND (X_SOMENTE_VENDA = 1)"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Fill mode: this replaces whatever discount the user had typed with the
                    ' configured maximum.
                    If X_Verifica_Valor = False And X_Verifica_Percentual = False Then
                        txt_PrDesconto_Produto.Text = .Fields("PR_MAXIMO_DESCONTO").Value
                        If txt_PrDesconto_Produto.Text > 0 Then
                            txt_VlDesconto_Produto.Text = ed_VlTotal.Text * (txt_PrDesconto_Produto.Text / 100)
                        Else
                            txt_VlDesconto_Produto.Text = 0
                        End If
                    End If
                    ' Once credit has been authorized in the shared flag, neither cap is checked
                    ' again.
                    If Not Variaveis.X_Autorizou_Credito Then
                        If X_Verifica_Valor = True Then
                            ' A cap of zero or less disables the value check for this payment
                            ' method.
                            If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                                If CDbl(txt_VlDesconto_Produto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    ' The authorization outcome is read from
                                    ' Variaveis.X_Autorizou_Credito right after this form call
                                    ' returns.
                                    Variaveis.frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    ' On refusal, both discount fields are zeroed, so a rejected
                                    ' value never stays on the item. On approval, an empty message
                                    ' clears the error icon.
                                    If Variaveis.X_Autorizou_Credito = False Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Produto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto_Produto.Text = 0
                                        txt_VlDesconto_Produto.Text = 0
                                        txt_VlDesconto_Produto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Produto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                        ' The percentage check mirrors the value check, but compares against
                        ' PR_MAXIMO_DESCONTO and returns focus to the percentage field.
                        If X_Verifica_Percentual = True Then
                            If CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                                If CDbl(txt_PrDesconto_Produto.Text) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Variaveis.frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If Variaveis.X_Autorizou_Credito = False Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto_Produto.Text = 0
                                        txt_VlDesconto_Produto.Text = 0
                                        txt_PrDesconto_Produto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Runs in every mode whenever a payment-method row was found.
                    Call Formata_Campos()
                End If
                .Close()
            End With
            ' If an exception occurs, control goes to Trata_Erros and the status bar keeps its
            ' "Aguarde" text.
            Tabela = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Receives the InsercaoLotesFinalizada event of the lot form and stores its flag in
    ''' LotesInformados.
    ''' </summary>
    Private Sub ObterLotesInseridos(LoteInserido As Boolean)
        Me.LotesInformados = LoteInserido
    End Sub
    ''' <summary>
    ''' Requires a loaded order and a status. It also stops silently when the status is a
    ''' finalization status or a partial one.
    ''' </summary>
    Private Sub btnClassificarLotes_Click(sender As Object, e As EventArgs) Handles btnClassificarLotes.Click
        Try
            If String.IsNullOrWhiteSpace(Me.txt_Codigo.Text) Then Exit Sub

            If String.IsNullOrWhiteSpace(Me.ed_Status.Text) Then Exit Sub

            If Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_FINALIZACAO FROM TBL_STATUS_GLOBAL WHERE CD_STATUS = {Funcoes.ToInteger(Me.ed_Status.Text, 0)}") Then Exit Sub

            ' caso o status atual seja um status somente pra classificação
            ' esta proibido classificar lote devido ao status.
            If Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_PARCIAL FROM TBL_STATUS_GLOBAL WHERE CD_STATUS = {Funcoes.ToInteger(Me.ed_Status.Text, 0)}") Then Exit Sub

            If EmpresaUtilizaControleLote Then
                ' Removing the handler before adding it keeps exactly one subscription, so
                ' repeated clicks do not run ObterLotesInseridos several times per event.
                RemoveHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos
                AddHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos

                Variaveis.frm_Chamou = Me.Name

                Centra_Pesquisa_Sem_Maximizar(frm_Compras_Solicitacao_Transferencias_Controle_Lotes)
            End If

            ' The order is reloaded from lbl_Cod whether or not the lot form was shown.
            Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
            Me.Localizar()
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub txt_ValorUnitarioSt_GotFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.GotFocus
        Call Procedures.ComFocus(Me, txt_ValorUnitarioSt, "Valor Unitário St.", 0)
    End Sub

    Private Sub txt_ValorUnitarioSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorUnitarioSt.KeyPress
        ' Each typed character is replaced by the code Funcoes.NumerosD returns, given the active
        ' control's current text.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ValorUnitarioSt_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.LostFocus
        Call Procedures.SemFocus(Me, txt_ValorUnitarioSt, 1)
    End Sub

    Private Sub txt_ValorUnitarioSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorUnitarioSt.Validating
        ' Every validation recalculates the ST value, and the event is never cancelled.
        AtualizarValorUnitarioSt()
    End Sub

    Private Sub txt_VlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txt_VlUnitario.TextChanged
        ' Tracks every edit of the unit price as a decimal in valorUnitarioSugerido.
        valorUnitarioSugerido = Funcoes.ToDecimal(txt_VlUnitario.Text)
    End Sub

    ''' <summary>
    ''' Builds the ST helper from the FCP ST value that _fcpServico computes for this order, item,
    ''' product, CME and client. It then writes the text for the current quantity into
    ''' lbl_valorUnitarioSt.
    ''' </summary>
    Private Sub ObterTextoValorUnitarioSt()
        If Not IsNumeric(txt_Produto.Text) Then
            Exit Sub
        End If

        Dim valorUnitarioSt As New ValorUnitarioSt(txt_ValorUnitarioSt, txt_VlUnitario, _fcpServico.CalcularFcpSt(txt_Codigo.Text, ed_Item.Text, txt_Produto.Text, Funcoes.ToInteger(txt_CME.Text), txt_Cliente.Text, [Enum].OrigemLancamento.Pedido).ValorFcpSt)
        Dim quantidade As Decimal = Funcoes.ToDecimal(txt_NrQuantidade.Text)
        valorUnitarioSt.callObterTextoValorUnitarioSt.Invoke(lbl_valorUnitarioSt, quantidade)
    End Sub

    Private Function ObterValorUnitarioSt(Optional ByVal cdProduto As Integer = 0) As Decimal
        Dim valorUnitarioSt As New ValorUnitarioSt()
        ' The value comes from the order code and product text; cdProduto plays no part.
        Return valorUnitarioSt.callObterValorUnitarioStPedido.Invoke(txt_Codigo.Text, txt_Produto.Text)
    End Function

    Private Sub AtualizarValorUnitarioSt()
        ' Without a CME code nothing is recalculated.
        If Not txt_CME.Text = "" Then
            Dim camposCalculo As New CamposCalculoValorUnitarioSt
            ' Each of the five rates is compared with its grade value in CamposCalculoInterno. For
            ' example, a field of 18 against a grade of 17 yields 18.
            camposCalculo.ed_PrMargem_ST = IIf(CamposCalculoInterno.aliquotaMargemStGradeTributaria <> Funcoes.ToDecimal(ed_PrMargem_ST.Text), Funcoes.ToDecimal(ed_PrMargem_ST.Text), CamposCalculoInterno.aliquotaMargemStGradeTributaria)
            camposCalculo.ed_AliquotaICMS_ST = IIf(CamposCalculoInterno.aliquotaIcmsStGradeTributaria <> Funcoes.ToDecimal(ed_AliquotaICMS_ST.Text), Funcoes.ToDecimal(ed_AliquotaICMS_ST.Text), CamposCalculoInterno.aliquotaIcmsStGradeTributaria)
            camposCalculo.txt_PrReducaoST = IIf(CamposCalculoInterno.reducaoIcmsStGradeTributaria <> Funcoes.ToDecimal(txt_PrReducaoST.Text), Funcoes.ToDecimal(txt_PrReducaoST.Text), CamposCalculoInterno.reducaoIcmsStGradeTributaria)
            camposCalculo.txt_PrReducao = IIf(CamposCalculoInterno.reducaoIcmsGradeTributaria <> Funcoes.ToDecimal(txt_PrReducao.Text), Funcoes.ToDecimal(txt_PrReducao.Text), CamposCalculoInterno.reducaoIcmsGradeTributaria)
            camposCalculo.txt_Aliquota_ICMS = IIf(CamposCalculoInterno.aliquotaIcmsGradeTributaria <> Funcoes.ToDecimal(txt_Aliquota_ICMS.Text), Funcoes.ToDecimal(txt_Aliquota_ICMS.Text), CamposCalculoInterno.aliquotaIcmsGradeTributaria)
            ' The current unit price is passed in as the price before recalculation.
            camposCalculo.valorUnitarioAnterior = Funcoes.ToDecimal(txt_VlUnitario.Text)
            isEvento = False

            Dim _calculoValorStNew As New ValorUnitarioSt(OrigemPagamento.Pedido, txt_Codigo.Text)
            Dim _valorFcpSt As Decimal
            Dim _valorFcp As Decimal

            ' Both FCP percentages depend only on the product, CME and client, not on the quantity
            ' or price.
            _valorFcpSt = _fcpServico.CalcularPercentualFcpSt(txt_Produto.Text, txt_CME.Text, txt_Cliente.Text)
            _valorFcp = _fcpServico.CalcularPercentualFcp(txt_Produto.Text, txt_CME.Text, txt_Cliente.Text)

            ' The helper receives the unit price box, the ST label and field, and
            ' VlUnitarioValidating as a callback, along with both FCP percentages.
            _calculoValorStNew.callAtualizarValorUnitarioSt.Invoke(camposCalculo,
                                                                   txt_VlUnitario, lbl_valorUnitarioSt,
                                                        AddressOf Me.VlUnitarioValidating, txt_ValorUnitarioSt, _valorFcpSt, _valorFcp, txt_CME.Text, txt_Produto.Text)

        End If
    End Sub

    Private Sub ObterAliquotaIcmsStInterno(Optional ByVal aliquotaIcmsSt As Decimal = 0)
        ' Called without an argument, this stores 0. The same holds for the four setters below,
        ' whose values AtualizarValorUnitarioSt reads.
        CamposCalculoInterno.aliquotaIcmsStGradeTributaria = aliquotaIcmsSt
    End Sub

    Private Sub ObterAliquotaMargemStInterno(Optional ByVal aliquotaMargemSt As Decimal = 0)
        CamposCalculoInterno.aliquotaMargemStGradeTributaria = aliquotaMargemSt
    End Sub

    Private Sub ObterReducaoIcms(Optional ByVal reducaoIcms As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsGradeTributaria = reducaoIcms
    End Sub

    Private Sub ObterReducaoIcmsSt(Optional ByVal reducaoIcmsSt As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsStGradeTributaria = reducaoIcmsSt
    End Sub

    Private Sub ObterAliquotaIcms(Optional ByVal aliquotaIcms As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsGradeTributaria = aliquotaIcms
    End Sub
    ''' <summary>
    ''' Builds an order entity from the form totals, and replaces the form's _lancamentoValidacoes
    ''' service as a side effect. The returned object is always marked as an inclusion by the
    ''' logged-in user.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento

        Dim _lancamento As New Mivorio.Empresarial.Entities.Pedido

        ' A non-numeric, zero or negative discount becomes 0.
        _lancamento.PercentualDesconto = CDec(If(IsNumeric(txt_PrDesconto.Text) AndAlso CDbl(txt_PrDesconto.Text) > 0,
            CDbl(txt_PrDesconto.Text),
            0))

        _lancamento.ValorDesconto = CDec(If(IsNumeric(txt_VlDesconto.Text) AndAlso CDbl(txt_VlDesconto.Text) > 0,
            CDbl(txt_VlDesconto.Text),
            0))

        ' When there is no general value discount, the product and service discounts are summed
        ' instead: 15 and 5 give 20.
        If _lancamento.ValorDesconto = 0 Then
            If ed_Vl_Desconto_Produto.Text > 0 Or ed_Vl_Desconto_Servico.Text > 0 Then
                _lancamento.ValorDesconto = CDbl(ed_Vl_Desconto_Produto.Text) + CDbl(ed_Vl_Desconto_Servico.Text)
            End If
        End If

        _lancamento.CodigoEntidade = CInt(If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0))
        ' These conversions, and the payment code below, have no Try here, so non-numeric text
        ' raises an exception to the caller.
        _lancamento.ValorMateriais = CDec(ed_VlProdutos.Text)
        _lancamento.ValorServicos = CDec(ed_VlServicos.Text)

        _lancamento.CodigoEmpresa = Variaveis.Codigo_Empresa
        _lancamento.CodigoFilial = Variaveis.Codigo_Filial
        _lancamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)

        _lancamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' The validation service is created for the order origin using the shared repository
        ' instance.
        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.Pedido, _lancamento)

        Dim _retornoValidacao As New RetornoValidacaoFormaPagamento With {
                .Lancamento = _lancamento,
                .OrigemPagamento = OrigemPagamento.Pedido,
                .CodigoUsuarioLogado = Variaveis.Codigo_Usuario,
                .Operacao = Enumeradores.OperacaoLancamento.Inclusao
        }

        Return _retornoValidacao

    End Function

    Private Sub btnEnderecoEntrega_Click(sender As Object, e As EventArgs) Handles btnEnderecoEntrega.Click
        Try
            Me.lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(txt_Cliente.Text)
            ' A Codigo_Pesquisado of zero or less leaves the delivery address code blank.
            Me.txtEnderecoEntrega.Text = If(Variaveis.Codigo_Pesquisado <= 0, "", Variaveis.Codigo_Pesquisado)
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' Without a client, typed address codes are not validated.
        If txt_Cliente.Text <> "" Then
            _funcoesGenericasEnderecoEntrega.ValidarEnderecoEntrega(Me.txtEnderecoEntrega, Me.lblEnderecoEntrega, txt_Cliente.Text)
        End If
    End Sub
    Private Function CalculaValorTotalItemValorMetragem() As Object
        ' Empty product or quantity text is sent as 0, and the computed total is written directly
        ' into ed_VlTotal.
        ed_VlTotal.Text = Funcoes.CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text), MetroQuadradoCalculado, If(txt_NrQuantidade.Text = "", 0, txt_NrQuantidade.Text), txt_VlUnitario.Text)
    End Function

    Private Sub InformacoesAgropecuariaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformacoesAgropecuariaToolStripMenuItem.Click
        Try
            ' An order that was never saved is saved first. If it still has no code afterwards,
            ' the agricultural form is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a saved order, the save prompt appears only when the user may alter records
                ' and the Edit button is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Variaveis.frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Pedidos_Dados_Agropecuarios, 4)
            ' After the agricultural data form closes, the order is reloaded by its code so the
            ' form shows the saved data.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

End Class
