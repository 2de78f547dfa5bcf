' Maintains the payment and discount side of the form that works on TBL_ORCAMENTOS_ITENS and
' TBL_ORCAMENTOS_SERVICOS. Item and service rows are repriced in place whenever the payment-form
' index applies, and each table is checksummed once its loop ends. Other methods build the
' payment-validation object, generate payments and installments through the billing services, and
' handle delivery-address lookup and visibility. They also drive the document-type search and
' enforce the configured discount ceiling. Several steps pass values through shared variables such
' as Codigo_Pesquisado and the service fields prefixed with an underscore.
#Region "Imports"

Imports ADODB
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros

#End Region

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Controles"
#End Region

#Region "Variaveis"

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Reprices every item row, then every service row, of the record whose code is in lbl_Cod.
    ''' Whatever values Calcula_Venda_Indice_FrPagto leaves in the local string variables are
    ''' written back to each row. Each row is committed by its own Update, so an exception partway
    ''' through leaves the earlier rows already saved.
    ''' </summary>
    Private Sub Atualizar_Venda_Indice_FrPagto(Codigo_Lancamento As String)
        Try
            Dim OSqlQuery As New ADODB.Recordset
            Dim OSqlQuery_D4 As New ADODB.Recordset

            ' Kept as strings so they can be handed to Calcula_Venda_Indice_FrPagto and then
            ' converted with CDbl. The arithmetic below relies on implicit late-bound conversion.
            Dim Comando_SQL As String = "", VlrUnitario As String = "", Quantidade As String = "", ValorDesconto As String = "", PercentualDescontoItem As String = "", Total_M2 As String = ""

            With OSqlQuery
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Val yields 0 for non-numeric text, so an empty label queries CD_ORCAMENTO = 0. A
                ' label of "12abc" gives 12.
                Comando_SQL = "SELECT * FROM dbo.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & CLng(Val(lbl_Cod.Text))
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, OSqlQuery, Comando_SQL)

                If .RecordCount > 0 Then
                    While Not .EOF
                        Quantidade = OSqlQuery.Fields("NR_QUANTIDADE").Value
                        ValorDesconto = OSqlQuery.Fields("VL_DESCONTO").Value
                        PercentualDescontoItem = OSqlQuery.Fields("PR_DESCONTO").Value
                        Total_M2 = OSqlQuery.Fields("VL_M2").Value
                        VlrUnitario = OSqlQuery.Fields("VL_UNITARIO").Value

                        ' Receives the unit price, quantity and both discount fields together with
                        ' the form's payment-index percentage and calculation method.
                        Calcula_Venda_Indice_FrPagto(Me, VlrUnitario,
                        _percentualIndiceFormaPagamento, _numeroMetodoCalculoIndiceFormaPagamento,
                        Quantidade, ValorDesconto,
                        PercentualDescontoItem)

                        OSqlQuery.Fields("VL_DESCONTO").Value = CDbl(ValorDesconto)
                        OSqlQuery.Fields("PR_DESCONTO").Value = CDbl(PercentualDescontoItem)
                        OSqlQuery.Fields("VL_UNITARIO").Value = CDbl(VlrUnitario)

                        ' Area-based items multiply by VL_M2. For example, quantity 2, VL_M2 1.5
                        ' and unit 10 give 30; with VL_M2 at 0 the total is 2 × 10 = 20.
                        If Total_M2 > 0 Then
                            OSqlQuery.Fields("VL_TOTAL").Value = Quantidade * Total_M2 * VlrUnitario
                        Else
                            OSqlQuery.Fields("VL_TOTAL").Value = Quantidade * VlrUnitario
                        End If

                        ' The row is saved before Atualiza_Registro_D4 runs for its CD_ITEM. The
                        ' last two arguments tell whether lbl_Cod holds a number, as a Boolean and
                        ' as 1 or 0.
                        .Update()
                        Atualiza_Registro_D4(lbl_Cod.Text, OSqlQuery.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", IsNumeric(lbl_Cod.Text), If(IsNumeric(lbl_Cod.Text), 1, 0))
                        .MoveNext()
                    End While
                End If
                .Close()
                OSqlQuery = Nothing
            End With
            ' Runs once after the whole item loop, with its filter built from txt_Codigo rather
            ' than lbl_Cod.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", CLng(Val(txt_Codigo.Text))), "TBL_ORCAMENTOS_ITENS")

            ' Services use the same reprocessing, but only VL_UNITARIO is read back from the
            ' calculation. Their total is quantity × unit price, with no area factor.
            With OSqlQuery_D4
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Comando_SQL = "SELECT * FROM dbo.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & CLng(Val(lbl_Cod.Text))
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, OSqlQuery_D4, Comando_SQL)

                If .RecordCount > 0 Then
                    While Not .EOF
                        VlrUnitario = .Fields("VL_UNITARIO").Value
                        Quantidade = .Fields("NR_QUANTIDADE").Value

                        Calcula_Venda_Indice_FrPagto(Me, VlrUnitario, _percentualIndiceFormaPagamento,
                        _numeroMetodoCalculoIndiceFormaPagamento, Quantidade, ValorDesconto,
                        PercentualDescontoItem)

                        .Fields("VL_UNITARIO").Value = CDbl(VlrUnitario)

                        .Fields("VL_TOTAL").Value = Quantidade * VlrUnitario
                        .Update()

                        Atualiza_Registro_D4(lbl_Cod.Text, OSqlQuery_D4.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", IsNumeric(lbl_Cod.Text), If(IsNumeric(lbl_Cod.Text), 1, 0))

                        .MoveNext()
                    End While
                End If
                .Close()
                OSqlQuery = Nothing
            End With
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", CLng(Val(txt_Codigo.Text))), "TBL_ORCAMENTOS_SERVICOS")
        Catch ex As Exception
            ' Reports the message with the method name and stops. Rows already updated stay
            ' committed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form fields into a new entity and stores a validation service for it in
    ''' _lancamentoValidacoes as a side effect. The entity is then returned wrapped as an inclusion
    ''' by the logged-in user.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento

        Dim orcamento = New Mivorio.Empresarial.Entities.Faturamento.Orcamento.Orcamento

        ' Non-numeric or non-positive text becomes 0, so "-5" is stored as 0. The same rule
        ' applies to the value discount below.
        orcamento.PercentualDesconto =
           If(IsNumeric(txt_PrDesconto.Text) AndAlso txt_PrDesconto.Text > 0, CDbl(txt_PrDesconto.Text), 0)

        orcamento.ValorDesconto =
           If(IsNumeric(txt_VlDesconto.Text) AndAlso txt_VlDesconto.Text > 0, CDbl(txt_VlDesconto.Text), 0)

        ' A non-numeric client code becomes 0.
        orcamento.CodigoEntidade =
           If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0)

        orcamento.ValorMateriais = ed_VlProdutos.Text
        orcamento.ValorServicos = ed_VlServicos.Text
        orcamento.CodigoEmpresa = Codigo_Empresa
        orcamento.CodigoFilial = Codigo_Filial
        orcamento.CodigoStatusSituacao = Funcoes.ToInteger(txt_Status_Situacao.Text, 0)
        ' There is no Try in this function, so empty or non-numeric payment-form text makes
        ' Convert.ToInt32 throw to the caller.
        orcamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        orcamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, orcamento)

        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento With {
           .Lancamento = orcamento,
           .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
           .CodigoUsuarioLogado = Codigo_Usuario,
           .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
        }
    End Function

    ''' <summary>
    ''' Creates a receivable payment service for the current code, then generates the payment and
    ''' afterwards its installments, in that order.
    ''' </summary>
    Private Sub GerarPagamentoAutomaticamente()
        Try

            ' CInt on non-numeric code text throws here and is handled by the general catch.
            _lancamentoServico = New PagamentoLancamentoServico(
                Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
                Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                CInt(txt_Codigo.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente()
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As Mivorio.Empresarial.Entities.Excecoes.ValorMinimoPermitidoParcelaExcecao

            ' The minimum-installment case is caught before the general one. The record is
            ' reloaded and any payments already generated for it are removed before the error is
            ' reported.
            Dim romaneio = _buscaOrcamentoServico.ObterOrcamento(CInt(txt_Codigo.Text))

            If romaneio IsNot Nothing Then
                _faturamentoConfiguracao.RemoverPagamentos(
                    Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
                    romaneio.Codigo)
            End If

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' After the lookup call returns, the chosen address code is read from the shared
    ''' Codigo_Pesquisado.
    ''' </summary>
    Private Sub btnEnderecoEntrega_Click(sender As Object, e As System.EventArgs) Handles btnEnderecoEntrega.Click
        Try
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(txt_Cliente.Text)
            txtEnderecoEntrega.Text = Variaveis.Codigo_Pesquisado
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)
            Exit Sub
        End Try
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' Integer.TryParse fails on empty or non-numeric text, which then takes the Else branch.
        Dim codigoEnderecoEntrega As Integer
        ' Only positive codes are looked up; zero or negative values fall to the Else branch.
        If Integer.TryParse(txtEnderecoEntrega.Text, codigoEnderecoEntrega) AndAlso codigoEnderecoEntrega > 0 Then

            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(
                                            txtEnderecoEntrega.Text,
                                            txt_Cliente.Text)

            ' An empty description means the code was not found for this client. The code is
            ' cleared and an error is shown, but e.Cancel is not set, so focus may still leave the
            ' field.
            If lblEnderecoEntrega.Text = "" Then
                txtEnderecoEntrega.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega, "Código de Endereço de Entrega Inexistente")
                Exit Sub
            End If

        Else
            lblEnderecoEntrega.Text = ""
            ' Provider_Erro is called without a message in this branch.
            Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega)
        End If
    End Sub
    Private Sub ExibirEnderecoEntrega()
        ' AndAlso skips the repository call when no client is entered. The controls show only when
        ' the client has at least one delivery address.
        Dim exibirEndereco = txt_Cliente.Text <> "" AndAlso _entidadeRepositorio.ObterEnderecoEntrega(txt_Cliente.Text).Count > 0

        txtEnderecoEntrega.Visible = exibirEndereco
        btnEnderecoEntrega.Visible = exibirEndereco
        lblEnderecoEntrega.Visible = exibirEndereco
        pnlEnderecoEntrega.Visible = exibirEndereco

        pnlEnderecoEntrega.Enabled = exibirEndereco
    End Sub
    ''' <summary>
    ''' Resets Codigo_Pesquisado to 0 and records this form's name before opening the modal search.
    ''' ShowDialog blocks until that search closes.
    ''' </summary>
    Private Sub ChamarTelaPesquisaTipoDocumento()
        Variaveis.frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa
        With parametrosPesquisa
            .tituloFormulario = "Pesquisa de Tipo de Pedido"
            .AdicionarColunaGrid("Codigo", "CD_TIPO_PEDIDO", False, 70)
            .AdicionarColunaGrid("Descrição", "DS_TIPO_PEDIDO", False, 200, True)
            .tabelaPesquisa = "TBL_TIPO_PEDIDO"
            .sqlPesquisa = "SELECT CD_TIPO_PEDIDO,DS_TIPO_PEDIDO FROM TBL_TIPO_PEDIDO"
        End With

        Dim formularioPesquisaGenerica As New frmPesquisaPadraoPraticagem(parametrosPesquisa) With {
            .WindowState = FormWindowState.Normal,
            .Size = New System.Drawing.Size(356, 317),
            .StartPosition = FormStartPosition.CenterScreen,
            .pesquisarAutomatico = True
        }
        formularioPesquisaGenerica.ShowDialog()
    End Sub
    ''' <summary>
    ''' Returns -1 when the order configuration does not require a type. Otherwise it returns
    ''' whatever Codigo_Pesquisado holds after the search closes, which starts at 0.
    ''' </summary>
    Private Function ValidarTipoDocumento() As Integer
        If _repositorioFaturamento.ObterConfiguracoesPedido(Codigo_Empresa, Codigo_Filial).ObrigatorioInformarTipoPedido Then
            ChamarTelaPesquisaTipoDocumento()
            Return Codigo_Pesquisado
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Caches the percentage as the field gains focus. The cached value is 0 unless the text is a
    ''' positive number.
    ''' </summary>
    Private Sub txt_PrDesconto_Enter(sender As Object, e As EventArgs) Handles txt_PrDesconto.Enter
        percentualDesconto = 0
        If IsNumeric(txt_PrDesconto.Text) AndAlso CDec(txt_PrDesconto.Text) > 0 Then percentualDesconto = CDec(txt_PrDesconto.Text)
    End Sub

    ''' <summary>
    ''' Rejects a value discount above the base chosen by NR_METODO_DESCONTO_RATEADO: 1 uses
    ''' products, 2 uses services, and anything else, including NULL read as 0, uses their sum. For
    ''' example, products 100, services 50 and method 1 give a limit of 100, so a discount of 120 is
    ''' refused.
    ''' </summary>
    Private Sub ValidarValorDescontoPermitido(valorProdutos As Decimal, valorServicos As Decimal)
        Try
            Dim nrMetodoDescontoRateado = Funcoes.retornarValorConsulta(Of Integer)(
                String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}",
                              Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0, False)

            Dim percentualPermitido = CDbl(valorProdutos) + CDbl(valorServicos)

            If nrMetodoDescontoRateado = 1 Then percentualPermitido = CDbl(valorProdutos)
            If nrMetodoDescontoRateado = 2 Then percentualPermitido = CDbl(valorServicos)


            ' CDbl throws on empty discount text; that error reaches the catch below.
            If CDbl(txt_VlDesconto.Text) > percentualPermitido And CDbl(txt_VlDesconto.Text) > 0 Then
                MsgBox("NÃO SERÁ POSSÍVEL APLICAR ESTE DESCONTO!" & vbCrLf &
                       "O valor excede a base permitida pela configuração (Produtos/Serviços)." & vbCrLf &
                       "Valor Máximo Permitido: " & Format(percentualPermitido, "Standard"),
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Both discount fields are reset, and focus returns to the value field for
                ' re-entry.
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)
            Exit Sub
        End Try
    End Sub
#End Region

End Class
