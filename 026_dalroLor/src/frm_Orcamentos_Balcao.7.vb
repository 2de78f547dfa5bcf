' Loads one record from the SEL_ORCAMENTOS view into the form's shared TbCabecalho recordset,
' keyed by Codigo_Pesquisado, and retries the open for as long as Get_DeadLock asks for another
' attempt. Each column is copied into its text box, label or form field only when it passes a
' numeric, date or DBNull check, and this method never clears a control, so a control whose column
' fails its check keeps its earlier content. After the header it fills the payment, delivery
' address, seller balance, totals, item grid and button state, in that order. Codigo_Pesquisado is
' set back to zero once the query has run, so each search value is used only once. Any exception
' ends in Trata_Erros.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports ADODB
Imports System.Type
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Negocios.Vendas
Imports System.Math
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Entities.Cadastros.Funcoes

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form

    ''' <summary>
    ''' Needs Codigo_Pesquisado to hold a non-zero record code before it is called. It fills the
    ''' whole form from that record and returns quietly when there is nothing to look up or no row
    ''' matches.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no search is pending, so the method leaves before it touches the
            ' recordset, the status bar or any control.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast(Me) runs before the Nothing test, and the method then stops without a
            ' message if TbCabecalho is still Nothing afterwards.
            Type_Cast(Me)
            If TbCabecalho Is Nothing Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking query. It also processes
            ' any other pending window messages at this point.
            Application.DoEvents()
            ' Cleared on every lookup, so a credit authorization flag from the record loaded
            ' before cannot apply to this one.
            X_Autorizou_Credito = False

            With TbCabecalho 'Seleciona Cabecalho de NF
                Dim myConn As String = ""
                ' A State of 1 is the ADODB open state. The recordset is closed first so that
                ' Abrir_RecordSet can reopen the same object with the new query.
                If .State = 1 Then
                    .Close()
                End If
                ' The loading indicator is switched off again both in the no-row branch and after
                ' the field copy.
                Loading_Principal(True)

                ' Every name read later through .Fields must appear in this list. A lookup of an
                ' unlisted column raises an error, which lands in the outer handler.
                myConn = "SELECT CD_ORCAMENTO, CD_TABELA_PRECO, NR_ORDEM_COMPRA, DS_TABELA_PRECO, DS_DESCONTO_CASCATA"
                myConn &= ", CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_ENTIDADE_AUTORIZADA, CD_USUARIO, CD_USUARIOAT, CD_ORDEM_SERVICO, CD_TIPO_ORCAMENTO, DS_TIPO_ORCAMENTO, DS_ATENCAO, DT_VENCIMENTO, DS_FANTASIA_ENTIDADE"
                myConn &= ", PR_INDICE_VENDA, NR_TIPO_AUTORIZACAO_CREDITO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, NR_DIAS_VALIDADE_ORCAMENTO"
                myConn &= ", CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, CD_ENTIDADE, CD_FRETE, DS_OBS, DS_IMPOSTOS, DS_VALIDADE, DT_ENTREGA, DT_EMISSAO"
                myConn &= ", DT_CADASTRO, DT_ATUALIZACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_FRETE, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, CD_TRANSPORTADOR"
                myConn &= ", CD_STATUS_SITUACAO, CD_VENDEDOR_INDICADOR, CD_OBRA, NR_CUPOM_FISCAL, X_IMPRIMIU_DAV"
                myConn &= ", DS_LOGIN, DS_LOGINAT, DS_USUARIO_AUTORIZOU, DS_VENDEDOR, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_STATUS, DS_ENTIDADE, NR_DDD_ENTIDADE"
                myConn &= ", NR_TELEFONE_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE"
                myConn &= ", DS_FRETE, DS_TRANSPORTADOR, DS_STATUS_SITUACAO, DS_VENDEDOR_INDICADOR, DS_OBRA, X_GERAR_NF_TRANSFERENCIA_AUTOMATICA, NR_QUANTIDADE, NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_ITEM_ENDERECO_ENTREGA_NF"
                myConn &= ",CD_USUARIO_AUTORIZOU"
                myConn &= ", DS_ENTIDADE_DIGITADA"
                myConn &= " FROM DBO.SEL_ORCAMENTOS"
                ' The code is joined directly into the text; for example, a Codigo_Pesquisado of
                ' 1520 gives "WHERE (CD_ORCAMENTO = 1520)".
                myConn &= " WHERE (CD_ORCAMENTO = " & Codigo_Pesquisado & ")"

                ' Exit Do on success ends the loop. After an exception the loop repeats only while
                ' Get_DeadLock returns True, and no retry count is kept here. A False return
                ' leaves the loop, and the RecordCount test below then runs on whatever state the
                ' failed open left.
                Do
                    Try
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbCabecalho, myConn)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & myConn) Then
                            Exit Do
                        End If
                    End Try
                Loop

                ' Cleared whether or not a row was found, so a second call without a new code
                ' exits at the first check.
                Codigo_Pesquisado = 0
                myConn = String.Empty
                ' Only the current row is read. With no row, the else branch stops before any
                ' control or the totals are touched.
                If .RecordCount > 0 Then

                    ' The same code goes to both txt_Codigo and lbl_Cod. Later, txt_Codigo is
                    ' converted with CInt to build the payment service.
                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                        txt_Codigo.Text = .Fields("CD_ORCAMENTO").Value
                    End If

                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                        lbl_Cod.Text = .Fields("CD_ORCAMENTO").Value
                    End If

                    If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                        txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    End If

                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    End If

                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    End If

                    If IsNumeric(.Fields("CD_STATUS").Value) Then
                        ed_Status.Text = .Fields("CD_STATUS").Value
                    End If

                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                    End If

                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    End If

                    ' Text columns are checked only for DBNull, so an empty string in the database
                    ' still overwrites the control.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    If Not IsDBNull(.Fields("DS_IMPOSTOS").Value) Then
                        txt_Impostos.Text = .Fields("DS_IMPOSTOS").Value
                    End If

                    If Not IsDBNull(.Fields("DS_VALIDADE").Value) Then
                        txt_Validade.Text = .Fields("DS_VALIDADE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ATENCAO").Value) Then
                        txt_Atencao.Text = .Fields("DS_ATENCAO").Value
                    End If

                    If Not IsDBNull(.Fields("NR_ORDEM_COMPRA").Value) Then
                        txt_NrOrdemCompra.Text = .Fields("NR_ORDEM_COMPRA").Value
                    End If

                    ' IsDate accepts the field, and assigning it to Text turns the date into a
                    ' string in the current culture's format.
                    If IsDate(.Fields("DT_ENTREGA").Value) Then
                        txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value
                    End If

                    If IsDate(.Fields("DT_EMISSAO").Value) Then
                        txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                    End If

                    If IsDate(.Fields("DT_VENCIMENTO").Value) Then
                        txt_DtVencimento.Text = .Fields("DT_VENCIMENTO").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsNumeric(.Fields("VL_FRETE").Value) Then
                        txt_VlFrete.Text = .Fields("VL_FRETE").Value
                    End If

                    If IsNumeric(.Fields("VL_OUTRAS").Value) Then
                        txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                    End If

                    If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                        txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                        txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then
                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    End If

                    If IsNumeric(.Fields("CD_STATUS_SITUACAO").Value) Then
                        txt_Status_Situacao.Text = .Fields("CD_STATUS_SITUACAO").Value
                    End If

                    If IsNumeric(.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                        txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                    End If

                    If IsNumeric(.Fields("CD_OBRA").Value) Then
                        txtObraCabecalho.Text = .Fields("CD_OBRA").Value
                    End If

                    ' This fills a form-level value, not a control. Other calculations on the form
                    ' can then use the stored index.
                    If IsNumeric(.Fields("PR_INDICE_VENDA").Value) Then
                        Pr_Indice_Forma_Pagamento = .Fields("PR_INDICE_VENDA").Value
                    End If

                    If IsNumeric(.Fields("CD_TIPO_ORCAMENTO").Value) Then
                        txt_Tipo_Orcamento.Text = .Fields("CD_TIPO_ORCAMENTO").Value
                    End If

                    If IsNumeric(.Fields("CD_ENTIDADE_AUTORIZADA").Value) Then
                        lbl_Pessoa_Compradora.Text = .Fields("CD_ENTIDADE_AUTORIZADA").Value
                    End If

                    ' Filled only while still empty, so a value set before Localizar runs is kept.
                    ' A non-numeric column gives "".
                    If Cd_Usuario_Autorizou = "" Then
                        Cd_Usuario_Autorizou = If(IsNumeric(TbCabecalho.Fields("CD_USUARIO_AUTORIZOU").Value), .Fields("CD_USUARIO_AUTORIZOU").Value, "")
                    End If

                    ' Uses whatever txtLote currently holds, because this method does not set that
                    ' text box.
                    BuscaPesquisaSecundariaLote(txtLote.Text)

                    ' CD_ORIGEM_DADOS is passed without any DBNull or numeric check.
                    Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                    ' A numeric NR_CUPOM_FISCAL takes priority over the printed flag. When neither
                    ' condition holds, the label keeps its earlier text.
                    If IsNumeric(.Fields("NR_CUPOM_FISCAL").Value) Then
                        lbl_Dav_Impresso_PDV.Text = "DAV FATURADO EM PAF-ECF"
                    ElseIf .Fields("X_IMPRIMIU_DAV").Value = True Then
                        lbl_Dav_Impresso_PDV.Text = "DAV IMPRESSO EM PAF-ECF"
                    End If

                    ' The service-order button follows CD_ORDEM_SERVICO on every load and is
                    ' disabled when the column is not numeric.
                    If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                        btn_Abrir_Ordem_Servico.Enabled = True
                    Else
                        btn_Abrir_Ordem_Servico.Enabled = False
                    End If

                    If IsNumeric(.Fields("NR_TIPO_AUTORIZACAO_CREDITO").Value) Then

                        ' Only type 1 writes a text. Any other value leaves lbl_Tipo_Autorizacao
                        ' unchanged.
                        If .Fields("NR_TIPO_AUTORIZACAO_CREDITO").Value = 1 Then
                            lbl_Tipo_Autorizacao.Text = "AUTORIZADO - CLIENTE COM LIMITE DE CRÉDITO DISPONÍVEL"
                        End If

                    End If

                    If Not IsDBNull(.Fields("DS_DESCONTO_CASCATA").Value) Then
                        lbl_PrDesconto_Cascata.Text = .Fields("DS_DESCONTO_CASCATA").Value
                    End If

                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then
                        lbl_Tabela_Preco_Cabecalho.Text = .Fields("DS_TABELA_PRECO").Value
                    End If

                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                        txt_NrVolumes.Text = .Fields("NR_QUANTIDADE").Value
                    End If

                    If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then
                        txt_NrPeso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                    End If

                    If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then
                        txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                    End If

                    ' Only values above zero count as a delivery address item, so 0 leaves
                    ' txtEnderecoEntrega as it was.
                    If IsNumeric(.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) Then
                        If .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then
                            txtEnderecoEntrega.Text = .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
                        End If
                    End If

                    If IsNumeric(.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) Then
                        If .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then
                            ' Reads back the text just written and the client code. For example,
                            ' item 3 and client 45 call ObterDescricaoEnderecoEntrega(3, 45). CInt
                            ' fails if txt_Cliente does not hold a number, and the outer handler
                            ' catches that.
                            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(CType(txtEnderecoEntrega.Text, Long), CInt(txt_Cliente.Text))
                        End If
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' Built from txt_Codigo, so it depends on the CD_ORCAMENTO copy above having
                    ' filled that box.
                    Dim _pagamentoLancamentoServico As New Negocios.Faturamento.PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.Mov_Faturamento_Parcela_Orcamento, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))

                    ' The header description and the list of every payment description are joined,
                    ' and Trim drops the stray space when one part is empty.
                    lbl_FrPagto.Text = Trim(.Fields("DS_FORMA_PAGAMENTO").Value & " " & _pagamentoLancamentoServico.ObterDescricoesTodosPagamentos())

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
                        lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                    End If

                    If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    End If

                    If Not IsDBNull(.Fields("DS_STATUS").Value) Then
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ENTIDADE_DIGITADA").Value) Then
                        txtNomeClienteTemp.Text = .Fields("DS_ENTIDADE_DIGITADA").Value
                    End If

                    If Not IsDBNull(.Fields("DS_FRETE").Value) Then
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then
                        lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                    End If

                    If Not IsDBNull(.Fields("DS_STATUS_SITUACAO").Value) Then
                        lbl_Status_Situacao.Text = .Fields("DS_STATUS_SITUACAO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_VENDEDOR_INDICADOR").Value) Then
                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_VENDEDOR_INDICADOR").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBRA").Value) Then
                        lblObraCabecalho.Text = .Fields("DS_OBRA").Value
                    End If

                    If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU").Value) Then
                        lbl_UsuarioAutorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU").Value
                    End If

                    If Not IsDBNull(.Fields("DS_TIPO_ORCAMENTO").Value) Then
                        lbl_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                    End If

                    ' AndAlso stops at the first false test, so Get_Lancamento_Vencido runs only
                    ' for status 1 with the form flag set. It checks the due date already placed
                    ' in txt_DtVencimento, and the unit prices are refreshed only outside PDV
                    ' mode.
                    If .Fields("CD_STATUS").Value = 1 AndAlso X_Atualiza_Valor_Unitario_Vencimento AndAlso Get_Lancamento_Vencido(txt_DtVencimento.Text, Me, True, False) AndAlso Not X_PDV Then
                        Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(False, True)
                    End If
                Else
                    ' With no row, the status goes back to "Pronto." and the totals, grid and
                    ' buttons are not reloaded, so they keep showing the earlier record.
                    Loading_Principal(False)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                Loading_Principal(False)

            End With 'Fim Seleciona Cabecalho de NF

            Dim X_Flex = _funcoesGenericasEnderecoEntrega

            ' When the client box is empty, 0 is passed as the client code, so this call never
            ' receives an empty string.
            Call X_Flex.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            ' Stores the focused control's text after the load. It is skipped when no control has
            ' focus.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Uses the seller code copied from CD_VENDEDOR, or the box's earlier text if that
            ' column was not numeric.
            Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            ' Totals are loaded before the item grid, and Controla_Botoes(4) runs last so the
            ' button state is set once the data is in place.
            Call Carrega_Totais_NF()

            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Reports the message together with the method name. Loading_Principal(False) is not
            ' called on this path.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
