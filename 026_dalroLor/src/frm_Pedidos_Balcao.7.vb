' Loads the counter order whose code is in Codigo_Pesquisado from the DBO.SEL_PEDIDOS view into
' the form, then fills the related descriptions, authorizations, invoice number, totals and item
' grid. Localizar reuses the shared TbOrcamentos recordset, so Type_Cast(Me) must run before that
' recordset is checked. Codigo_Pesquisado works as a one-shot request: it is cleared as soon as
' the query is opened. Status bar text and the loading indicators bracket the work, and
' Application.DoEvents lets the status text repaint between the slow steps.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios

Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Almoxarifados
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Dbo

Imports Mivorio.Empresarial.DesignViewModels.Financeiro.FormaPagamento
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores

Partial Public Class frm_Pedidos_Balcao
    Inherits Form

#Region " Procedimentos "

    ''' <summary>
    ''' Fields are only written when their column passes IsNumeric, IsDate or a not-DBNull test, and
    ''' nothing is cleared first, so a Null column leaves whatever the control showed from the
    ''' previous order.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no search was requested; leaving here happens before any status text or
            ' loading indicator is shown, so nothing needs undoing.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            ' Type_Cast(Me) is called first; if TbOrcamentos is still Nothing afterwards there is
            ' no recordset to query.
            If TbOrcamentos Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim Rst As Recordset = TbOrcamentos
            ' State 1 is adStateOpen; ADO raises an error when Open is called on a recordset that
            ' is already open, so the previous order's result is closed first.
            If Rst.State = 1 Then Rst.Close()
            Call Loading_Principal(True)
            Dim Sql As String = "SELECT * FROM DBO.SEL_PEDIDOS " & _
                                "WHERE (CD_PEDIDO = " & Codigo_Pesquisado & ")"
            ' No connection argument is passed, so the query runs on the connection the shared
            ' recordset already has.
            Call Rst.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' Clearing the code right after the query means a repeated call with no new code stops
            ' at the first check.
            Codigo_Pesquisado = 0
            Sql = String.Empty

            ' A RecordCount of -1, which ADO returns when it cannot count the rows, is treated the
            ' same as no rows and also takes this early exit.
            If Rst.RecordCount <= 0 Then Loading_Fim(False) : frm_Principal.st_Status.Text = "Pronto." : Exit Sub

            If IsNumeric(Rst.Fields("CD_PEDIDO").Value) Then txt_Codigo.Text = Rst.Fields("CD_PEDIDO").Value
            If IsNumeric(Rst.Fields("CD_PEDIDO").Value) Then lbl_Cod.Text = Rst.Fields("CD_PEDIDO").Value
            If IsNumeric(Rst.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = Rst.Fields("CD_VENDEDOR").Value
            If IsNumeric(Rst.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = Rst.Fields("CD_CARTEIRA").Value
            If IsNumeric(Rst.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = Rst.Fields("CD_FORMA_PAGAMENTO").Value
            If IsNumeric(Rst.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = Rst.Fields("CD_MOEDA").Value
            If IsNumeric(Rst.Fields("CD_STATUS").Value) Then txt_Status.Text = Rst.Fields("CD_STATUS").Value
            If IsNumeric(Rst.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = Rst.Fields("CD_CLIENTE").Value
            If IsNumeric(Rst.Fields("CD_FRETE").Value) Then txt_Frete.Text = Rst.Fields("CD_FRETE").Value
            If IsNumeric(Rst.Fields("VL_FRETE").Value) Then txt_VlFrete.Text = Rst.Fields("VL_FRETE").Value
            If IsNumeric(Rst.Fields("VL_FRETE_FOB").Value) Then txtValorFreteFOB.Text = Rst.Fields("VL_FRETE_FOB").Value
            If IsNumeric(Rst.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = Rst.Fields("VL_OUTRAS").Value
            If IsNumeric(Rst.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = Rst.Fields("VL_DESCONTO").Value
            If IsNumeric(Rst.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = Rst.Fields("PR_DESCONTO").Value
            If IsNumeric(Rst.Fields("NR_QUANTIDADE").Value) Then txt_NrVolumes.Text = Rst.Fields("NR_QUANTIDADE").Value
            If IsNumeric(Rst.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = Rst.Fields("CD_TRANSPORTADOR").Value
            If IsNumeric(Rst.Fields("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = Rst.Fields("CD_VENDEDOR_INDICADOR").Value
            If IsNumeric(Rst.Fields("CD_OBRA").Value) Then txt_Obra.Text = Rst.Fields("CD_OBRA").Value
            ' The sales index goes into a form-level value rather than a control, for use by other
            ' pricing routines.
            If IsNumeric(Rst.Fields("PR_INDICE_VENDA").Value) Then Pr_Indice_Forma_Pagamento = Rst.Fields("PR_INDICE_VENDA").Value
            If IsNumeric(Rst.Fields("CD_TIPO_PEDIDO").Value) Then txt_Tipo_Pedido.Text = Rst.Fields("CD_TIPO_PEDIDO").Value
            If IsNumeric(Rst.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = Rst.Fields("VL_COTACAO").Value
            If IsNumeric(Rst.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = Rst.Fields("NR_PESO_LIQUIDO").Value
            If IsNumeric(Rst.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = Rst.Fields("NR_PESO_BRUTO").Value
            ' Only a positive address item is shown; its description is looked up with the client
            ' code, which is why txt_Cliente is filled a few lines earlier. ExibirEnderecoEntrega
            ' then runs whether or not an item was found.
            If IsNumeric(Rst.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso Rst.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then txtEnderecoEntrega.Text = Rst.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
            If IsNumeric(Rst.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso Rst.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(txtEnderecoEntrega.Text, txt_Cliente.Text)
            Call ExibirEnderecoEntrega(txt_Cliente.Text)

            ' The raw CD_CLIENTE column is passed here, not the text box, so it is passed even
            ' when that column did not pass IsNumeric above.
            X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(Rst.Fields("CD_CLIENTE").Value)

            ' The document type is kept only when the tax grid validation flag is True; for
            ' example, CD_TIPO_DOCUMENTO 5 with X_VALIDAR_GRADE_TRIBUTARIA False leaves
            ' Cod_Tipo_Documento_Tipo_Pedido at 0, as does a Null type.
            If IsNumeric(Rst.Fields("CD_TIPO_DOCUMENTO").Value) Then
                If Rst.Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value = True Then
                    Cod_Tipo_Documento_Tipo_Pedido = Rst.Fields("CD_TIPO_DOCUMENTO").Value
                Else
                    Cod_Tipo_Documento_Tipo_Pedido = 0
                End If
            Else
                Cod_Tipo_Documento_Tipo_Pedido = 0
            End If

            If Not IsDBNull(Rst.Fields("DS_OBS").Value) Then txt_OBS.Text = Rst.Fields("DS_OBS").Value
            If Not IsDBNull(Rst.Fields("NR_ORDEM_COMPRA").Value) Then txt_NrOrdemCompra.Text = Rst.Fields("NR_ORDEM_COMPRA").Value
            If IsDate(Rst.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = Rst.Fields("DT_ENTREGA").Value
            If IsDate(Rst.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = Rst.Fields("DT_EMISSAO").Value
            If IsDate(Rst.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Rst.Fields("DT_CADASTRO").Value
            If IsDate(Rst.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Rst.Fields("DT_ATUALIZACAO").Value
            If IsDate(Rst.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Rst.Fields("DT_CADASTRO").Value
            If IsDate(Rst.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Rst.Fields("DT_ATUALIZACAO").Value

            ' The reprocess button is only made visible here, for origin 2; this method never
            ' hides it, so it keeps the visibility set by earlier code.
            If IsNumeric(Rst.Fields("CD_ORIGEM").Value) AndAlso Rst.Fields("CD_ORIGEM").Value = 2 Then btn_Reprocessar_Impostos_Grade_Tributaria.Visible = True

            Call Set_Informacoes_Extras(Me, Rst.Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(informacoes:=True))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' The payment service is built from txt_Codigo.Text, so it depends on CD_PEDIDO having
            ' been copied into that box above.
            Dim pagamentoServico = New PagamentoLancamentoServico(OrigemPagamento.nfe, TipoPagamento.Receber, txt_Codigo.Text)

            ' Trim drops the joining space when the service returns no extra payment descriptions.
            lbl_FrPagto.Text = Trim(Rst.Fields("DS_FORMA_PAGAMENTO").Value & " " & pagamentoServico.ObterDescricoesTodosPagamentos)
            If Not IsDBNull(Rst.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = Rst.Fields("DS_LOGIN").Value
            If Not IsDBNull(Rst.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Rst.Fields("DS_LOGINAT").Value
            If Not IsDBNull(Rst.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = Rst.Fields("DS_VENDEDOR").Value
            If Not IsDBNull(Rst.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = Rst.Fields("DS_CARTEIRA").Value
            If Not IsDBNull(Rst.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = Rst.Fields("DS_MOEDA").Value
            If Not IsDBNull(Rst.Fields("DS_STATUS").Value) Then lbl_Status.Text = Rst.Fields("DS_STATUS").Value
            If Not IsDBNull(Rst.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = Rst.Fields("DS_CLIENTE").Value
            ' The client label is built in pieces: name, then "(DDD)" and phone when present, then
            ' CNPJ, state registration and city/UF, which are appended even when those columns are
            ' empty.
            If Not IsDBNull(Rst.Fields("NR_DDD_ENTIDADE").Value) Then lbl_Cliente.Text = lbl_Cliente.Text & " (" & Rst.Fields("NR_DDD_ENTIDADE").Value & ")"
            If Not IsDBNull(Rst.Fields("NR_TELEFONE_ENTIDADE").Value) Then lbl_Cliente.Text = lbl_Cliente.Text & " " & Rst.Fields("NR_TELEFONE_ENTIDADE").Value
            lbl_Cliente.Text = lbl_Cliente.Text & "  CNPJ: " & Rst.Fields("NR_CPFCNPJ_ENTIDADE").Value & "  INSC. ESTADUAL: " & Rst.Fields("NR_IE_ENTIDADE").Value & _
                                "  -  " & Rst.Fields("DS_CIDADE_ENTIDADE").Value & "/" & Rst.Fields("DS_UF_ENTIDADE").Value
            If Not IsDBNull(Rst.Fields("DS_FRETE").Value) Then lbl_Frete.Text = Rst.Fields("DS_FRETE").Value
            If Not IsDBNull(Rst.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = Rst.Fields("DS_TRANSPORTADOR").Value
            If Not IsDBNull(Rst.Fields("DS_OBRA").Value) Then lbl_Obra.Text = Rst.Fields("DS_OBRA").Value
            If Not IsDBNull(Rst.Fields("DS_TIPO_PEDIDO").Value) Then lbl_Tipo_Pedido.Text = Rst.Fields("DS_TIPO_PEDIDO").Value
            If Not IsDBNull(Rst.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = Rst.Fields("CD_TABELA_PRECO").Value
            If Not IsDBNull(Rst.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco_Cabecalho.Text = Rst.Fields("DS_TABELA_PRECO").Value

            ' The movement history tab is shown only when the order row flags it.
            If Rst.Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value = True Then tab_Principal.Visible = True Else tab_Principal.Visible = False

            ' Logins of the users who authorized the discount and the credit are read from
            ' TBL_USERS by code and joined into one label.
            If IsNumeric(Rst.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value) Then

                lbl_Usuarios_Autorizacoes.Text = "Desc. Aut.: " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " _
                                               & Rst.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value)
            End If

            If IsNumeric(Rst.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value) Then
                ' This test reads the label's current text, which this method does not reset, so a
                ' credit login is appended after whatever text the label already held.
                If Trim(lbl_Usuarios_Autorizacoes.Text) <> "" Then
                    lbl_Usuarios_Autorizacoes.Text = lbl_Usuarios_Autorizacoes.Text & " Créd. Aut.: " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " _
                                                   & Rst.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value)
                Else
                    lbl_Usuarios_Autorizacoes.Text = "Créd. Aut.: " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " _
                                                   & Rst.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value)
                End If
            End If

            ' The referring salesperson's name is fetched with a client-side cursor, which gives a
            ' real RecordCount; any nonzero count is taken as True.
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst_Local As New Recordset
                With Rst_Local
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_ENTIDADES " & _
                          "WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Local, Sql)
                    Sql = String.Empty
                    If .RecordCount Then lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                    .Close()
                End With
                Rst_Local = Nothing
            End If
            ' Val turns an empty or non-numeric order type into 0 before CLng, so the query always
            ' gets a number.
            tipoNf = retornarValorConsulta(Of Integer)($"SELECT NR_DESTINO_GERAR_NF FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {CLng(Val(txt_Tipo_Pedido.Text))}")
            Dim nnf As String
            ' When the order type's NR_DESTINO_GERAR_NF is 1 the invoice number comes from
            ' BuscaOutrasNotasGerada, otherwise Get_Nota_Fiscal fills it. The empty check keeps
            ' Convert.ToInt32 from throwing on a blank code.
            If tipoNf = 1 Then
                If lbl_Cod.Text <> "" Then
                    nnf = BuscaOutrasNotasGerada(Convert.ToInt32(lbl_Cod.Text))
                    If nnf <> "" Then
                        lbl_Nota_Fiscal.Text = nnf
                    Else
                        lbl_Nota_Fiscal.Text = ""
                    End If
                End If
            Else
                Call Get_Nota_Fiscal()
            End If

            ' Formatting and the loading indicators are finished before the grids and totals load,
            ' and those loads read the client, seller and code boxes filled above.
            Call Formata_Campos()
            Me.ObterTextoValorUnitarioSt()
            Call Loading_Principal(False)
            Rst = Nothing
            Call Loading_Fim()

            ' txt_DescCampo records the active control's text after the load.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Call Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
            Call Carrega_Totais_NF()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

            ' The seller's flex balance label and tooltip are set up from the seller code loaded
            ' above.
            Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' Any error in the load is reported through Trata_Erros with this method's name added
            ' to the message.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

End Class
