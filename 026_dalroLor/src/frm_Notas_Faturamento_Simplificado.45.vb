' Handles part of a simplified sales-invoice form: actions that send, reprocess, deliver and
' cancel a sale in the TalroLix integration, quantity and lot validation for items, the traveller
' quota display, quick returns, and the public-entity operation type and delivery-date checks.
' Most handlers read the form's text boxes directly and share form-level state such as
' _statusLancamento, _statusNfe, CodigoPesquisado, frm_Nome and GravacaoAutomaticaLote with the
' rest of the class. Lot validation can replace a typed item with several automatically recorded
' items, one per lot, by refilling the item fields and calling GravarItem for each. Errors are
' shown next to fields through the main form's ErrorProvider, and caught exceptions are reported
' through Trata_Erros.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Entities.Entidades
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports System.Reflection
Imports cCTe_CEL.TIPOS
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico.Estoque
Imports ADODB
Imports Mivorio.Empresarial.Entities.Loja
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports nMivorio.Utils.Extensions
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix.Dto
Imports Mivorio.Empresarial.Entities.Compartilhado
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports TiposNfse = Mivorio.Empresarial.Entities.Compartilhado.Enums.TipoNfse
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits Form

    ''' <summary>
    ''' Reprocesses a sale in three stages: send it if it was never transmitted, deliver it if it
    ''' was transmitted but is still undelivered, and otherwise offer to save an open edit. Each
    ''' stage that finishes its work leaves the handler.
    ''' </summary>
    Private Sub btnReprocessarVendaTalroLix_Click(sender As Object, e As EventArgs) Handles btnReprocessarVendaTalroLix.Click
        Dim vendaTalroLixTransmitida As Boolean = VerificarNotaProcessada(False)
        Dim integracaoTalroLix As Boolean = VerificarIntegracaoTalroLix()
        ' HasValue is true only when the query gives a non-null sale date for this entry's row
        ' whose delivery date is still empty, so the name means "pending delivery". Val turns a
        ' blank code into 0, which keeps CLng from failing.
        Dim vendaTalroLixEntregue As Boolean = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Date?)($"SELECT DT_VENDA FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = {CLng(Val(lbl_Cod.Text))} AND DT_ENTREGA IS NULL").HasValue

        If Not vendaTalroLixTransmitida Then
            If integracaoTalroLix AndAlso IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text) Then
                Dim vendaProcessada = ProcessarVendaTalroLix()

                ' When sending fails, the handler stops here so the entry is not delivered or
                ' saved.
                If Not vendaProcessada Then
                    MsgBox("Venda não (re)processada!", vbCritical, "Mivorio Empresarial")
                    Exit Sub
                End If
            End If
        End If

        If vendaTalroLixTransmitida AndAlso integracaoTalroLix AndAlso IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text) Then
            ' A transmitted sale that is still undelivered gets delivered and then saved without a
            ' prompt.
            If vendaTalroLixEntregue Then
                EntregarVendaViajanteTalroLix()
                Gravar(0, False)
                Exit Sub
            End If
        End If

        Try
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' A disabled Edit button means the form is already in edit mode, so the question
                ' is about saving the pending changes.
                If Not btn_Editar.Enabled Then
                    '=================================================================================================
                    'se estiver editando
                    '=================================================================================================
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0, False)
                    End If
                    '=================================================================================================
                ElseIf vendaTalroLixTransmitida AndAlso Not vendaTalroLixEntregue Then
                    MsgBox("Venda já transmitida e entregue", vbExclamation, "TalroLix - Reprocessamento de venda")
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the accounting-entries lookup for the current entry. frm_Nome is set first so the
    ''' lookup knows which form opened it.
    ''' </summary>
    Private Sub btn_Integracao_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Integracao_Contabil.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name

            Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Sends the sale only once. It needs the integration enabled, numeric entry and customer
    ''' codes, a status beyond pre-sale and a filled invoice number. The result of
    ''' ProcessarVendaTalroLix is not checked here.
    ''' </summary>
    Private Sub btnEnviarNotaTalroLixHomologacao_Click(sender As Object, e As EventArgs) Handles btnEnviarNotaTalroLixHomologacao.Click
        Dim vendaTalroLixTransmitida As Boolean = VerificarNotaProcessada(False)

        If vendaTalroLixTransmitida Then
            MsgBox("Nota já transmitida", vbExclamation, "TalroLix - Processamento de venda")
            Exit Sub
        End If

        Dim integracaoTalroLix As Boolean = VerificarIntegracaoTalroLix()

        If integracaoTalroLix AndAlso IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text) AndAlso _statusLancamento > EStatusLancamento.PreVenda AndAlso ed_NFE.Text.Trim <> "" Then
            ProcessarVendaTalroLix()
        End If

    End Sub

    ''' <summary>
    ''' Blocks cancellation only when the entry code is numeric and the sale was never transmitted.
    ''' In every other case CancelarVendaTalroLix runs.
    ''' </summary>
    Private Sub btnCancelarNotaTalroLix_Click(sender As Object, e As EventArgs) Handles btnCancelarNotaTalroLix.Click
        Dim vendaTalroLixTransmitida As Boolean = VerificarNotaProcessada(False)

        If Not vendaTalroLixTransmitida AndAlso IsNumeric(lbl_Cod.Text) Then
            MsgBox("Venda não transmitida ainda", vbExclamation, "TalroLix - Entrega da venda")
            Exit Sub
        End If

        CancelarVendaTalroLix()
    End Sub

    Private Sub btnCadastroCliente_Click(sender As Object, e As EventArgs) Handles btnCadastroCliente.Click
        AbrirTelaCadastroCliente()
    End Sub

    ''' <summary>
    ''' Pre-fills the quick customer form with the typed document number, unformatted and then
    ''' reformatted. After the dialog closes, the customer code it produced replaces the typed value
    ''' and goes through normal customer validation.
    ''' </summary>
    Private Sub AbrirTelaCadastroCliente()
        Dim formCliente As New FrmClientesRapido()

        formCliente.CpfCnpj = RetornaCpfCnpjFormatado(frm_Notas_Faturamento, UtilitarioTexto.RemoverFormatacaoCnpjCpf(txt_Cliente.Text))
        formCliente.ShowDialog()
        txt_Cliente.Text = formCliente.txtCodigo.Text
        formCliente.Dispose()
        ValidarCliente()
        txt_FrPagto.Focus()
    End Sub

    ''' <summary>
    ''' Clears the field error for a numeric quantity before recalculating, so the packaging check
    ''' below can still flag it again.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        If IsNumeric(txt_NrQuantidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
        End If
        Call ValidandoQuantidade()

        If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then
            Dim embalagemProduto As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT NR_EMBALAGEM_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {CLng(Val(txt_Produto.Text))}")

            ' Example: packaging of 12 and quantity 30 is not a multiple, so a multiple is
            ' suggested and the field is flagged. A packaging of 0 skips the check.
            If embalagemProduto > 0 AndAlso IsNumeric(txt_NrQuantidade.Text) AndAlso Not QuantidadeEhMultiploDaEmbalagem(embalagemProduto, CDbl(txt_NrQuantidade.Text)) Then
                SugerirQuantidadeMultiplas(embalagemProduto, CDbl(txt_NrQuantidade.Text))

                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        End If
    End Sub

    ''' <summary>
    ''' Recalculates the item total first. With no entry code the quantity is cleared. With no
    ''' product the focus goes back to the product field. Otherwise a quantity discount is applied,
    ''' and only when that feature is on and the product is not on promotion.
    ''' </summary>
    Private Sub ValidandoQuantidade()
        Call CalculaValorTotalItemValorMetragem()

        If txt_Codigo.Text = "" Then
            txt_NrQuantidade.Text = ""
            Formata_Campos()
        ElseIf txt_Produto.Text = "" Then
            txt_Produto.Focus()
        Else
            If X_Utiliza_Desconto_Quantidade Then
                If Not X_Produto_Promocao Then
                    Call Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto, txt_PrDesconto, X_Desconto_Quantidade)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A missing quota zeroes both displays. Otherwise the volume comes from a separate repository
    ''' lookup keyed by the entry code, and Integer.Parse throws if txt_Codigo is not numeric.
    ''' </summary>
    Private Sub AtualizaCamposCota(cotaViajante As CotaViajante)
        If cotaViajante IsNot Nothing Then
            SaldoCota = cotaViajante.SaldoCota
            VolumeSaldoCota = _materialRepositorio.ObterCotaViajanteNota(Integer.Parse(txt_Codigo.Text)).Quantidade
        Else
            SaldoCota = 0
            VolumeSaldoCota = 0
        End If
    End Sub

    Private Sub HabilitarDesabilitarCamposCota(habilitar As Boolean)
        If habilitar Then
            txtSaldoCota.Show()
            txtVolumeSaldoCota.Show()
        Else
            txtSaldoCota.Hide()
            txtVolumeSaldoCota.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The quota fields are visible only when the TalroLix integration is in use, and only then is
    ''' the quota consulted.
    ''' </summary>
    Private Sub CarregaDadosConsultaCotaViajante(ByVal codigoLancamento As Integer)
        Try
            If _utilizaTalroLix Then
                HabilitarDesabilitarCamposCota(True)

                Dim cotaVendedor As CotaViajante = _integracaoTalroLix.ConsultarCotaViajante(codigoLancamento)

                AtualizaCamposCota(cotaVendedor)
            Else
                HabilitarDesabilitarCamposCota(False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Quick returns apply only to released entries.
    ''' </summary>
    Private Sub btnDevolucaoRapida_Click(sender As Object, e As EventArgs) Handles btnDevolucaoRapida.Click
        If _statusLancamento = EStatusLancamento.Liberado Then
            Dim codigoLancamentoDevolucao = _faturamentoRepositorio.BuscarCodigoNotaImportada(CInt(txt_Codigo.Text))

            ' The code is tested as a Boolean, so any nonzero result means a return entry already
            ' exists for this sale.
            If codigoLancamentoDevolucao Then
                Dim frmMsg As New System.Text.StringBuilder

                frmMsg.Append($"Já Existe um Lançamento de Devolução!{vbCrLf}")
                frmMsg.Append($"Lançamento Nr.: {codigoLancamentoDevolucao}.{vbCrLf}")

                MessageBox.Show(frmMsg.ToString, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Exit Sub
            Else
                ' The suffixed frm_Nome and CodigoPesquisado tell the other-notes form to open in
                ' quick-return mode for this entry.
                frm_Nome = $"{Name}_DevolucaoRapida"
                CodigoPesquisado = txt_Codigo.Text
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Visibility follows _statusLancamento and not the text itself, so the status field must be
    ''' set before ed_Status changes for the button to be right.
    ''' </summary>
    Private Sub ed_Status_TextChanged(sender As Object, e As EventArgs) Handles ed_Status.TextChanged
        ToolStripSeparator8.Visible = _statusLancamento = EStatusLancamento.Liberado
        btnDevolucaoRapida.Visible = _statusLancamento = EStatusLancamento.Liberado
    End Sub

    Private Sub btnConferirProdutos_Click(sender As Object, e As EventArgs) Handles btnConferirProdutos.Click
        ConferirProdutos()
    End Sub

    ''' <summary>
    ''' The entry code is handed over through the shared CodigoPesquisado before the checking form
    ''' opens. Focus returns to the product field only when that form exists.
    ''' </summary>
    Private Sub ConferirProdutos()
        If IsNumeric(txt_Codigo.Text) Then

            CodigoPesquisado = txt_Codigo.Text
            CentraMDIFilho(frm_Principal, frmConferenciaProdutosNotaFiscal, 1)

            If _frmConferenciaProdutosNotaFiscal IsNot Nothing Then
                txt_Produto.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entry point for other forms to start a sale with one product. Cancelar then Alterar resets
    ''' the form and puts it into edit mode. The quantity is set before the product so that product
    ''' validation sees it. The Validating handlers are called directly with fresh event args, so
    ''' any Cancel they set is ignored.
    ''' </summary>
    Friend Sub CarregarDados(codigoProduto As Integer, quantidadeProduto As Decimal)
        Cancelar()
        Alterar()

        _camposSeremValidados = True

        Me.txt_Vendedor.Text = BuscarCodigoVendedor()
        Me.txt_Vendedor_Validating(New Object(), New System.ComponentModel.CancelEventArgs())

        Me.txt_NrQuantidade.Text = quantidadeProduto

        Me.txt_Produto.Text = codigoProduto
        Me.txt_Produto.Focus()
        Me.txt_Produto_Validating(New Object(), New System.ComponentModel.CancelEventArgs())
    End Sub

    ''' <summary>
    ''' Remembers the customer code from before editing, but only when it is numeric.
    ''' </summary>
    Private Sub txt_Cliente_Enter(sender As Object, e As EventArgs) Handles txt_Cliente.Enter
        If IsNumeric(txt_Cliente.Text) Then
            codigoClienteAnterior = txt_Cliente.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns True at once when lot control is off. Blank fields default to "0" so the numeric
    ''' conversions below do not fail.
    ''' </summary>
    Private Function ValidarLote(ByVal gravacaoAutomaticaLote As Boolean) As Boolean
        If Not UsaControleLotes Then Return True

        Dim codigoLote = If(String.IsNullOrEmpty(Me.txt_Lote.Text), "0", Me.txt_Lote.Text)
        Dim codigoProduto = If(String.IsNullOrEmpty(Me.txt_Produto.Text), "0", Me.txt_Produto.Text)
        Dim quantidade = If(String.IsNullOrEmpty(Me.txt_NrQuantidade.Text), "0", Me.txt_NrQuantidade.Text)
        Dim serie = If(String.IsNullOrEmpty(frm_Orcamentos.txt_Vendedor.Text), "3", frm_Orcamentos.txt_Vendedor.Text)
        Dim codigoAlmoxarifado = If(String.IsNullOrEmpty(Me.txt_Almoxarifado.Text), "0", Me.txt_Almoxarifado.Text)

        ValidarEstoqueAlmoxarifadoLote(CInt(codigoProduto), codigoAlmoxarifado, codigoLote, CDec(quantidade), validaQuantidadeVendasAbertas)

        Return ValidarInclusaoPorLote(gravacaoAutomaticaLote, codigoLote, codigoProduto, quantidade)
    End Function

    ''' <summary>
    ''' Returns False when the typed item must not be recorded as it is, either because it was split
    ''' across lots or because stock is short.
    ''' </summary>
    Private Function ValidarInclusaoPorLote(inclusaoAutomaticaLote As Boolean, codigoLote As Integer, codigoProduto As Integer, quantidadeSolicitada As Decimal) As Boolean
        ' Items created by lot distribution were already checked, so they pass straight through.
        If inclusaoAutomaticaLote Then Return inclusaoAutomaticaLote

        Dim estoque = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)
        Dim natureza As Cme = If(_materialRepositorio.ObterNatureza(Busca_Natureza()), New Cme())

        ' No stock combined with a nature that does not move stock means there is nothing to
        ' check.
        If estoque = 0 AndAlso Not natureza.Estoque Then Return True

        ' Quantities reserved by open sales are taken out of the available stock. A non-numeric
        ' warehouse is passed as 0.
        If validaQuantidadeVendasAbertas Then
            Dim reservaVendaAberta As Decimal = 0

            If IsNumeric(txt_Almoxarifado.Text) Then
                reservaVendaAberta = _loteServico.ObterEstoqueUtilizadoEmVendas(codigoProduto, codigoLote, CInt(txt_Almoxarifado.Text))
            Else
                reservaVendaAberta = _loteServico.ObterEstoqueUtilizadoEmVendas(codigoProduto, codigoLote, 0)
            End If

            estoque -= reservaVendaAberta
        End If

        ' Example: stock 10, reserved 4, requested 8 leaves 6 available, so the lot cannot cover
        ' the request.
        If quantidadeSolicitada > estoque Then
            Dim lotesValidosConsumo As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote) = _loteServico.ObterLotesValidosConsumoDistribuidos(
                codigoLote,
                codigoProduto,
                quantidadeSolicitada,
                validaQuantidadeVendasAbertas)

            ' When other valid lots can cover the quantity, each share is recorded as its own
            ' item. False is returned so the caller does not also record the original item.
            If lotesValidosConsumo.Count > 0 Then
                IncluirItensDistribuidamenteLote(lotesValidosConsumo)
                Return False
            End If

            ' When the user accepts adding the item without stock, it is allowed.
            If _loteServico.MensagemInclusaoSemEstoque(False, codigoProduto, estoque, quantidadeSolicitada, natureza.Codigo) Then Return True

            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Quantidade em lote indisponível!", ErrorIconAlignment.MiddleLeft)

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The unit price is read once, so every lot share uses the price typed for the original item.
    ''' GravacaoAutomaticaLote is raised only for the duration of the loop.
    ''' </summary>
    Private Sub IncluirItensDistribuidamenteLote(lotesValidosConsumo As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote))
        Dim valorUnitario As String = txt_VlUnitario.Text

        GravacaoAutomaticaLote = True

        For Each lote As Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote In lotesValidosConsumo
            GravarItemLoteAutomaticamente(lote, CDec(valorUnitario))
        Next

        GravacaoAutomaticaLote = False
    End Sub

    ''' <summary>
    ''' Fills the item fields from the lot and records it. Example: price 10, lot quantity 3 and 5%
    ''' discount give a discount of 1.5 and a total of 30, with the total kept before the discount.
    ''' txt_PrDesconto must be numeric for CDbl to succeed.
    ''' </summary>
    Private Sub GravarItemLoteAutomaticamente(lote As Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote, valorUnitario As Decimal)
        Dim material = _materialRepositorio.BuscarMaterial(lote.CodigoMaterial)

        txt_Lote.Text = lote.CodigoLote
        txt_Produto.Text = lote.CodigoMaterial
        lblMaterial.Text = material.Descricao
        txt_NrQuantidade.Text = lote.NumeroEstoque
        txt_Lote.Text = lote.CodigoLote
        txt_VlUnitario.Text = valorUnitario
        txt_VlDesconto_Item.Text = (valorUnitario * lote.NumeroEstoque) * (CDbl(txt_PrDesconto.Text) / 100)
        ed_VlTotal_Item.Text = (valorUnitario * lote.NumeroEstoque)

        ' The lot is validated before GravarItem so that the lot-dependent fields are filled when
        ' the item is recorded.
        txt_Lote_Validating(Nothing, New CancelEventArgs)
        GravarItem(0, True)
    End Sub

    ''' <summary>
    ''' Runs only for a numeric quantity. A blank product or blank unit price is passed as 0 to the
    ''' area-based total.
    ''' </summary>
    Private Function CalculaValorTotalItemValorMetragem()
        If IsNumeric(txt_NrQuantidade.Text) Then
            ed_VlTotal_Item.Text = CalcularValorTotalMetragem(
                    If(txt_Produto.Text = "", 0, txt_Produto.Text),
                    MetroQuadradoCalculado, CDec(txt_NrQuantidade.Text), CDec(If(String.IsNullOrWhiteSpace(txt_VlUnitario.Text), 0, txt_VlUnitario.Text))) ' Calculo o Valor Total do Item baseado em M²
        End If
    End Function

    ''' <summary>
    ''' True only when the customer code is numeric and the entity is marked as public. When an
    ''' exception is logged, the function ends without Return and so yields False.
    ''' </summary>
    Private Function VerificaConfiguracaoEntidadePublica() As Boolean
        Try
            If String.IsNullOrWhiteSpace(txt_Cliente.Text) OrElse Not IsNumeric(Me.txt_Cliente.Text) Then
                Return False
            End If
            Dim codigoEntidade As Integer = CInt(Me.txt_Cliente.Text)
            Dim entidade = _entidadeRepositorio.ObterEntidade(codigoEntidade)
            If entidade IsNot Nothing AndAlso entidade.EntidadePublica = TipoEntidadePublica.Sim Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Lists the four operation-type codes also used by CarregarTipoOperacaoEntePublico. The two
    ''' lists must stay in step.
    ''' </summary>
    Private Sub btnTipoOperacao_Click(sender As Object, e As EventArgs) Handles btnTipoOperacao.Click
        MsgBox(
            "1 - Fornecimento com pagamento posterior" & vbCrLf & "2 - Recebimento do pagamento com fornecimento já realizado" & vbCrLf &
            "3 - Fornecimento com pagamento já realizado" & vbCrLf & "4 - Recebimento do pagamento com fornecimento posterior",
                MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    Private Sub txtTipoOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoOperacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtTipoOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoOperacao.KeyDown
        Try
            ' The configured search key shows the list of codes.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnTipoOperacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checked only for public-entity customers: an unknown code flags the field but does not
    ''' cancel the focus move. For other customers the error and label are cleared.
    ''' </summary>
    Private Sub txtTipoOperacao_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoOperacao.Validating
        If txtTipoOperacao.Enabled Then
            If VerificaConfiguracaoEntidadePublica() Then
                CarregarTipoOperacaoEntePublico()
                If String.IsNullOrEmpty(lblTipoOperacao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código inválido!", ErrorIconAlignment.MiddleLeft)
                    Return
                End If
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
                lblTipoOperacao.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the exact texts "1" to "4" match. Any other text hides the label and clears it, which
    ''' the caller reads as invalid.
    ''' </summary>
    Private Sub CarregarTipoOperacaoEntePublico()
        Dim tipos As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
            {"1", "Fornecimento com pagamento posterior"},
            {"2", "Recebimento do pagamento com fornecimento já realizado"},
            {"3", "Fornecimento com pagamento já realizado"},
            {"4", "Recebimento do pagamento com fornecimento posterior"}
        }

        If tipos.ContainsKey(txtTipoOperacao.Text) Then
            lblTipoOperacao.Visible = True
            lblTipoOperacao.Text = tipos.Item(txtTipoOperacao.Text).ToUpper()
        Else
            lblTipoOperacao.Visible = False
            lblTipoOperacao.Text = ""
        End If
    End Sub

    Private Sub txtDtPrevisaoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtPrevisaoEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty dates are accepted. A bad format cancels leaving the field. A date before the server
    ''' date is rejected unless retroactive entry is allowed, and it leaves early so that only one
    ''' message shows. A date before the issue date is also flagged. txt_DtEmissao must hold a valid
    ''' date, or CDate throws into the handler's Catch.
    ''' </summary>
    Private Sub txtDtPrevisaoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtDtPrevisaoEntrega.Validating
        Try
            Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "", ErrorIconAlignment.MiddleLeft)

            If Not Trim(txtDtPrevisaoEntrega.Text) = "" Then
                If Not Format_Data(txtDtPrevisaoEntrega, txtDtPrevisaoEntrega.Text) Then
                    e.Cancel = True
                Else
                    If X_Digitacao_Retroativa = False Then
                        If CDate(txtDtPrevisaoEntrega.Text) < Busca_DataHora_Servidor(1) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data Atual.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If

                    If CDate(txtDtPrevisaoEntrega.Text) < CDate(txt_DtEmissao.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The user's permission is read again on each call. The discount fields are only ever disabled
    ''' here, never enabled.
    ''' </summary>
    Private Sub ValidarCamposDescontoUsuario()
        'Libera o foco dos campos de percentual e valor de desconto do item
        X_Permite_Desconto_Item = _usuarioRepositorio.ObterUsuario(Variaveis.Codigo_Usuario).PermitirDescontoItem

        If Not X_Permite_Desconto_Item Then
            txt_PrDesconto.Enabled = False
            txt_VlDesconto_Item.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The integer is converted through ToEnum with NaoEnviada as the fallback. The display text is
    ''' "code - description", and an empty string appears when the result is Nothing.
    ''' </summary>
    Private Sub AtualizarStatusNfe(ByVal valorStatusNfe As Integer, ByVal descricaoStatusNfe As String)
        Dim statusNfeSelecionado As EStatusNfe? = valorStatusNfe.ToEnum(EStatusNfe.NaoEnviada)
        _statusNfe = statusNfeSelecionado
        ed_Status_NFE.Text = If(statusNfeSelecionado,
            $"{CInt(statusNfeSelecionado)} - {descricaoStatusNfe}", "")
    End Sub

    ''' <summary>
    ''' Appends the cancellation protocol date to the text set by AtualizarStatusNfe, so it must run
    ''' after that method. It does nothing when the date is blank or the invoice was never sent.
    ''' </summary>
    Private Sub AtualizarDescricaoStatusNfeDataCancelamento(ByVal dataProtocoloNfeCancelamento As String)
        If Not String.IsNullOrWhiteSpace(dataProtocoloNfeCancelamento) AndAlso _statusNfe <> EStatusNfe.NaoEnviada Then
            ed_Status_NFE.Text &= " - " & dataProtocoloNfeCancelamento
        End If
    End Sub
End Class
