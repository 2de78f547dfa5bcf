' Loads one order, chosen by the code in Codigo_Pesquisado, from the SEL_PEDIDOS view into the
' quick-order form, and then refreshes everything that depends on it. Localizar opens the shared
' ADODB recordset TbPedidos, copies each column into its text box or description label, and
' derives a few form-level values such as the payment index and the tax document type. It then
' works out the invoice label from the order type, and reloads the last-sale grid, the totals and
' the item grid. Progress appears in frm_Principal's status bar, and any failure goes to
' Trata_Erros.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities.Financeiros
Imports Mivorio.Empresarial.Entities.Pedidos
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.SuporteOnline
Imports dalroLor.DDA
Imports Mivorio.Empresarial.Entities.DTOs.Vendas
Imports nMivorio.ServicosBancarios

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Metodos Privados"

    ''' <summary>
    ''' Consumes Codigo_Pesquisado, which must be set before the call, and fills the form from the
    ''' matching row; when no row matches, the controls keep whatever they showed before.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no search is pending, so the method returns without touching the
            ' recordset or the status bar.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before the Nothing check, so that check sees whatever state TbPedidos
            ' has once Type_Cast returns.
            Call Type_Cast(Me)

            If TbPedidos Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            'Vamos para o I.e. que cerrega o registro selecionado.
            Call Loading_Inicia(False)

            ' State 1 is ADO's open state; calling Open on a recordset that is already open raises
            ' an error, so the earlier record is closed first.
            If TbPedidos.State = 1 Then
                TbPedidos.Close()
            End If

            ' Paired with Loading_Principal(False) further down, which runs only when a row is
            ' found; the not-found branch calls Loading_Fim instead.
            Call Loading_Principal(True)

            Dim Comando As String

            Comando = "SELECT * FROM DBO.SEL_PEDIDOS WHERE (CD_PEDIDO = " & Codigo_Pesquisado & ")"

            ' Cursor type 2 and lock type 2 are ADO's dynamic cursor and pessimistic lock. No
            ' connection is passed, so TbPedidos must already carry an ActiveConnection.
            TbPedidos.Open(Comando, , 2, 2)

            ' Cleared right after the query, so a second call exits at the first guard until a new
            ' code is assigned.
            Codigo_Pesquisado = 0

            Comando = ""

            ' When no row matches, every later step is skipped, including the description labels.
            If TbPedidos.RecordCount > 0 Then


                ' Each IsNumeric guard skips null or non-numeric columns, and the control then
                ' keeps its previous text rather than being cleared.
                If IsNumeric(TbPedidos.Fields("CD_PEDIDO").Value) = True Then
                    Me.txt_Codigo.Text = TbPedidos.Fields("CD_PEDIDO").Value
                End If


                ' lbl_Cod later decides whether the invoice lookup runs and supplies its key.
                If IsNumeric(TbPedidos.Fields("CD_PEDIDO").Value) = True Then
                    Me.lbl_Cod.Text = TbPedidos.Fields("CD_PEDIDO").Value
                End If


                If IsNumeric(TbPedidos.Fields("CD_FILIAL").Value) Then
                    Me.ed_Filial.Text = TbPedidos.Fields("CD_FILIAL").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_VENDEDOR").Value) Then
                    Me.txt_Vendedor.Text = TbPedidos.Fields("CD_VENDEDOR").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_CARTEIRA").Value) Then
                    Me.txt_Carteira.Text = TbPedidos.Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    Me.txt_FrPagto.Text = TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_MOEDA").Value) Then
                    Me.txt_Moeda.Text = TbPedidos.Fields("CD_MOEDA").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_STATUS").Value) Then
                    Me.ed_Status.Text = TbPedidos.Fields("CD_STATUS").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_CLIENTE").Value) Then
                    Me.txt_Cliente.Text = TbPedidos.Fields("CD_CLIENTE").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_FRETE").Value) Then
                    Me.txt_Frete.Text = TbPedidos.Fields("CD_FRETE").Value
                End If

                ' Text columns are only checked for DBNull, so any non-null value is copied,
                ' including an empty string.
                If IsDBNull(TbPedidos.Fields("DS_OBS").Value) = False Then
                    Me.txt_OBS.Text = TbPedidos.Fields("DS_OBS").Value
                End If

                If IsDBNull(TbPedidos.Fields("DS_OBS_INTERNA").Value) = False Then
                    Me.txt_Observacoes_Internas.Text = TbPedidos.Fields("DS_OBS_INTERNA").Value
                End If

                If IsDBNull(TbPedidos.Fields("NR_ORDEM_COMPRA").Value) = False Then
                    Me.txt_NrOrdemCompra.Text = TbPedidos.Fields("NR_ORDEM_COMPRA").Value
                End If

                If IsDBNull(TbPedidos.Fields("DS_CLASSIFICACAO").Value) = False Then
                    Me.txt_Classifcacao.Text = TbPedidos.Fields("DS_CLASSIFICACAO").Value
                End If

                If IsDBNull(TbPedidos.Fields("DS_VALIDADE").Value) = False Then
                    Me.txt_Validade.Text = TbPedidos.Fields("DS_VALIDADE").Value
                End If

                If IsDBNull(TbPedidos.Fields("DS_IMPOSTOS").Value) = False Then
                    Me.txt_Impostos.Text = TbPedidos.Fields("DS_IMPOSTOS").Value
                End If

                ' Dates are assigned through implicit string conversion and follow the current
                ' culture. The delivery time below is formatted explicitly instead, so a value of
                ' 14:05:09 shows as "14:05:09" with no date part.
                If IsDate(TbPedidos.Fields("DT_ENTREGA").Value) Then
                    Me.txt_DtEntrega.Text = TbPedidos.Fields("DT_ENTREGA").Value
                End If

                If IsDate(TbPedidos.Fields("HR_ENTREGA").Value) Then
                    Me.txt_HrEntrega.Text = Format(CDate(TbPedidos.Fields("HR_ENTREGA").Value), "HH:mm:ss")
                End If

                If IsDate(TbPedidos.Fields("DT_EMISSAO").Value) Then
                    Me.txt_DtEmissao.Text = TbPedidos.Fields("DT_EMISSAO").Value
                End If

                If IsDate(TbPedidos.Fields("DT_CARREGAMENTO").Value) Then
                    Me.txt_DtCarregamento.Text = TbPedidos.Fields("DT_CARREGAMENTO").Value
                End If


                If IsDate(TbPedidos.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = TbPedidos.Fields("DT_CADASTRO").Value
                End If

                If IsDate(TbPedidos.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = TbPedidos.Fields("DT_ATUALIZACAO").Value
                End If

                If IsDate(TbPedidos.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = TbPedidos.Fields("DT_CADASTRO").Value
                End If

                If IsDate(TbPedidos.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = TbPedidos.Fields("DT_ATUALIZACAO").Value
                End If


                If IsNumeric(TbPedidos.Fields("VL_FRETE").Value) Then
                    Me.txt_VlFrete.Text = TbPedidos.Fields("VL_FRETE").Value
                End If


                If IsNumeric(TbPedidos.Fields("VL_FRETE_UNITARIO").Value) Then
                    Me.txt_VlFrete_Unitario.Text = TbPedidos.Fields("VL_FRETE_UNITARIO").Value
                End If


                If IsNumeric(TbPedidos.Fields("VL_FRETE_FOB").Value) Then
                    Me.txtValorFreteFOB.Text = TbPedidos.Fields("VL_FRETE_FOB").Value
                End If

                If IsNumeric(TbPedidos.Fields("VL_OUTRAS").Value) Then
                    Me.txt_VlOutras.Text = TbPedidos.Fields("VL_OUTRAS").Value
                End If

                If IsNumeric(TbPedidos.Fields("PR_DESCONTO").Value) Then
                    Me.txt_PrDesconto.Text = TbPedidos.Fields("PR_DESCONTO").Value
                End If

                If IsNumeric(TbPedidos.Fields("VL_DESCONTO").Value) Then
                    Me.txt_VlDesconto.Text = TbPedidos.Fields("VL_DESCONTO").Value
                End If

                If IsNumeric(TbPedidos.Fields("NR_QUANTIDADE").Value) Then
                    Me.txt_NrVolumes.Text = TbPedidos.Fields("NR_QUANTIDADE").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_TRANSPORTADOR").Value) Then
                    Me.txt_Transportador.Text = TbPedidos.Fields("CD_TRANSPORTADOR").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                    Me.txt_Transportador_Redespacho.Text = TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                End If

                If IsNumeric(TbPedidos.Fields("CD_PRAZO_ENTREGA").Value) Then
                    Me.txt_PrEntrega.Text = TbPedidos.Fields("CD_PRAZO_ENTREGA").Value
                End If

                If IsNumeric(TbPedidos.Fields("VL_COTACAO").Value) Then
                    Me.txt_VlCotacao.Text = TbPedidos.Fields("VL_COTACAO").Value
                End If


                If IsNumeric(TbPedidos.Fields("CD_OBRA").Value) Then
                    Me.txt_Obra.Text = TbPedidos.Fields("CD_OBRA").Value
                End If

                ' Kept in a form field rather than a control, so other code that reads
                ' Pr_Indice_Forma_Pagamento sees this order's value.
                If IsNumeric(TbPedidos.Fields("PR_INDICE_VENDA").Value) Then
                    Pr_Indice_Forma_Pagamento = TbPedidos.Fields("PR_INDICE_VENDA").Value
                End If

                ' txt_Tipo_Pedido is later converted with CLng for the invoice-type query; if it
                ' stays empty, that conversion throws and control passes to the Catch block.
                If IsNumeric(TbPedidos.Fields("CD_TIPO_PEDIDO").Value) Then
                    txt_Tipo_Pedido.Text = TbPedidos.Fields("CD_TIPO_PEDIDO").Value
                End If

                'VERIFICAR O PRECO VENDA TIPO PREÇO CUSTO MEDIO.

                X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(TbPedidos.Fields("CD_CLIENTE").Value)

                If IsDBNull(TbPedidos.Fields("CD_TABELA_PRECO").Value) = False Then
                    Me.txt_Tabela_Preco.Text = TbPedidos.Fields("CD_TABELA_PRECO").Value
                End If

                If IsDBNull(TbPedidos.Fields("DS_TABELA_PRECO").Value) = False Then
                    Me.lbl_Tabela_Preco_Cabecalho.Text = TbPedidos.Fields("DS_TABELA_PRECO").Value
                End If

                ' Cod_Tipo_Documento_Tipo_Pedido is non-zero only when CD_TIPO_DOCUMENTO is
                ' numeric and X_VALIDAR_GRADE_TRIBUTARIA is True. For example, document type 5
                ' with the flag False gives 0.
                If IsNumeric(TbPedidos.Fields("CD_TIPO_DOCUMENTO").Value) Then
                    'Verificar se o valor da grade tributaria deve ser reprocessada...
                    If TbPedidos.Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value = True Then
                        Cod_Tipo_Documento_Tipo_Pedido = TbPedidos.Fields("CD_TIPO_DOCUMENTO").Value
                    Else
                        Cod_Tipo_Documento_Tipo_Pedido = 0
                    End If

                Else
                    Cod_Tipo_Documento_Tipo_Pedido = 0
                End If

                ' Only origin 2 makes the reprocess-taxes button visible, and nothing here hides
                ' it again, so it stays visible while later records are loaded.
                If IsNumeric(TbPedidos.Fields("CD_ORIGEM").Value) Then
                    If TbPedidos.Fields("CD_ORIGEM").Value = 2 Then btn_Reprocessar_Impostos_Grade_Tributaria.Visible = True
                End If

                ' CD_ORIGEM_DADOS is passed as it is, without a null or numeric check.
                Call Set_Informacoes_Extras(Me, TbPedidos.Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

            ' Despite the indentation, these steps still belong to the found-row branch that ends
            ' at the Else below.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

            System.Windows.Forms.Application.DoEvents()

            '//Preenche os labels de descrição
            Dim pagto = New PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, 4, Me.txt_Codigo.Text)

            ' The payment service is built from txt_Codigo, which was filled above, so it reads
            ' this order's payments. Trim drops the joining space when one part is empty, so "A
            ' VISTA" plus an empty list shows "A VISTA".
            Me.lbl_FrPagto.Text = Trim(TbPedidos.Fields("DS_FORMA_PAGAMENTO").Value & " " & pagto.ObterDescricoesTodosPagamentos())

            If IsDBNull(TbPedidos.Fields("DS_LOGIN").Value) = False Then
                Me.lbl_Usuario.Text = TbPedidos.Fields("DS_LOGIN").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_LOGINAT").Value) = False Then
                Me.lbl_UsuarioAt.Text = TbPedidos.Fields("DS_LOGINAT").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_VENDEDOR").Value) = False Then
                Me.lbl_Vendedor.Text = TbPedidos.Fields("DS_VENDEDOR").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_CARTEIRA").Value) = False Then
                Me.lbl_Carteira.Text = TbPedidos.Fields("DS_CARTEIRA").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_MOEDA").Value) = False Then
                Me.lbl_Moeda.Text = TbPedidos.Fields("DS_MOEDA").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_STATUS").Value) = False Then
                Me.lbl_Status.Text = TbPedidos.Fields("DS_STATUS").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_CLIENTE").Value) = False Then
                ' Joins the client name, CNPJ, state registration and city/UF into one label, but
                ' only DS_CLIENTE is checked for null.
                Me.lbl_Cliente.Text = TbPedidos.Fields("DS_CLIENTE").Value & "  CNPJ: " &
                                      TbPedidos.Fields("NR_CPFCNPJ_ENTIDADE").Value &
                                      "  INSC. ESTADUAL: " & TbPedidos.Fields("NR_IE_ENTIDADE").Value &
                                      "  -  " & TbPedidos.Fields("DS_CIDADE_ENTIDADE").Value & "/" &
                                      TbPedidos.Fields("DS_UF_ENTIDADE").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_FILIAL").Value) = False Then
                Me.lbl_Filial.Text = TbPedidos.Fields("DS_FILIAL").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_FRETE").Value) = False Then
                Me.lbl_Frete.Text = TbPedidos.Fields("DS_FRETE").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_TRANSPORTADOR").Value) = False Then
                Me.lbl_Transportador.Text = TbPedidos.Fields("DS_TRANSPORTADOR").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) = False Then
                Me.lbl_Transportador_Redespacho.Text = TbPedidos.Fields("DS_TRANSPORTADOR_REDESPACHO").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_PRAZO_ENTREGA").Value) = False Then
                Me.lbl_PrEntrega.Text = TbPedidos.Fields("DS_PRAZO_ENTREGA").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_OBRA").Value) = False Then
                Me.lbl_Obra.Text = TbPedidos.Fields("DS_OBRA").Value
            End If

            If IsDBNull(TbPedidos.Fields("DS_TIPO_PEDIDO").Value) = False Then
                Me.lbl_Tipo_Pedido.Text = TbPedidos.Fields("DS_TIPO_PEDIDO").Value
            End If

            ' A delivery-address item of zero, null or non-numeric leaves both the text box and
            ' its label unchanged.
            If IsNumeric(TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then
                Me.txtEnderecoEntrega.Text = TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
            End If

            ' Same test as above, so the description is looked up only when txtEnderecoEntrega has
            ' just been set from this record.
            If IsNumeric(TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then

                Me.lblEnderecoEntrega.Text =
                    _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Me.txtEnderecoEntrega.Text,
                                                                                   Me.txt_Cliente.Text)
            End If

            ' Adds the client's credit limit on a new line. Replace removes every run of three
            ' spaces from that text.
            Me.lbl_Cliente.Text = Me.lbl_Cliente.Text & vbNewLine &
                                  Replace(Get_Limite_Credito_Extenso(Me.txt_Cliente.Text), Space(3), "")

            ' tipoNf comes from the order type's NR_DESTINO_GERAR_NF. A value of 1 sends the
            ' invoice label through BuscaOutrasNotasGerada, and any other value through
            ' Get_Nota_Fiscal.
            tipoNf = retornarValorConsulta(Of Integer)($"SELECT NR_DESTINO_GERAR_NF FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {CLng(txt_Tipo_Pedido.Text)}", 0, False)

            If tipoNf = 1 Then
                If lbl_Cod.Text <> "" Then

                    Dim NotaGerada As String

                    ' lbl_Cod holds the numeric CD_PEDIDO set above; Convert.ToInt32 throws if
                    ' that value does not fit an Int32.
                    NotaGerada = BuscaOutrasNotasGerada(Convert.ToInt32(lbl_Cod.Text))

                    ' An empty result clears the label, so an invoice number from the previously
                    ' shown order is not left on screen.
                    If NotaGerada <> "" Then
                        lbl_Nota_Fiscal.Text = NotaGerada
                    Else
                        lbl_Nota_Fiscal.Text = ""
                    End If

                End If

            Else

                Get_Nota_Fiscal()

            End If

            ' Formatting runs only after every field is filled, and the loading state ends before
            ' the delivery address and the grids are refreshed.
            Call Formata_Campos()

            Call ObterTextoValorUnitarioSt()

            Call Loading_Principal(False)

            Call ExibirEnderecoEntrega()

            ' Records the focused control's current text in txt_DescCampo, now that the fields
            ' show the loaded values.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The last-sale grid is keyed on the client code just loaded. Totals and items follow,
            ' so the detail grid is filled before its row count is tested below.
            Call Carrega_Grid_Ultima_Venda(Me.txt_Cliente.Text)

            Call Carrega_Totais_NF()

            Call Carrega_Grid_Itens()

            Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

            ' Button state 4 is applied only when the order has at least one detail row; an order
            ' with no items keeps the current button state.
            If dgv_Detalhamento.RowCount >= 1 Then Call Controla_Botoes(4)

            ' Uses the seller code just loaded to set the balance label and its tooltip.
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)


            frm_Principal.st_Status.Text = "Pronto."

            Else
                ' The no-match branch ends the loading state with Loading_Fim and resets the
                ' status without changing any field.
                Call Loading_Fim(False)
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception

            ' Errors from the query, a conversion or any called routine end up here, and the
            ' method name is added to the message passed to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
