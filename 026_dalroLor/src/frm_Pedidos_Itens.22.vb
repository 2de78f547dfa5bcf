' Recalculates an order item's unit price after the user edits it, and supports the item form with
' tax, totals, payment, file import and lot checks. ValidarValorUnitario drives the price path in
' order: promotion check, automatic discount against a per-user or per-payment-method ceiling,
' minimum sale value, foreign-currency price, then line discount. Vl_Unitario_Anterior,
' X_Autorizou_Credito and CamposCalculoInterno are shared between these steps. The file-import
' methods feed CSV rows through the form's own fields and Gravar one at a time. Two lists and an
' index record progress, so an import stopped for a manual fix can resume.
Imports CrystalDecisions.CrystalReports.Engine
Imports EnvioEmail.BLL
Imports dalroLor.Contexto
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoApiPE.DTO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.DesbloqueioManual
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Habilitacao
Imports Mivorio.Empresarial.UI.Habilitacao.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Objetos"


#End Region

#Region "Métodos"

    ''' <summary>
    ''' Derives the discount from the drop against Vl_Unitario_Anterior: previous 50 and new 40 give
    ''' (50-40)/50*100 = 20%, and then 50*0.20 = 10 as the value. GerarDesconto calls this only when
    ''' the previous price is above zero, which keeps the division defined.
    ''' </summary>
    Private Sub AtribuirValoresDesconto()
        lbl_PrDesconto_Automatico.Text = CStr(((Vl_Unitario_Anterior - txt_VlUnitario.Text) / Vl_Unitario_Anterior) * 100)

        ' At a zero or negative price the value label is left as it was; only the percentage is
        ' rewritten.
        If CDbl(txt_VlUnitario.Text) > 0 Then
            lbl_VlDesconto_Automatico.Text = CStr(Vl_Unitario_Anterior * (CDbl(lbl_PrDesconto_Automatico.Text) / 100))
        End If
    End Sub

    ''' <summary>
    ''' Applies only to a product flagged as promotional whose price was lowered. Returning True
    ''' makes ValidarValorUnitario stop there, so the discount ceiling, minimum value, currency and
    ''' line-discount steps are skipped for promotions.
    ''' </summary>
    Private Function ExistePromocao() As Boolean
        Dim possuiPromocao As Boolean

        If X_Produto_Promocao _
        AndAlso CDbl(txt_VlUnitario.Text) < Vl_Unitario_Anterior Then
            ValidarPromocoes()

            AtribuirValoresDesconto()
            Formata_Campos()

            possuiPromocao = True
        End If

        Return possuiPromocao
    End Function

    ''' <summary>
    ''' A percentage equal to the ceiling passes. Above it, the user is warned and this form is
    ''' recorded in Variaveis.frm_Chamou as the caller. The authorization form is then opened, and
    ''' NaoAutorizouCredito reverts the price unless X_Autorizou_Credito came back True.
    ''' </summary>
    Private Sub ValidarDescontoAutorizado(valorDescontoAutomatico As Decimal, valorDescontoMaximo As Decimal)
        If valorDescontoAutomatico > valorDescontoMaximo Then
            MsgBox($"O Valor de Desconto Informado não Autorizado para a Usuário Atual.{Chr(13) & Chr(10)}" &
                    $"Percentual Máximo de Desconto Configurado: {valorDescontoMaximo}", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            NaoAutorizouCredito()
        End If
    End Sub

    ''' <summary>
    ''' Restores the price from before the edit and zeroes both automatic discount labels, so a
    ''' refused discount leaves no trace in the item.
    ''' </summary>
    Private Sub NaoAutorizouCredito()
        If Not X_Autorizou_Credito Then
            txt_VlUnitario.Text = Vl_Unitario_Anterior

            lbl_VlDesconto_Automatico.Text = 0
            lbl_PrDesconto_Automatico.Text = 0

            txt_VlUnitario.Focus()

            Formata_Campos()
        End If
    End Sub

    ''' <summary>
    ''' Chooses which discount ceiling applies and reports whether the price flow may continue.
    ''' </summary>
    Private Function ValidarConfiguracaoDesconto() As Boolean
        Dim possuiConfigDescAutorizado As Boolean

        Dim cdFormaPagamento As Long
        ' A non-numeric payment field leaves the code at 0, so the lookup then runs with
        ' CD_FORMA_PAGAMENTO = 0.
        Long.TryParse(frm_Pedidos.txt_FrPagto.Text, cdFormaPagamento)

        ' A missing or empty PR_MAXIMO_DESCONTO is converted to 0, which means no ceiling from the
        ' payment method.
        Dim percentualDesconto As Decimal = ToDecimal(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBLFINANCEIRO_FORMAS_PAGAMENTO", $"CD_FORMA_PAGAMENTO =   {cdFormaPagamento}", String.Empty, String.Empty), 0)

        ' Pr_Maximo_Desconto_Usuario is tested as a Boolean in the Or, so any nonzero user ceiling
        ' enters this block even when the payment method has none.
        If percentualDesconto > 0 Or Pr_Maximo_Desconto_Usuario Then
            ' The user's own ceiling takes precedence over the payment method's whenever it is
            ' positive.
            If Pr_Maximo_Desconto_Usuario > 0 Then
                ValidarDescontoAutorizado(ToDecimal(lbl_PrDesconto_Automatico.Text, 0), ToDecimal(Pr_Maximo_Desconto_Usuario, 0))
            Else
                ValidarDescontoAutorizado(ToDecimal(lbl_PrDesconto_Automatico.Text, 0), percentualDesconto)
            End If

            ' X_Autorizou_Credito is still False when the percentage was within the ceiling or
            ' when authorization was refused and the price reverted; both return True. An
            ' authorized excess returns False, as does the case with no ceiling at all.
            If Not X_Autorizou_Credito Then
                possuiConfigDescAutorizado = True
            End If
        End If

        Return possuiConfigDescAutorizado
    End Function

    ''' <summary>
    ''' Returns ValidarConfiguracaoDesconto's answer; a False result ends ValidarValorUnitario
    ''' before the minimum-value and currency steps.
    ''' </summary>
    Private Function GerarDesconto() As Boolean
        Dim possuiConfigDescAutorizado As Boolean

        If Vl_Unitario_Anterior > 0 Then
            AtribuirValoresDesconto()
        End If

        Formata_Campos()

        possuiConfigDescAutorizado = ValidarConfiguracaoDesconto()

        Return possuiConfigDescAutorizado
    End Function

    ''' <summary>
    ''' Runs only when the foreign-currency field already holds a positive value. It divides the
    ''' local price by the newest positive quote for the order's currency, for example 100 / 5 = 20.
    ''' </summary>
    Private Sub CalcularValorUnitarioMoeda()
        If CDbl(txt_VlUnitario_Moeda.Text) > 0 Then
            ' A non-numeric currency code on the order form counts as 0, which selects the branch
            ' that writes 1.
            Dim cdMoeda As Integer = IIf(Not IsNumeric(frm_Pedidos.txt_Moeda.Text), 0, frm_Pedidos.txt_Moeda.Text)

            If cdMoeda > 0 Then
                Dim vlCotacao As Decimal = Funcoes.retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {cdMoeda} ORDER BY DT_COTACAO DESC ", 1, False)

                txt_VlUnitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / vlCotacao
            Else
                txt_VlUnitario_Moeda.Text = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the line's percentage discount into a value over ed_VlTotal, for example 200 at 5%
    ''' gives 10. With a non-positive total, both the value and the percentage are cleared.
    ''' </summary>
    Private Sub CalcularValorDesconto()
        If CDbl(txt_PrDesconto.Text) > 0 Then
            If CDbl(ed_VlTotal.Text) > 0 Then
                txt_VlDesconto.Text = CStr(CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100))
            Else
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
            End If
        End If
    End Sub

    Private Sub ValidarValorUnitario()


        Formata_Campos()

        ' Cleared on every run so an authorization granted for an earlier price cannot carry over
        ' to this one.
        X_Autorizou_Credito = False

        Try
            If ExistePromocao() Then
                Exit Sub
            End If

            If X_Calcula_Desconto Then
                If Not GerarDesconto() Then
                    Exit Sub
                End If
            End If

            ' The price table code is copied from the order form only when it is numeric;
            ' otherwise the label keeps its value.
            If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) Then lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text

            Get_Valor_Minimo_Venda()

            ' Currency and line discount run last so they use the unit price as already adjusted
            ' by the discount steps above.
            CalcularValorUnitarioMoeda()
            CalcularValorDesconto()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until a CME code is entered. The FCP-ST value is computed for this order, item,
    ''' product, CME and client with the fixed origin value 3. ValorUnitarioSt then fills
    ''' lbl_valorUnitarioSt from the unit price, that value and the quantity, which is 0 when blank
    ''' or invalid.
    ''' </summary>
    Private Sub ObterTextoValorUnitarioSt()
        If Not String.IsNullOrWhiteSpace(txt_CME.Text) Then
            Const idOrigem As Integer = 3
            Dim vlFcpSt As Double = _fcpServico.CalcularFcpSt(ed_Pedido.Text, ed_Item.Text, txt_Produto.Text, txt_CME.Text, ed_Cliente.Text, CType(idOrigem, Fcp.Enum.OrigemLancamento)).ValorFcpSt

            Dim callObterTextoValorUnitarioSt As New ValorUnitarioSt(txt_ValorUnitarioSt, txt_VlUnitario, vlFcpSt)
            Dim qtd = ToDecimal(txt_NrQuantidade.Text, 0)
            callObterTextoValorUnitarioSt.callObterTextoValorUnitarioSt(lbl_valorUnitarioSt, qtd)
        End If

    End Sub

    ''' <summary>
    ''' Reads the stored ST unit value for this order and product through a delegate exposed by
    ''' ValorUnitarioSt.
    ''' </summary>
    Private Function ObterValorUnitarioSt(Optional cdProduto As Integer = 0) As Decimal
        Dim callObterValorUnitarioStPedido = New ValorUnitarioSt().callObterValorUnitarioStPedido

        Dim valorUnitarioStPedido As Decimal = callObterValorUnitarioStPedido.Invoke(ed_Pedido.Text, txt_Produto.Text)

        Return valorUnitarioStPedido
    End Function

    ''' <summary>
    ''' Builds the ST calculation input from five tax rates. Each rate takes the form field's value
    ''' when it differs from the rate saved in CamposCalculoInterno, otherwise the saved one. The
    ''' current unit price and IPI rate are added. ValidarValorUnitario is passed as a callback, so
    ''' an ST update can re-run the whole price chain.
    ''' </summary>
    Private Sub AtualizarValorUnitarioSt()
        If txt_CME.Text <> "" Then
            Dim camposCalculoSt As New CamposCalculoValorUnitarioSt
            camposCalculoSt.ed_PrMargem_ST = IIf(CamposCalculoInterno.aliquotaMargemStGradeTributaria <> ToDecimal(ed_PrMargem_ST.Text, 0), ToDecimal(ed_PrMargem_ST.Text, 0), CamposCalculoInterno.aliquotaMargemStGradeTributaria)
            camposCalculoSt.ed_AliquotaICMS_ST = IIf(CamposCalculoInterno.aliquotaIcmsStGradeTributaria <> ToDecimal(ed_AliquotaICMS_ST.Text, 0), ToDecimal(ed_AliquotaICMS_ST.Text, 0), CamposCalculoInterno.aliquotaIcmsStGradeTributaria)
            camposCalculoSt.txt_PrReducaoST = IIf(CamposCalculoInterno.reducaoIcmsStGradeTributaria <> ToDecimal(txt_PrReducaoST.Text, 0), ToDecimal(txt_PrReducaoST.Text, 0), CamposCalculoInterno.reducaoIcmsStGradeTributaria)
            camposCalculoSt.txt_PrReducao = IIf(CamposCalculoInterno.reducaoIcmsGradeTributaria <> ToDecimal(txt_PrReducao.Text, 0), ToDecimal(txt_PrReducao.Text, 0), CamposCalculoInterno.reducaoIcmsGradeTributaria)
            camposCalculoSt.txt_Aliquota_ICMS = IIf(CamposCalculoInterno.aliquotaIcmsGradeTributaria <> ToDecimal(txt_Aliquota_ICMS.Text, 0), ToDecimal(txt_Aliquota_ICMS.Text, 0), CamposCalculoInterno.aliquotaIcmsGradeTributaria)

            camposCalculoSt.valorUnitarioAnterior = ToDecimal(txt_VlUnitario.Text, 0)
            camposCalculoSt.aliquotaIpi = ToDecimal(txt_AliquotaIPI.Text, 0)

            Dim valorUnitarioStCalculo As New ValorUnitarioSt(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, ed_Pedido.Text)
            Dim vlFcpSt As Decimal = _fcpServico.CalcularPercentualFcpSt(txt_Produto.Text, txt_CME.Text, ed_Cliente.Text, 0)
            Dim vlFcp As Decimal = _fcpServico.CalcularPercentualFcp(txt_Produto.Text, txt_CME.Text, ed_Cliente.Text)
            valorUnitarioStCalculo.callAtualizarValorUnitarioSt(camposCalculoSt, txt_VlUnitario, lbl_valorUnitarioSt, AddressOf ValidarValorUnitario, txt_ValorUnitarioSt, vlFcpSt, vlFcp, txt_CME.Text, txt_Produto.Text)
        End If
    End Sub

    ''' <summary>
    ''' These five setters store the rates read from the tax grade in CamposCalculoInterno, giving
    ''' AtualizarValorUnitarioSt a baseline to compare the form fields against.
    ''' </summary>
    Private Sub ObterAliquotaIcmsStInterno(Optional aliquotaIcmsSt As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsStGradeTributaria = aliquotaIcmsSt
    End Sub
    Private Sub ObterAliquotaMargemStInterno(Optional aliquotaMargemSt As Decimal = 0)
        CamposCalculoInterno.aliquotaMargemStGradeTributaria = aliquotaMargemSt
    End Sub
    Private Sub ObterReducaoIcms(Optional reducaoIcms As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsGradeTributaria = reducaoIcms
    End Sub
    Private Sub ObterReducaoIcmsSt(Optional reducaoIcmsSt As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsStGradeTributaria = reducaoIcmsSt
    End Sub
    Private Sub ObterAliquotaIcms(Optional aliquotaIcms As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsGradeTributaria = aliquotaIcms
    End Sub

    ''' <summary>
    ''' Computes the order's net total in SQL as (VL_TOTAL + ICMS + IPI + VL_PRE_EMPREGO + VL_OUTRAS
    ''' + VL_FRETE) minus the item discount, order discount and PIS/COFINS discount. For example,
    ''' 1000 + 50 IPI + 20 freight - 30 discounts = 1040. A non-numeric code becomes 0.
    ''' </summary>
    Private Function BuscarValorTotalPedido(codigoPedido As String) As Decimal
        Dim sql As New Text.StringBuilder
        Dim cdPedido As Long
        Long.TryParse(codigoPedido, cdPedido)

        sql.Append(" SELECT    ")
        sql.Append("  (( ")
        sql.Append(" " & vbTab & " VL_TOTAL +  ")
        sql.Append(" " & vbTab & " Vl_ICMS + ")
        sql.Append(" " & vbTab & " Vl_IPI + ")
        sql.Append(" " & vbTab & " VL_PRE_EMPREGO +   ")
        sql.Append(" " & vbTab & " VL_OUTRAS + ")
        sql.Append(" " & vbTab & " VL_FRETE ")
        sql.Append("  ) - (    ")
        sql.Append(" " & vbTab & "VL_DESCONTO_ITENS + ")
        sql.Append(" " & vbTab & "VL_DESCONTO + ")
        sql.Append(" " & vbTab & "VL_DESCONTO_PIS_COFINS ")
        sql.Append("  )) ")
        sql.Append("  FROM ")
        sql.Append("  TBL_PEDIDOS ")
        sql.Append($" WHERE CD_PEDIDO = {cdPedido}")

        Dim valorTotalPedido As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(sql.ToString)

        Return valorTotalPedido
    End Function

    ''' <summary>
    ''' Creates payment entries for the current order. A new PagamentoLancamentoServico is built on
    ''' each call, so no state remains from an earlier generation.
    ''' </summary>
    Private Sub GerarPagamentoAutomaticamente()
        Try
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, 4, ed_Pedido.Text)
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            Dim pedidoEncontrado As Mivorio.Empresarial.Entities.Pedido

            pedidoEncontrado = _pedidoServico.BuscarPedido(ed_Pedido.Text)

            If Not IsNothing(pedidoEncontrado) Then
                _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Pedido, pedidoEncontrado.Codigo)
            End If

            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Catch exGeral As Exception
            Trata_Erros(exGeral.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

#Region "ImportarItens"


    ''' <summary>
    ''' Each click starts a fresh import. Both lists are recreated, which discards any run left
    ''' paused for a manual adjustment.
    ''' </summary>
    Private Sub btn_ImportarItens_Click(sender As Object, e As EventArgs) Handles btn_ImportarItens.Click
        Try
            Dim openFile As New System.Windows.Forms.OpenFileDialog

            listaItensImportarArquivo = New List(Of ItemPedidoImportarArquivo)
            listaItensNaoImportadosArquivo = New List(Of Integer)
            openFile.Title = "Selecione o Arquivo de Itens"
            openFile.Filter = "Arquivo CSV (*.csv)|*.csv|Arquivo Texto (*.txt)|*.txt"

            If openFile.ShowDialog = DialogResult.OK Then
                Loading_Inicia(False)
                ' Rows are parsed with ';' as the separator; the loading indicator covers only the
                ' file read.
                listaItensImportarArquivo = UtilitarioCsv.LerArquivo(Of ItemPedidoImportarArquivo)(openFile.FileName, False, ";"c)
                Loading_Fim(False)

                ' Confirmation is asked only when at least one row was read. Answering No clears
                ' both lists and imports nothing.
                If listaItensImportarArquivo.Count > 0 AndAlso MsgBox("Atenção" & Chr(13) & Chr(10) & $"Foram encontrados {listaItensImportarArquivo.Count} itens, deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                    listaItensImportarArquivo.Clear()
                    listaItensNaoImportadosArquivo.Clear()
                    Exit Sub
                End If

                SetProgressBar(listaItensImportarArquivo.Count)
                InserirItensPedido(listaItensImportarArquivo)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' True when an import list exists and still holds rows, whether or not they have been
    ''' inserted.
    ''' </summary>
    Private Function ValidaExisteItensAImportarArquivo() As Boolean
        Return Not IsNothing(listaItensImportarArquivo) AndAlso listaItensImportarArquivo.Count > 0
    End Function

    Private Sub SetProgressBar(max As Integer)
        ProgressBar.Visible = True
        ProgressBar.Value = 0
        ProgressBar.Maximum = max
    End Sub

    ''' <summary>
    ''' Inserts each row by filling the form's product and quantity fields, running the product
    ''' validation and saving through Gravar, just as a user would.
    ''' </summary>
    Private Sub InserirItensPedido(ByRef listaItensImportarArquivo As List(Of ItemPedidoImportarArquivo))
        For Each item In listaItensImportarArquivo
            Try
                ' Rows already inserted are skipped, which lets the same list be replayed after a
                ' manual fix. Any row whose product code was declined earlier is skipped too, so
                ' duplicates of that code are not asked about again.
                If item.ItemInseridoPedido OrElse listaItensNaoImportadosArquivo.Contains(item.CodigoMaterial) Then
                    Continue For
                End If

                Novo(1)
                txt_Produto.Text = item.CodigoMaterial
                txt_NrQuantidade.Text = item.Quantidade
                txt_Produto_Validating(Nothing, Nothing)
                Gravar(0, False)

                ' When the form shows errors, Yes stores the row's position and stops the loop,
                ' leaving the item for the user to correct. No records the code as declined and
                ' advances the bar by every row with that code, since all of them will be skipped.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    If MsgBox("Atenção" & Chr(13) & Chr(10) & "Produto com divergência, deseja ajustar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                        indexMaterialAjusteManualImportadoArquivo = listaItensImportarArquivo.IndexOf(item)
                        Exit For
                    Else
                        listaItensNaoImportadosArquivo.Add(item.CodigoMaterial)
                        ProgressBar.Increment(listaItensImportarArquivo.Where(Function(x) x.CodigoMaterial = item.CodigoMaterial).Count)
                    End If
                Else
                    item.ItemInseridoPedido = True
                    ProgressBar.Increment(1)
                End If

            Catch ex As Exception
                ProgressBar.Increment(1)
            End Try
        Next

        ' The message lists the declined codes only when their count equals the distinct codes
        ' still not inserted. For example, declined {10,20} against uninserted {10,20} shows it,
        ' while an extra failed code 30 suppresses it.
        If listaItensNaoImportadosArquivo.Count > 0 Then
            Dim somaEtapas = listaItensNaoImportadosArquivo.Count
            Dim QtdItensImportados = listaItensImportarArquivo.Where(Function(x) x.ItemInseridoPedido = False).Select(Function(x) x.CodigoMaterial).Distinct.Count()

            If somaEtapas = QtdItensImportados Then
                MsgBox("Atenção!" & Chr(13) & Chr(10) & $"Produto(s) não encontrado(s):{vbNewLine}{String.Join(", ", listaItensNaoImportadosArquivo.ToArray())}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resumes a paused import. The row at the stored position is marked as inserted and the
    ''' position is reset to -1. The insert loop then runs again and skips inserted and declined
    ''' rows.
    ''' </summary>
    Private Sub ValidaAjusteManualItemImportadoArquivo(codigoProduto As String)
        If Not IsNothing(listaItensImportarArquivo) AndAlso listaItensImportarArquivo.Count > 0 Then
            If indexMaterialAjusteManualImportadoArquivo <> -1 Then
                Dim item = listaItensImportarArquivo.Where(Function(itens, index) indexMaterialAjusteManualImportadoArquivo = index).FirstOrDefault

                If Not IsNothing(item) Then
                    item.ItemInseridoPedido = True
                    ProgressBar.Increment(1)
                End If

                indexMaterialAjusteManualImportadoArquivo = -1
                InserirItensPedido(listaItensImportarArquivo)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Passes when stock validation is off or the product has no lot control. Otherwise empty
    ''' fields become "0", and the stock check for product, warehouse, lot and quantity must not
    ''' throw. ValidarInclusaoPorLote has the final word.
    ''' </summary>
    Private Function ValidarLote(gravacaoAutomaticaLote As Boolean) As Boolean
        Dim loteValido As Boolean

        If Not X_Valida_Estoque OrElse Not _loteServico.UsaControleLote(CInt(If(String.IsNullOrEmpty(txt_Produto.Text), "0", txt_Produto.Text))) Then
            loteValido = True
        Else
            Dim lote As String = If(String.IsNullOrEmpty(txt_Lote.Text), "0", txt_Lote.Text)
            Dim produto As String = If(String.IsNullOrEmpty(txt_Produto.Text), "0", txt_Produto.Text)
            Dim quantidade As String = If(String.IsNullOrEmpty(txt_NrQuantidade.Text), "0", txt_NrQuantidade.Text)
            Dim almoxarifado As String = If(String.IsNullOrEmpty(txt_Almoxarifado.Text), "0", txt_Almoxarifado.Text)

            Try
                ' Any exception from the stock check is shown to the user and rejects the lot,
                ' skipping the inclusion check.
                Funcoes.ValidarEstoqueAlmoxarifadoLote(CInt(produto), almoxarifado, lote, CDec(quantidade), False)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End Try

            loteValido = ValidarInclusaoPorLote(gravacaoAutomaticaLote, CInt(lote), CInt(produto), CDec(quantidade))
        End If

        Return loteValido
    End Function


#End Region


End Class
