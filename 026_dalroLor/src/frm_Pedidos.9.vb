' Loads one order, picked by the code left in Variaveis.Codigo_Pesquisado, into the order form. It
' reopens the form's shared TbPedidos recordset on SEL_PEDIDOS for that code, then copies each
' column into its text box or label, but only when the value passes a numeric, date or non-null
' check. Next it adds the text that comes from other queries and services: payment descriptions,
' customer credit and classification, the indicating seller's name and the invoice number.
' Status-bar messages and loading indicators bracket the work. Any exception is handed to
' Trata_Erros with the method name.
Imports Mivorio.Empresarial.Bibliotecas.Funcoes
Imports Mivorio.Empresarial.Design.Extensions
Imports Mivorio.Empresarial.Design.ViewModels.Extensions
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.SuporteOnline
Imports Mivorio.MercosMobile.Bibliotecas
Imports Mivorio.MercosMobile.Entidades.Request.Parameters
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Utilitarios.Extensions
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the order whose code is pending in Variaveis.Codigo_Pesquisado. It does
    ''' nothing when no code is pending or TbPedidos is Nothing, and it leaves the form untouched
    ''' when the query returns no row.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A value of zero means no search is pending, so the form keeps its current contents.
            If Variaveis.Codigo_Pesquisado = 0 Then : Exit Sub : End If

            Type_Cast(Me)

            If TbPedidos Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)
            ' An ADO recordset that is already open raises an error when Open is called on it, so
            ' the previous order's cursor is closed first.
            If TbPedidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbPedidos.Close()
            Loading_Principal(True)

            ' The searched code is formatted straight into the filter text. For example, 1520
            ' yields "SELECT * FROM SEL_PEDIDOS WHERE (CD_PEDIDO = 1520)".
            Dim Sql As String = String.Format("SELECT * FROM SEL_PEDIDOS WHERE (CD_PEDIDO = {0})", Variaveis.Codigo_Pesquisado)
            ' The dynamic, pessimistically locked cursor is not closed here, so it stays open on
            ' the loaded order after this method returns.
            TbPedidos.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Clearing the pending code makes a second call exit at the first check until a new
            ' search sets it again.
            Variaveis.Codigo_Pesquisado = Nothing
            Sql = String.Empty
            ' RecordCount can be 0, or -1 when the provider cannot count. Either way the loading
            ' indicator is stopped and no field is written.
            If TbPedidos.RecordCount <= 0 Then Loading_Fim(False) : Exit Sub
            ' A numeric column is copied only when IsNumeric accepts it. A NULL fails that test,
            ' so the control keeps whatever text it already had.
            If IsNumeric(TbPedidos.Fields("CD_PEDIDO").Value) Then
                txt_Codigo.Text = CStr(TbPedidos.Fields("CD_PEDIDO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_PEDIDO").Value) Then
                lbl_Cod.Text = CStr(TbPedidos.Fields("CD_PEDIDO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_FILIAL").Value) Then
                ed_Filial.Text = CStr(TbPedidos.Fields("CD_FILIAL").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_VENDEDOR").Value) Then
                txt_Vendedor.Text = CStr(TbPedidos.Fields("CD_VENDEDOR").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_CARTEIRA").Value) Then
                txt_Carteira.Text = CStr(TbPedidos.Fields("CD_CARTEIRA").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value) Then
                txt_FrPagto.Text = CStr(TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_MOEDA").Value) Then
                txt_Moeda.Text = CStr(TbPedidos.Fields("CD_MOEDA").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_STATUS").Value) Then
                txt_Status.Text = CStr(TbPedidos.Fields("CD_STATUS").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_CLIENTE").Value) Then
                txt_Cliente.Text = CStr(TbPedidos.Fields("CD_CLIENTE").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_FRETE").Value) Then
                txt_Frete.Text = CStr(TbPedidos.Fields("CD_FRETE").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_NEGOCIADOR").Value) Then
                txt_Negociador.Text = CStr(TbPedidos.Fields("CD_NEGOCIADOR").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_VEICULO").Value) Then
                txt_Veiculo.Text = CStr(TbPedidos.Fields("CD_VEICULO").Value)
            End If
            ' A text column only needs to be non-null. CStr copies it as stored.
            If Not IsDBNull(TbPedidos.Fields("DS_OBS").Value) Then
                txt_OBS.Text = CStr(TbPedidos.Fields("DS_OBS").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_OBS_INTERNA").Value) Then
                txt_Observacoes_Internas.Text = CStr(TbPedidos.Fields("DS_OBS_INTERNA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("NR_ORDEM_COMPRA").Value) Then
                txt_NrOrdemCompra.Text = CStr(TbPedidos.Fields("NR_ORDEM_COMPRA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_CLASSIFICACAO").Value) Then
                txt_Classifcacao.Text = CStr(TbPedidos.Fields("DS_CLASSIFICACAO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_VALIDADE").Value) Then
                txt_Validade.Text = CStr(TbPedidos.Fields("DS_VALIDADE").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_IMPOSTOS").Value) Then
                txt_Impostos.Text = CStr(TbPedidos.Fields("DS_IMPOSTOS").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_ATENCAO").Value) Then
                txt_Atencao.Text = CStr(TbPedidos.Fields("DS_ATENCAO").Value)
            End If
            ' The delivery time is reformatted to 24-hour time, so a stored 2:05 PM shows as
            ' "14:05:00".
            If IsDate(TbPedidos.Fields("HR_ENTREGA").Value) Then
                txt_HrEntrega.Text = Format(CDate(TbPedidos.Fields("HR_ENTREGA").Value), "HH:mm:ss")
            End If
            ' Dates go through CStr, so their display follows the current culture's date format.
            If IsDate(TbPedidos.Fields("DT_ENTREGA").Value) Then
                txt_DtEntrega.Text = CStr(TbPedidos.Fields("DT_ENTREGA").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_EMISSAO").Value) Then
                txt_DtEmissao.Text = CStr(TbPedidos.Fields("DT_EMISSAO").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_CARREGAMENTO").Value) Then
                txt_DtCarregamento.Text = CStr(TbPedidos.Fields("DT_CARREGAMENTO").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = CStr(TbPedidos.Fields("DT_CADASTRO").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = CStr(TbPedidos.Fields("DT_ATUALIZACAO").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = CStr(TbPedidos.Fields("DT_CADASTRO").Value)
            End If
            If IsDate(TbPedidos.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = CStr(TbPedidos.Fields("DT_ATUALIZACAO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("VL_FRETE").Value) Then
                txt_VlFrete.Text = CStr(TbPedidos.Fields("VL_FRETE").Value)
            End If
            If IsNumeric(TbPedidos.Fields("VL_FRETE_FOB").Value) Then
                txtValorFreteFOB.Text = CStr(TbPedidos.Fields("VL_FRETE_FOB").Value)
            End If
            If IsNumeric(TbPedidos.Fields("VL_OUTRAS").Value) Then
                txt_VlOutras.Text = CStr(TbPedidos.Fields("VL_OUTRAS").Value)
            End If
            If IsNumeric(TbPedidos.Fields("VL_DESCONTO").Value) Then
                txt_VlDesconto.Text = CStr(TbPedidos.Fields("VL_DESCONTO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("PR_DESCONTO").Value) Then
                txt_PrDesconto.Text = CStr(TbPedidos.Fields("PR_DESCONTO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_QUANTIDADE").Value) Then
                txt_NrVolumes.Text = CStr(TbPedidos.Fields("NR_QUANTIDADE").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_ORDEM_CARGA").Value) Then
                txt_NrOrdem.Text = CStr(TbPedidos.Fields("NR_ORDEM_CARGA").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_TRANSPORTADOR").Value) Then
                txt_Transportador.Text = CStr(TbPedidos.Fields("CD_TRANSPORTADOR").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                txt_Transportador_Redespacho.Text = CStr(TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_PRAZO_ENTREGA").Value) Then
                txt_PrEntrega.Text = CStr(TbPedidos.Fields("CD_PRAZO_ENTREGA").Value)
            End If
            If IsNumeric(TbPedidos.Fields("VL_COTACAO").Value) Then
                txt_VlCotacao.Text = CStr(TbPedidos.Fields("VL_COTACAO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                txt_Vendedor_Indicador_Venda.Text = CStr(TbPedidos.Fields("CD_VENDEDOR_INDICADOR").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_PESO_LIQUIDO").Value) Then
                txt_NrPeso_Liquido.Text = CStr(TbPedidos.Fields("NR_PESO_LIQUIDO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_PESO_BRUTO").Value) Then
                txt_NrPeso_Bruto.Text = CStr(TbPedidos.Fields("NR_PESO_BRUTO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_QUILOMETRAGEM_INICIAL").Value) Then
                txt_NrQuilometro_Inicial.Text = CStr(TbPedidos.Fields("NR_QUILOMETRAGEM_INICIAL").Value)
            End If
            If IsNumeric(TbPedidos.Fields("NR_QUILOMETRAGEM_FINAL").Value) Then
                txt_NrQuilometro_Final.Text = CStr(TbPedidos.Fields("NR_QUILOMETRAGEM_FINAL").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_OBRA").Value) Then
                txt_Obra.Text = CStr(TbPedidos.Fields("CD_OBRA").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_TIPO_PEDIDO").Value) Then
                txt_Tipo_Pedido.Text = CStr(TbPedidos.Fields("CD_TIPO_PEDIDO").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_ENTIDADE_INTERMEDIADOR").Value) Then
                txtEntidadeIntermediador.Text = CStr(TbPedidos.Fields("CD_ENTIDADE_INTERMEDIADOR").Value)
            End If
            If IsNumeric(TbPedidos.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value) Then
                txtIntermediadorPagador.Text = CStr(TbPedidos.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value)
            End If
            ' A NULL last classification becomes an empty string. The classification suffix added
            ' to the customer label further down is skipped in that case.
            txtUltimaClassificacao.Text = If(IsDBNull(TbPedidos.Fields("CD_ULTIMA_CLASSIFICACAO").Value), "", TbPedidos.Fields("CD_ULTIMA_CLASSIFICACAO").Value)
            ' These lookups run after the intermediary code boxes above have been filled, because
            ' they work from those boxes.
            RetornaDescricaoEntidadeIntermediador()
            RetornaDescricaoIntermediadorPagador()
            If IsNumeric(TbPedidos.Fields("CD_ORIGEM").Value) Then
                ' Origin 2 makes the tax-reprocessing button visible. No other origin sets its
                ' visibility here. cdOrigemPedido keeps the origin for later use on the form.
                If TbPedidos.Fields("CD_ORIGEM").Value = 2 Then
                    btn_Reprocessar_Impostos_Grade_Tributaria.Visible = True
                End If
                cdOrigemPedido = CInt(TbPedidos.Fields("CD_ORIGEM").Value)
            End If

            If Not IsDBNull(TbPedidos.Fields("CD_TABELA_PRECO").Value) Then
                txt_Tabela_Preco.Text = CStr(TbPedidos.Fields("CD_TABELA_PRECO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_TABELA_PRECO").Value) Then
                lbl_Tabela_Preco.Text = CStr(TbPedidos.Fields("DS_TABELA_PRECO").Value)
            End If
            ' The raw CD_ORIGEM_DADOS value, which may be DBNull, is passed on to fill the
            ' extra-information area.
            Set_Informacoes_Extras(Me, TbPedidos.Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' The payment service is built for this order as a receivable. CInt on txt_Codigo
            ' throws if that box is not numeric, and the Catch below handles it.
            Dim pagamentoService = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(OrigemPagamento.Pedido, Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
            ' The base payment-form description and the descriptions of all the order's payments
            ' are joined with a space. Trim drops the trailing space when the service returns
            ' nothing, so "BOLETO" plus "" shows as "BOLETO".
            lbl_FrPagto.Text = Trim(TbPedidos.Fields("DS_FORMA_PAGAMENTO").Value & " " & pagamentoService.ObterDescricoesTodosPagamentos())
            If Not IsDBNull(TbPedidos.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = CStr(TbPedidos.Fields("DS_LOGIN").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = CStr(TbPedidos.Fields("DS_LOGINAT").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_USUARIO_AUTORIZOU_RESTRICAO").Value) Then
                lbl_UsuarioAutorizou_Restricao.Text = CStr(TbPedidos.Fields("DS_USUARIO_AUTORIZOU_RESTRICAO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then
                lbl_UsuarioAutorizou_Credito.Text = CStr(TbPedidos.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_VENDEDOR").Value) Then
                lbl_Vendedor.Text = CStr(TbPedidos.Fields("DS_VENDEDOR").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_CARTEIRA").Value) Then
                lbl_Carteira.Text = CStr(TbPedidos.Fields("DS_CARTEIRA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_MOEDA").Value) Then
                lbl_Moeda.Text = CStr(TbPedidos.Fields("DS_MOEDA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_STATUS").Value) Then
                lbl_Status.Text = CStr(TbPedidos.Fields("DS_STATUS").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_CLIENTE").Value) Then
                ' The customer label puts the name, tax ID, state registration and city/state on
                ' one line. With sample values it reads "NAME  CNPJ: 11  INSC. ESTADUAL: 22  -
                ' CITY/UF". Only DS_CLIENTE is checked for NULL.
                lbl_Cliente.Text = CStr(TbPedidos.Fields("DS_CLIENTE").Value & "  " & "CNPJ: " & TbPedidos.Fields("NR_CPFCNPJ_ENTIDADE").Value & "  " & "INSC. ESTADUAL: " & TbPedidos.Fields("NR_IE_ENTIDADE").Value & "  -  " & TbPedidos.Fields("DS_CIDADE_ENTIDADE").Value & "/" & TbPedidos.Fields("DS_UF_ENTIDADE").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_FILIAL").Value) Then
                lbl_Filial.Text = CStr(TbPedidos.Fields("DS_FILIAL").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_FRETE").Value) Then
                lbl_Frete.Text = CStr(TbPedidos.Fields("DS_FRETE").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_TRANSPORTADOR").Value) Then
                lbl_Transportador.Text = CStr(TbPedidos.Fields("DS_TRANSPORTADOR").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                lbl_Transportador_Redespacho.Text = CStr(TbPedidos.Fields("DS_TRANSPORTADOR_REDESPACHO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_PRAZO_ENTREGA").Value) Then
                lbl_PrEntrega.Text = CStr(TbPedidos.Fields("DS_PRAZO_ENTREGA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_NEGOCIADOR").Value) Then
                lbl_Negociador.Text = CStr(TbPedidos.Fields("DS_NEGOCIADOR").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_VEICULO").Value) Then
                lbl_Veiculo.Text = CStr(TbPedidos.Fields("DS_VEICULO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_OBRA").Value) Then
                lbl_Obra.Text = CStr(TbPedidos.Fields("DS_OBRA").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_TIPO_PEDIDO").Value) Then
                lbl_Tipo_Pedido.Text = CStr(TbPedidos.Fields("DS_TIPO_PEDIDO").Value)
            End If
            If Not IsDBNull(TbPedidos.Fields("DS_DESCONTO_CASCATA").Value) Then
                lbl_PrDesconto_Cascata.Text = CStr(TbPedidos.Fields("DS_DESCONTO_CASCATA").Value)
            End If
            ' Only a positive address item number is treated as a real delivery address. Zero or
            ' NULL leaves the box untouched.
            If IsNumeric(TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then
                txtEnderecoEntrega.Text = TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
            End If
            If IsNumeric(TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then
                ' The address description needs both the item number and the customer code. CInt
                ' on txt_Cliente throws if the customer box is empty.
                lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(CLng(txtEnderecoEntrega.Text), CInt(txt_Cliente.Text))
            End If

            ' The credit-limit text is appended after the label is rebuilt above, so it always
            ' comes after the address part.
            lbl_Cliente.Text += Get_Limite_Credito_Extenso(txt_Cliente.Text)
            ' The last classification code is matched against the full list, and the first
            ' description found is appended. When nothing matches, FirstOrDefault gives Nothing
            ' and the label only gains " - ".
            If Not String.IsNullOrEmpty(txtUltimaClassificacao.Text) Then lbl_Cliente.Text &= String.Format(" - {0}", _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoClassificacao = txtUltimaClassificacao.Text).Select(Function(y) y.DescricaoClassificacao).FirstOrDefault())

            ' Se Existir Código do Vendedor Indicador, Pesquisa Descrição
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                ' The indicating seller's name comes from a separate client-side recordset, which
                ' is closed and released inside this block. The shared TbPedidos cursor is not
                ' disturbed.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                Dim TbEntidades As New ADODB.Recordset
                With TbEntidades
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The text box value is concatenated into the filter unchanged. The IsNumeric test
                ' above is the only check made on it.
                Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbEntidades, Sql)
                Sql = String.Empty
                ' When no entity matches, the indicating-seller label keeps its previous text.
                If Not TbEntidades.RecordCount = 0 Then
                    lbl_Vendedor_Indicador_Venda.Text = TbEntidades.Fields("DS_ENTIDADE").Value
                End If
                TbEntidades.Close()
                TbEntidades = Nothing
            End If
            ' The invoice mode comes from the order type. A non-numeric type box queries code 0,
            ' and 0 is also passed as the fallback value. For example, type 3 queries "WHERE
            ' CD_TIPO_PEDIDO = 3".
            tipoNf = retornarValorConsulta(Of Integer)($"SELECT NR_DESTINO_GERAR_NF FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {If(IsNumeric(txt_Tipo_Pedido.Text), CLng(txt_Tipo_Pedido.Text), 0)}", 0, False)
            ' For mode 1 the invoice label comes from BuscaOutrasNotasGerada for this order code.
            ' Every other mode uses Get_Nota_Fiscal.
            If tipoNf = 1 Then
                If Not String.IsNullOrWhiteSpace(Trim(lbl_Cod.Text)) Then
                    ' Convert.ToInt32 throws if lbl_Cod holds non-numeric text. The blank check
                    ' above only rules out an empty label.
                    Dim NumNfFoiGerada As String = BuscaOutrasNotasGerada(Convert.ToInt32(lbl_Cod.Text))

                    If Not String.IsNullOrWhiteSpace(Trim(NumNfFoiGerada)) Then
                        lbl_Nota_Fiscal.Text = NumNfFoiGerada
                    Else
                        ' An empty or whitespace result clears the label, so a previous order's
                        ' invoice number is not left on screen.
                        lbl_Nota_Fiscal.Text = ""
                    End If
                End If
            Else
                Get_Nota_Fiscal()
            End If
            ' The main loading indicator is switched off before the totals and discount checks
            ' run.
            Loading_Principal(False)
            ' Variaveis.txt_DescCampo is set to the text of the control that has focus, when any
            ' control has it.
            If Not Me.ActiveControl Is Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text
            ' Totals and the payment-form discount check run only after every field above has been
            ' filled.
            Carrega_Totais_NF()
            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

            ' Button states are switched to mode 4 once the record is on screen.
            Controla_Botoes(4)
            ' The seller saldo label and its tooltip are built from the seller code that was just
            ' loaded.
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
            ' An empty customer box is passed as 0, so the delivery-address display call never
            ' gets an empty string as the customer code.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            ' The order's API processing status is checked last, using the code shown in lbl_Cod.
            ' CInt throws if that label is not numeric.
            VerificarStatusProcessamentoPedidoApiEmpresarial(CInt(lbl_Cod.Text))
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As Exception
            ' The error text adds the method name, so the handler's message shows which routine
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
