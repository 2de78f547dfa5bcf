' Loads one stored quote into the form: Localizar reads the row whose key is in Codigo_Pesquisado
' from the SEL_ORCAMENTOS view through the shared TbOrcamentos recordset and copies each column
' into the matching text boxes and labels. It then fills in related text that needs further work:
' the seller name, any linked service order, payment descriptions, the last classification and the
' delivery address. Last, it recalculates totals and switches the buttons to consult mode.
' Codigo_Pesquisado must be set before the call and is reset to 0 once the query opens. Status-bar
' text plus DoEvents keeps the user informed during each slow step.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.SqlServer.Cadastros

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Metodos"

    ''' <summary>
    ''' Fills the form from the record keyed by Codigo_Pesquisado; any exception is reported through
    ''' Trata_Erros with this method's name, and the form is left partly filled.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no search is pending, so the recordset and controls are not touched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            If TbOrcamentos Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            ' Clears the credit-authorization flag so the value from a previously shown quote does
            ' not carry over to this one.
            X_Autorizou_Credito = False
            Loading_Inicia(False)

            With TbOrcamentos
                Dim Sql As String = ""

                ' A State of 1 is ADO's open state; the recordset is closed first because ADO
                ' raises an error when Open is called on a recordset that is already open.
                If .State = 1 Then .Close()

                Loading_Principal(True)

                ' The key is joined in as a number, so a pending code of 125 gives "SELECT * FROM
                ' SEL_ORCAMENTOS WHERE (CD_ORCAMENTO = 125)".
                Sql = "SELECT * FROM SEL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Codigo_Pesquisado & ")"
                ' The dynamic cursor with pessimistic locking keeps the loaded row open for later
                ' edits through the same TbOrcamentos recordset.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Resetting the key here makes a repeat call with no new search return at the
                ' first check.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' No matching row: the loading state ends and the form keeps whatever it showed
                ' before.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each numeric column is copied only when IsNumeric passes; IsNumeric is False for
                ' DBNull, so a null column leaves the control's current text unchanged instead of
                ' clearing it.
                If IsNumeric(TbOrcamentos.Fields("CD_ORCAMENTO").Value) Then txt_Codigo.Text = TbOrcamentos.Fields("CD_ORCAMENTO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_ORCAMENTO").Value) Then lbl_Cod.Text = TbOrcamentos.Fields("CD_ORCAMENTO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_FILIAL").Value) Then ed_Filial.Text = TbOrcamentos.Fields("CD_FILIAL").Value

                If IsNumeric(TbOrcamentos.Fields("CD_STATUS").Value) Then ed_Status.Text = TbOrcamentos.Fields("CD_STATUS").Value

                If IsNumeric(TbOrcamentos.Fields("CD_ENTIDADE").Value) Then txt_Cliente.Text = TbOrcamentos.Fields("CD_ENTIDADE").Value

                If IsNumeric(TbOrcamentos.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = TbOrcamentos.Fields("CD_CARTEIRA").Value

                If IsNumeric(TbOrcamentos.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = TbOrcamentos.Fields("CD_VENDEDOR").Value

                If IsNumeric(TbOrcamentos.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = TbOrcamentos.Fields("CD_FORMA_PAGAMENTO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_PRAZO_ENTREGA").Value) Then txt_PrEntrega.Text = TbOrcamentos.Fields("CD_PRAZO_ENTREGA").Value

                If IsNumeric(TbOrcamentos.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = TbOrcamentos.Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(TbOrcamentos.Fields("CD_FRETE").Value) Then txt_Frete.Text = TbOrcamentos.Fields("CD_FRETE").Value
                If IsNumeric(TbOrcamentos.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = TbOrcamentos.Fields("VL_FRETE").Value

                If IsNumeric(TbOrcamentos.Fields("VL_FRETE_FOB").Value) Then txtValorFreteFOB.Text = TbOrcamentos.Fields("VL_FRETE_FOB").Value

                If IsNumeric(TbOrcamentos.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = TbOrcamentos.Fields("VL_DESCONTO").Value

                If IsNumeric(TbOrcamentos.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = TbOrcamentos.Fields("PR_DESCONTO").Value

                If IsNumeric(TbOrcamentos.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = TbOrcamentos.Fields("VL_OUTRAS").Value

                If IsNumeric(TbOrcamentos.Fields("CD_STATUS_SITUACAO").Value) Then txt_Status_Situacao.Text = TbOrcamentos.Fields("CD_STATUS_SITUACAO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = TbOrcamentos.Fields("CD_VEICULO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = TbOrcamentos.Fields("CD_VENDEDOR_INDICADOR").Value

                If IsNumeric(TbOrcamentos.Fields("CD_OBRA").Value) Then txt_Obra.Text = TbOrcamentos.Fields("CD_OBRA").Value

                If IsNumeric(TbOrcamentos.Fields("CD_CONTATO").Value) Then txt_Contato.Text = TbOrcamentos.Fields("CD_CONTATO").Value

                ' The delivery-address item is copied only when it is numeric and above zero; a
                ' null or 0 leaves the box as it was, and an empty box skips the address lookup
                ' after the With block.
                If IsNumeric(TbOrcamentos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) Then

                    If TbOrcamentos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value > 0 Then

                        txtEnderecoEntrega.Text = TbOrcamentos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
                    End If

                End If

                ' Holds the authorizing user code, or an empty string when the column is not
                ' numeric; the same assignment is repeated further down.
                Cd_Usuario_Autorizou = If(IsNumeric(.Fields("CD_USUARIO_AUTORIZOU").Value), .Fields("CD_USUARIO_AUTORIZOU").Value, "")

                If IsNumeric(TbOrcamentos.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = TbOrcamentos.Fields("CD_MOEDA").Value
                If IsNumeric(TbOrcamentos.Fields("CD_TIPO_ORCAMENTO").Value) Then txt_Tipo_Orcamento.Text = TbOrcamentos.Fields("CD_TIPO_ORCAMENTO").Value

                If IsNumeric(TbOrcamentos.Fields("CD_ENTIDADE_AUTORIZADA").Value) Then lbl_Pessoa_Compradora.Text = .Fields("CD_ENTIDADE_AUTORIZADA").Value

                ' Free-text columns are guarded with IsDBNull rather than IsNumeric, so an empty
                ' string in the database does overwrite the control.
                If Not IsDBNull(TbOrcamentos.Fields("NR_ORDEM_COMPRA").Value) Then txt_NrOrdemCompra.Text = TbOrcamentos.Fields("NR_ORDEM_COMPRA").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_IMPOSTOS").Value) Then txt_Impostos.Text = TbOrcamentos.Fields("DS_IMPOSTOS").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_VALIDADE").Value) Then txt_Validade.Text = TbOrcamentos.Fields("DS_VALIDADE").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_CABECALHO").Value) Then txt_Cabecalho.Text = TbOrcamentos.Fields("DS_CABECALHO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_OBS").Value) Then txt_OBS.Text = TbOrcamentos.Fields("DS_OBS").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_ATENCAO").Value) Then txt_Atencao.Text = TbOrcamentos.Fields("DS_ATENCAO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_EMAIL").Value) Then txt_Email.Text = TbOrcamentos.Fields("DS_EMAIL").Value

                If Not IsDBNull(TbOrcamentos.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = TbOrcamentos.Fields("CD_TABELA_PRECO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = TbOrcamentos.Fields("DS_TABELA_PRECO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_DESCONTO_CASCATA").Value) Then lbl_PrDesconto_Cascata.Text = TbOrcamentos.Fields("DS_DESCONTO_CASCATA").Value

                ' Unlike the other fields, this box is cleared to "" when the column is not
                ' numeric; IIf evaluates both branches, so the column value is read even when it
                ' is then discarded.
                txtUltimaClassificacao.Text = IIf(IsNumeric(TbOrcamentos.Fields("CD_ULTIMA_CLASSIFICACAO").Value) = False, "", .Fields("CD_ULTIMA_CLASSIFICACAO").Value)

                ' Dates are copied only when IsDate accepts the value, so a null date leaves the
                ' previous text in place.
                If IsDate(TbOrcamentos.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = TbOrcamentos.Fields("DT_EMISSAO").Value
                If IsDate(TbOrcamentos.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = TbOrcamentos.Fields("DT_ENTREGA").Value
                If IsDate(TbOrcamentos.Fields("DT_VENCIMENTO").Value) Then txt_DtVencimento.Text = TbOrcamentos.Fields("DT_VENCIMENTO").Value
                If IsDate(TbOrcamentos.Fields("DT_RETORNO").Value) Then txt_DtRetorno.Text = TbOrcamentos.Fields("DT_RETORNO").Value
                If IsDate(TbOrcamentos.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbOrcamentos.Fields("DT_CADASTRO").Value
                If IsDate(TbOrcamentos.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbOrcamentos.Fields("DT_ATUALIZACAO").Value

                Cd_Usuario_Autorizou = If(IsNumeric(.Fields("CD_USUARIO_AUTORIZOU").Value), .Fields("CD_USUARIO_AUTORIZOU").Value, "")

                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrVolumes.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value

                ' The payment-method index is kept in a field, not a control, and it keeps its
                ' previous value when this column is not numeric.
                If IsNumeric(.Fields("PR_INDICE_VENDA").Value) Then _percentualIndiceFormaPagamento = .Fields("PR_INDICE_VENDA").Value

                ' Assigned with no numeric check, so this field can receive DBNull when the column
                ' is null.
                _codigoItemEnderecoEntrega = .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value

                ' A service order stored on the quote itself is shown as the order that generated
                ' it; otherwise the service-order table is searched for an order pointing back to
                ' this quote.
                If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                    lbl_Ordem_Servico.Text = "Orçamento Gerado Através da Ordem de Serviço Nr.: " & .Fields("CD_ORDEM_SERVICO").Value

                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculada."
                    Application.DoEvents()

                    ' The filter uses lbl_Cod, filled a few lines earlier from CD_ORCAMENTO, so
                    ' for quote 125 the condition is "CD_ORCAMENTO = 125".
                    Dim ordemServico As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM", "TBL_ORDEM_SERVICO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")

                    If IsNumeric(ordemServico) Then
                        lbl_Ordem_Servico.Text = "Ordem de Serviço Vinculada Nr.: " & ordemServico
                    Else
                        lbl_Ordem_Servico.Text = ""
                    End If

                End If

                ' A numeric fiscal coupon number takes precedence over the printed-DAV flag; if
                ' neither applies, the label keeps its previous text.
                If IsNumeric(TbOrcamentos.Fields("NR_CUPOM_FISCAL").Value) = True Then
                    lbl_Dav_Impresso_PDV.Text = "DAV FATURADO EM PAF-ECF"
                ElseIf TbOrcamentos.Fields("X_IMPRIMIU_DAV").Value = True Then
                    lbl_Dav_Impresso_PDV.Text = "DAV IMPRESSO EM PAF-ECF"
                End If

                ' The button follows only the quote's own CD_ORDEM_SERVICO column, so an order
                ' found by the reverse lookup above does not enable it.
                If IsNumeric(TbOrcamentos.Fields("CD_ORDEM_SERVICO").Value) = True Then
                    btn_Abrir_Ordem_Servico.Enabled = True
                Else
                    btn_Abrir_Ordem_Servico.Enabled = False
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The seller name is read from TBL_ENTIDADES with a separate client-side recordset
                ' on the shared connection, and only when the seller code box holds a number.
                If IsNumeric(txt_Vendedor.Text) Then
                    Dim TbVendedor As New ADODB.Recordset

                    With TbVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor.Text & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, Sql)
                        Sql = String.Empty

                        ' Reads the first row directly, so the code expects a matching entity row
                        ' to exist for the seller code.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        .Close()

                        TbVendedor = Nothing
                    End With
                End If

                If Not IsDBNull(TbOrcamentos.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbOrcamentos.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbOrcamentos.Fields("DS_LOGINAT").Value

                ' The name typed on the quote is preferred; otherwise the registered entity name
                ' is used, and joining it to "" turns a null into an empty string.
                If Not IsDBNull(TbOrcamentos.Fields("DS_ENTIDADE_DIGITADA").Value) Then
                    txt_Cliente_Digitado.Text = TbOrcamentos.Fields("DS_ENTIDADE_DIGITADA").Value
                Else
                    txt_Cliente_Digitado.Text = "" & TbOrcamentos.Fields("DS_ENTIDADE").Value
                End If

                ' The payment service is built from the quote code just placed in txt_Codigo.
                Dim formasPagamentoServico As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(OrigemPagamento.Orcamento, Enumeradores.TipoPagamento.Receber, txt_Codigo.Text)
                ' Trim removes the separating space when either part is empty; for example
                ' "Boleto" joined to an empty description gives "Boleto".
                lbl_FrPagto.Text = Trim(.Fields("DS_FORMA_PAGAMENTO").Value & " " & formasPagamentoServico.ObterDescricoesTodosPagamentos)

                If Not IsDBNull(TbOrcamentos.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = TbOrcamentos.Fields("DS_FILIAL").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = TbOrcamentos.Fields("DS_CARTEIRA").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = TbOrcamentos.Fields("DS_TRANSPORTADOR").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_STATUS").Value) Then lbl_Status.Text = TbOrcamentos.Fields("DS_STATUS").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_PRAZO_ENTREGA").Value) Then lbl_PrEntrega.Text = TbOrcamentos.Fields("DS_PRAZO_ENTREGA").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_FRETE").Value) Then lbl_Frete.Text = TbOrcamentos.Fields("DS_FRETE").Value

                ' The summary label is built only when the entity name exists; the other joined
                ' columns may be null and then show as empty between the fixed captions.
                If Not IsDBNull(TbOrcamentos.Fields("DS_ENTIDADE").Value) Then lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_ENTIDADE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_ENTIDADE").Value & "  -  " & .Fields("DS_CIDADE_ENTIDADE").Value & "/" & .Fields("DS_UF_ENTIDADE").Value

                If Not IsDBNull(TbOrcamentos.Fields("DS_ENTIDADE").Value) Then lbl_Cliente_Nome.Text = TbOrcamentos.Fields("DS_ENTIDADE").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_FANTASIA_ENTIDADE").Value) Then lbl_Cliente_Fantasia.Text = TbOrcamentos.Fields("DS_FANTASIA_ENTIDADE").Value

                If Not IsDBNull(TbOrcamentos.Fields("DS_STATUS_SITUACAO").Value) Then lbl_Status_Situacao.Text = TbOrcamentos.Fields("DS_STATUS_SITUACAO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_VEICULO").Value) Then lbl_Veiculo.Text = TbOrcamentos.Fields("DS_VEICULO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_VENDEDOR_INDICADOR").Value) Then lbl_Vendedor_Indicador_Venda.Text = TbOrcamentos.Fields("DS_VENDEDOR_INDICADOR").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_USUARIO_AUTORIZOU").Value) Then lbl_UsuarioAutorizou_Credito.Text = TbOrcamentos.Fields("DS_USUARIO_AUTORIZOU").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_OBRA").Value) Then lbl_Obra.Text = TbOrcamentos.Fields("DS_OBRA").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_CONTATO").Value) Then lbl_Contato.Text = TbOrcamentos.Fields("DS_CONTATO").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = TbOrcamentos.Fields("DS_MOEDA").Value
                If Not IsDBNull(TbOrcamentos.Fields("DS_TIPO_ORCAMENTO").Value) Then lbl_Tipo_Orcamento.Text = TbOrcamentos.Fields("DS_TIPO_ORCAMENTO").Value

                If Not String.IsNullOrEmpty(txtUltimaClassificacao.Text) Then
                    ' Searches every classification for the one whose code matches the box; when
                    ' none matches, FirstOrDefault returns Nothing and the interpolated string
                    ' becomes "".
                    lblUltimaCompra.Text = $"{ _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoClassificacao = txtUltimaClassificacao.Text).Select(Function(y) y.DescricaoClassificacao).FirstOrDefault()}"
                Else
                    lblUltimaCompra.Text = ""
                End If

                ' The loading state ends before the delivery address is shown and before the work
                ' that follows the With block.
                Loading_Principal(False)

                ExibirEnderecoEntrega()
            End With

            If txtEnderecoEntrega.Text <> "" Then
                ' CLng and CInt require both the address item and the client code to be numeric
                ' text; the item is numeric whenever this box was filled above.
                lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(CLng(txtEnderecoEntrega.Text), CInt(txt_Cliente.Text))
            End If

            ' Stores the focused control's text in txt_DescCampo after the record has been loaded.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Totals are recalculated only after every field has been filled, since they depend on
            ' the values just loaded.
            Carrega_Totais_NF()

            ' Puts the buttons into consult mode for the loaded record.
            Controla_Botoes(Enumeradores.Operacoes.Consultar)

            ' Sets up the seller's balance label and tooltip from the seller code loaded above.
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The message includes this method's name so the error log shows where it happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
