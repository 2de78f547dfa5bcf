' Fills an order form's header fields with a customer's defaults, and counts the order's items to
' decide whether a production order can be generated. The customer's registered row is read first
' and fills price table, notes, portfolio, payment form, currency and quote, carriers, sellers and
' freight. A second pass then uses the entity's default configuration, and each numeric value
' found there overwrites what the first pass set. Payment form and portfolio are next passed
' through their authorization lookups and validation handlers, and the delivery address is loaded
' last, so later steps always see the values chosen by earlier ones.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Atributos"

#End Region

#Region "Methods"
    ''' <summary>
    ''' Every step writes straight into the form's controls, and several validation handlers are
    ''' called by hand with synthetic event args. Any exception stops the sequence and goes to
    ''' Trata_Erros, so the form can be left partly filled.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()

        Try
            ' An empty or non-numeric customer code leaves the form untouched. The text is
            ' concatenated into the WHERE clause below, so it must be numeric there.
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' DoEvents lets the status bar repaint before the blocking queries run on the UI
            ' thread.
            Application.DoEvents()

            ' The raw portfolio and payment codes from the customer row are kept apart from the
            ' text boxes, because later steps may fill those boxes from other sources. The final
            ' check needs to know whether the customer record itself lacked them.
            Dim ValorCarteira As Object
            Dim ValorFormaPagamento As Object
            Dim rs_Consulta = New ADODB.Recordset
            Dim xSql As String
            With rs_Consulta
                .ActiveConnection = CnBanco
                ' A client-side ADO cursor makes RecordCount reliable, and every RecordCount test
                ' in this method depends on it.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                xSql = "SELECT CD_VENDEDOR_INDICADOR, CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS, DS_OBS_NF, " & _
                       "CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_MOEDA, CD_TABELA_PRECO, DS_TABELA_PRECO, " & _
                       "DS_MOEDA, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " & _
                       "CD_VENDEDOR, X_ATIVO " &
                       "FROM DBO.SEL_CLIENTES " &
                       "WHERE CD_ENTIDADE  = " & txt_Cliente.Text

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta, xSql)
                xSql = String.Empty
                ' With no customer row both stored values become Nothing. IsNumeric(Nothing) is
                ' False, so the configuration check near the end then runs.
                ValorCarteira = If(.RecordCount > 0, rs_Consulta.Fields("CD_CARTEIRA").Value, Nothing)
                ValorFormaPagamento = If(.RecordCount > 0, rs_Consulta.Fields("CD_FORMA_PAGAMENTO").Value, Nothing)
                If .RecordCount > 0 Then

                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                            ' The customer's price table is used only if it is flagged active in
                            ' TBL_TABELA_PRECOS. An inactive table clears both fields, while a
                            ' null code leaves them as they were.
                            If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ATIVO FROM TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = {0}", rs_Consulta.Fields("CD_TABELA_PRECO").Value), False, False) Then
                                txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                                ' Concatenating with "" turns a null description into empty text.
                                lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value & ""
                            Else
                                txt_Tabela_Preco.Text = ""
                                lbl_Tabela_Preco.Text = ""
                            End If
                        End If
                    End If

                    ' A null DS_OBS_NF keeps whatever text the notes box already held.
                    If Not IsDBNull(.Fields("DS_OBS_NF").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS_NF").Value
                    End If
                    ClienteAtivo = .Fields("X_ATIVO").Value
                    ' A portfolio is accepted only when its code is numeric and ValidarCarteira
                    ' returns a positive value. Otherwise both the code and its label are cleared.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) AndAlso ValidarCarteira(.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        ' Provider_Erro is called with an empty message for each accepted field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) AndAlso ValidarFormaDePagamento(.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If

                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                        ' The latest quote with a value above zero is taken, by DT_COTACAO
                        ' descending. If no such quote exists, the default 0D is written.
                        txt_VlCotacao.Text = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", txt_Moeda.Text), 0D, False)
                    Else
                        txt_Moeda.Text = ""
                        ' Without a currency the quote falls back to "1,0000", written with a
                        ' comma as the decimal separator.
                        txt_VlCotacao.Text = "1,0000"
                    End If

                    ' Formata_Campos runs after the quote text is written, so the formatting
                    ' includes it.
                    Formata_Campos()
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then
                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Transportador.Text = ""
                    End If

                    ' The text box is tested rather than the field so the label is cleared when no
                    ' carrier was set. The query uses the same code from the recordset.
                    If IsNumeric(txt_Transportador.Text) Then

                        Dim rs_Consulta02 = New ADODB.Recordset
                        With rs_Consulta02
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' X_TRANSPORTADOR = 1 limits the lookup to entities flagged as
                            ' carriers. A code belonging to a non-carrier yields an empty label.
                            xSql = "SELECT DS_ENTIDADE " & _
                                   "FROM DBO.TBL_ENTIDADES " & _
                                   "WHERE (CD_ENTIDADE = " & rs_Consulta.Fields("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"

                            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta02, xSql)
                            xSql = String.Empty
                            If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                                lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Transportador.Text = ""
                            End If
                            ' Inner recordsets are closed at once, but rs_Consulta stays open
                            ' because its fields are still read below.
                            .Close()
                            rs_Consulta02 = Nothing
                        End With
                    Else
                        lbl_Transportador.Text = ""
                    End If

                    If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                        txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Transportador_Redespacho.Text = ""
                    End If

                    If IsNumeric(txt_Transportador_Redespacho.Text) Then

                        Dim rs_Consulta03 = New ADODB.Recordset
                        With rs_Consulta03
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            xSql = "SELECT DS_ENTIDADE " & _
                                   "FROM DBO.TBL_ENTIDADES " & _
                                   "WHERE (CD_ENTIDADE = " & rs_Consulta.Fields("CD_TRANSPORTADOR_REDESPACHO").Value & ") AND (X_TRANSPORTADOR = 1)"

                            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta03, xSql)
                            xSql = String.Empty
                            If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                                lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Transportador_Redespacho.Text = ""
                            End If
                            .Close()
                            rs_Consulta03 = Nothing
                        End With
                    Else
                        lbl_Transportador_Redespacho.Text = ""
                    End If

                    ' A positive internal-seller code in the user's configuration takes priority
                    ' over the customer's CD_VENDEDOR. frm_Chamou is set to this form before the
                    ' lookup, and then the seller Validating handler is invoked to finish the
                    ' field.
                    If CodigoVendedorInternoConfigUsuario > 0 Then
                        frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                        txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs)
                    Else
                        If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                            txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                            Dim rs_Consulta04 = New ADODB.Recordset
                            With rs_Consulta04
                                .ActiveConnection = CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                xSql = "SELECT DS_ENTIDADE " &
                                       "FROM DBO.TBL_ENTIDADES " &
                                       "WHERE CD_ENTIDADE = " & txt_Vendedor.Text

                                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta04, xSql)
                                xSql = String.Empty
                                ' When no entity matches, lbl_Vendedor keeps its previous text.
                                If .RecordCount > 0 Then
                                    lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                                End If
                                .Close()
                                rs_Consulta04 = Nothing
                            End With
                        Else
                            txt_Vendedor.Text = ""
                        End If
                    End If

                    If IsNumeric(.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                        txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                        Application.DoEvents()

                        Dim rs_Consulta04 = New ADODB.Recordset
                        With rs_Consulta04
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            xSql = "SELECT DS_ENTIDADE " & _
                                   "FROM DBO.TBL_ENTIDADES " & _
                                   "WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"

                            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta04, xSql)
                            xSql = String.Empty
                            ' Example: when the indicating-seller code matches no entity,
                            ' RecordCount is 0 and the label becomes "".
                            lbl_Vendedor_Indicador_Venda.Text = If(.RecordCount > 0, .Fields("DS_ENTIDADE").Value, "")
                            .Close()
                            rs_Consulta04 = Nothing
                        End With

                    Else
                        lbl_Vendedor_Indicador_Venda.Text = ""
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        ' The customer's DS_OBS appears as a modal message box, and the rest of
                        ' the fill waits until the user dismisses it.
                        MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                    End If

                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    Else
                        lbl_Moeda.Text = ""
                    End If

                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    End If
                    ' Freight falls back in order: the customer's CD_FRETE, then Cod_Frete_Padrao,
                    ' then 1. Example: CD_FRETE is null, the box is empty and Cod_Frete_Padrao is
                    ' not numeric, so txt_Frete becomes 1. A numeric value already in the box is
                    ' kept.
                    If Not IsNumeric(txt_Frete.Text) Then
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                        Else
                            txt_Frete.Text = 1
                        End If
                    End If
                    ' txt_DescCampo is reset before the freight Validating handler is invoked by
                    ' hand.
                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Dim e As New System.ComponentModel.CancelEventArgs
                    txt_Frete_Validating(Me, e)

                End If
                ' The main recordset is closed only after every read from its fields is done.
                .Close()
                rs_Consulta = Nothing
            End With

            Dim Ds As New DataSet
            ' Only the first row of the first returned table is used. ToString turns a null into
            ' "", which fails IsNumeric, so that item keeps the value from the customer pass. Each
            ' description is copied together with its code.
            Ds = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)
            If Ds.Tables.Count > 0 AndAlso Ds.Tables(0).Rows.Count > 0 Then
                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then
                    txt_Carteira.Text = Ds.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                    lbl_Carteira.Text = Ds.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                End If

                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then
                    txt_FrPagto.Text = Ds.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                    lbl_FrPagto.Text = Ds.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                End If

                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_FRETE").ToString) Then
                    txt_Frete.Text = Ds.Tables(0).Rows(0).Item("CD_FRETE").ToString
                    lbl_Frete.Text = Ds.Tables(0).Rows(0).Item("DS_FRETE").ToString
                End If

                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString) Then
                    txt_Transportador.Text = Ds.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString
                    lbl_Transportador.Text = Ds.Tables(0).Rows(0).Item("DS_TRANSPORTADOR").ToString
                End If

                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_MOEDA").ToString) Then
                    txt_Moeda.Text = Ds.Tables(0).Rows(0).Item("CD_MOEDA").ToString
                    lbl_Moeda.Text = Ds.Tables(0).Rows(0).Item("DS_MOEDA").ToString
                End If

                ' The seller priority is repeated here so the configuration pass cannot overwrite
                ' a user-configured internal seller.
                If CodigoVendedorInternoConfigUsuario > 0 Then
                    frm_Chamou = Me.Name
                    ObterVendedorInternoConfiguracaoDoUsuario()
                    txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs)
                Else
                    If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString) Then
                        txt_Vendedor.Text = Ds.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = Ds.Tables(0).Rows(0).Item("DS_VENDEDOR").ToString
                    End If
                End If

                If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                    txt_Tabela_Preco.Text = Ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                    lbl_Tabela_Preco.Text = Ds.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                End If

            End If
            Ds = Nothing

            ' Both authorization lookups run after both fill passes. Each gets the code box and
            ' the current label and returns the label text to show.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' This test uses the values captured from the customer row, not the text boxes. If
            ' either code was missing there, the order configuration is validated against this
            ' form.
            If Not IsNumeric(ValorCarteira) OrElse Not IsNumeric(ValorFormaPagamento) Then
                Funcoes.ValidarConfiguracoesPedidos(Me)
            End If

            ' The payment-form handler receives Nothing as its event args, so changes to that
            ' handler must cope with a Nothing argument.
            txt_FrPagto_Validating(txt_FrPagto, Nothing)


            ' Codigo_Pesquisado is read right after Get_Endereco_Entrega runs for this customer
            ' and form. Zero or less leaves the address code box blank.
            Procedures.Get_Endereco_Entrega(txt_Cliente.Text, Me)
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, txt_Cliente.Text)
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado <= 0, "", Codigo_Pesquisado)

        Catch ex As Exception
            ' The message sent to Trata_Erros carries the method name. The exception is not
            ' rethrown.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the order whose code is shown in lbl_Cod has at least one row in
    ''' SEL_PEDIDOS_ITENS. When TipoItemOrdemProduto is set, only items of the listed types count.
    ''' Example: code 15 with types "3;7" builds WHERE (CD_PEDIDO = 15) AND CD_TIPO_ITEM IN(3 , 7),
    ''' and a count of 2 gives True.
    ''' </summary>
    Private Function ValidarPodeGerarOrdemProducao() As Boolean

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT COUNT(*) FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = {lbl_Cod.Text}) {If(Not IsNothing(_configuracaoPedido.TipoItemOrdemProduto), $" AND CD_TIPO_ITEM IN({_configuracaoPedido.TipoItemOrdemProduto.Replace(";", " , ")})", "")}") > 0

    End Function

#End Region

End Class
