' Fills the counter quote form with a customer's default commercial settings once a numeric
' customer code is typed. A first query on the customer view sets price table, notes, wallet,
' payment form, quote type, carriers, seller and freight, looking up names for carrier and seller.
' A second source, Get_Configuracoes_Padrao_Entidade, then overwrites any of these that it holds
' as numeric codes. Authorization checks on payment form and wallet, the delivery address and the
' discount mode run last, so they see the final values. Any exception goes to Trata_Erros, and the
' main recordset is closed in Finally if it is still open.
Imports System.ComponentModel
Imports System.Reflection.MethodBase

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Get_Dados_Padrao_Cliente()
        Dim rs As New ADODB.Recordset
        Try

            ' A blank or non-numeric customer code leaves every field unchanged, since the code is
            ' concatenated directly into the SQL below.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."

            ' Lets the status bar repaint before the blocking database calls.
            Application.DoEvents()

            Dim Sql As String
            Dim Ds As DataSet

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS_NF, DS_OBS, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TIPO_ORCAMENTO, DS_TIPO_ORCAMENTO, PR_MAXIMO_DESCONTO," & _
                " CD_MOEDA, CD_TABELA_PRECO, DS_MOEDA, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_VENDEDOR, X_PRECO_VENDA_CUSTO_MEDIO, X_ATIVO" & _
                " FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & txt_Cliente.Text

            Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs, Sql)

            Sql = String.Empty
            ' No matching customer skips the whole first fill, so fields keep their earlier
            ' values, but the second settings source and the later checks still run.
            If rs.RecordCount > 0 Then

                If Not IsDBNull(rs.Fields("CD_TABELA_PRECO").Value) Then
                    txt_Tabela_Preco.Text = rs.Fields("CD_TABELA_PRECO").Value
                End If

                If Not IsDBNull(rs.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value) Then
                    X_Preco_Venda_Custo_Medio = rs.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value
                End If

                If Not IsDBNull(rs.Fields("DS_OBS_NF").Value) Then
                    txt_OBS.Text = rs.Fields("DS_OBS_NF").Value
                End If

                ' X_ATIVO has no DBNull check, unlike the fields above.
                ClienteAtivo = rs.Fields("X_ATIVO").Value

                If IsNumeric(rs.Fields("CD_CARTEIRA").Value) Then

                    ' The wallet is kept only when ValidarCarteira returns a positive value;
                    ' otherwise both box and label are cleared rather than left holding an older
                    ' wallet.
                    If ValidarCarteira(CInt(rs.Fields("CD_CARTEIRA").Value)) > 0 Then
                        txt_Carteira.Text = rs.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If

                End If

                If IsNumeric(rs.Fields("CD_FORMA_PAGAMENTO").Value) Then

                    If ValidarFormaDePagamento(CInt(rs.Fields("CD_FORMA_PAGAMENTO").Value)) > 0 Then

                        txt_FrPagto.Text = rs.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If

                End If

                ' Fallback order: the customer's quote type, then the form's default type when
                ' numeric, then blank.
                If IsNumeric(rs.Fields("CD_TIPO_ORCAMENTO").Value) Then
                    txt_Tipo_Orcamento.Text = rs.Fields("CD_TIPO_ORCAMENTO").Value
                    lbl_Tipo_Orcamento.Text = rs.Fields("DS_TIPO_ORCAMENTO").Value
                ElseIf IsNumeric(Cod_Tipo_Orcamento_Padrao) Then
                    txt_Tipo_Orcamento.Text = Cod_Tipo_Orcamento_Padrao
                    lbl_Tipo_Orcamento.Text = Ds_Tipo_Orcamento_Padrao
                Else
                    txt_Tipo_Orcamento.Text = ""
                    lbl_Tipo_Orcamento.Text = ""
                End If

                ' The relay carrier is kept only in a form variable and is not shown in any
                ' control here.
                If IsNumeric(rs.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                    Cd_Transportador_Redespacho = rs.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                Else
                    Cd_Transportador_Redespacho = String.Empty
                End If

                If IsNumeric(rs.Fields("CD_TRANSPORTADOR").Value) Then
                    txt_Transportador.Text = rs.Fields("CD_TRANSPORTADOR").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Transportador.Text = ""
                End If

                ' The carrier name is looked up only among entities with X_TRANSPORTADOR = 1, so a
                ' code not flagged as a carrier ends with an empty label.
                If IsNumeric(txt_Transportador.Text) Then

                    Dim rsBuscaTransportador As New ADODB.Recordset

                    With rsBuscaTransportador
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & rs.Fields("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"

                    Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rsBuscaTransportador, Sql)

                    Sql = String.Empty
                    If rsBuscaTransportador.RecordCount > 0 AndAlso Not IsDBNull(rsBuscaTransportador.Fields("DS_ENTIDADE").Value) Then
                        lbl_Transportador.Text = rsBuscaTransportador.Fields("DS_ENTIDADE").Value
                    Else
                        lbl_Transportador.Text = ""
                    End If

                    rsBuscaTransportador.Close()
                    rsBuscaTransportador = Nothing

                End If

                ' A positive internal-seller setting on the user wins over the customer's seller;
                ' frm_Chamou is set first so the called routine knows which form asked.
                If Variaveis.CodigoVendedorInternoConfigUsuario > 0 Then

                    Variaveis.frm_Chamou = Me.Name

                    ObterVendedorInternoConfiguracaoDoUsuario()

                Else

                    If IsNumeric(rs.Fields("CD_VENDEDOR").Value) Then
                        txt_Vendedor.Text = rs.Fields("CD_VENDEDOR").Value
                    End If

                End If

                ' Last fallback: with seller still non-numeric and Codigo_Usuario_Vendedor of,
                ' say, 7, the box gets "7".
                If Not IsNumeric(txt_Vendedor.Text) Then
                    If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                        txt_Vendedor.Text = Variaveis.Codigo_Usuario_Vendedor
                    End If
                End If

                If IsNumeric(txt_Vendedor.Text) Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    Dim rsBuscaVendedor As New ADODB.Recordset

                    With rsBuscaVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text

                    Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rsBuscaVendedor, Sql)

                    Sql = String.Empty
                    ' Unlike the carrier lookup, no match leaves the previous seller label in
                    ' place.
                    If rsBuscaVendedor.RecordCount > 0 Then
                        lbl_Vendedor.Text = rsBuscaVendedor.Fields("DS_ENTIDADE").Value
                    End If

                    rsBuscaVendedor.Close()
                    rsBuscaVendedor = Nothing


                End If

                ' The customer's general note is shown as a message box each time defaults load,
                ' blocking until dismissed.
                If Not IsDBNull(rs.Fields("DS_OBS").Value) Then
                    MsgBox(rs.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                ' Freight chain: customer code, then Cod_Frete_Padrao, then 1; a null CD_FRETE
                ' with an empty default gives "1".
                If IsNumeric(rs.Fields("CD_FRETE").Value) Then
                    txt_Frete.Text = rs.Fields("CD_FRETE").Value
                Else
                    If IsNumeric(Cod_Frete_Padrao) Then
                        txt_Frete.Text = Cod_Frete_Padrao
                    Else
                        txt_Frete.Text = 1
                    End If
                End If

                ' The field marker is cleared before freight validation so a later check of it
                ' reflects only what happens from here on.
                Variaveis.txt_DescCampo = ""
                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                txt_Frete_Validating(Me, e)

            End If

            ' Setting rs to Nothing after closing stops Finally from closing it a second time.
            rs.Close()
            rs = Nothing

            Ds = New DataSet
            Ds = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If Ds.Tables.Count > 0 Then

                If Ds.Tables(0).Rows.Count > 0 Then

                    ' Settings values replace the first query's without a ValidarCarteira call; a
                    ' DBNull becomes an empty string through ToString, fails IsNumeric, and leaves
                    ' the field as it was.
                    If IsNumeric(Ds.Tables(0).Rows(0)("CD_CARTEIRA").ToString) Then
                        txt_Carteira.Text = Ds.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = Ds.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(Ds.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) Then
                        txt_FrPagto.Text = Ds.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = Ds.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                    End If

                    If IsNumeric(Ds.Tables(0).Rows(0)("CD_FRETE").ToString) Then
                        txt_Frete.Text = Ds.Tables(0).Rows(0)("CD_FRETE").ToString
                        lbl_Frete.Text = Ds.Tables(0).Rows(0)("DS_FRETE").ToString
                    End If

                    If IsNumeric(Ds.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString) Then
                        txt_Transportador.Text = Ds.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString
                        lbl_Transportador.Text = Ds.Tables(0).Rows(0)("DS_TRANSPORTADOR").ToString
                    End If

                    ' Same seller priority as above, but here the seller field is revalidated at
                    ' once with a fresh CancelEventArgs.
                    If Variaveis.CodigoVendedorInternoConfigUsuario > 0 Then
                        Variaveis.frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                        txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs)
                    ElseIf IsNumeric(Ds.Tables(0).Rows(0)("CD_VENDEDOR").ToString) Then
                        txt_Vendedor.Text = Ds.Tables(0).Rows(0)("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = Ds.Tables(0).Rows(0)("DS_VENDEDOR").ToString
                    End If

                    If IsNumeric(Ds.Tables(0).Rows(0)("CD_TABELA_PRECO").ToString) Then
                        txt_Tabela_Preco.Text = Ds.Tables(0).Rows(0)("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco_Cabecalho.Text = Ds.Tables(0).Rows(0)("DS_TABELA_PRECO").ToString
                    End If

                End If

            End If

            Ds = Nothing

            ' Runs after both sources so the authorization applies to the final payment form; the
            ' returned text becomes the label.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            ' If the shared marker names the payment-form field after that check, the payment box
            ' is validated again.
            If Variaveis.txt_DescCampo = "CD_FORMA_PAGAMENTO" Then

                Dim e As CancelEventArgs = New CancelEventArgs

                txt_FrPagto_Validating(Me, e)

            End If

            ' Same authorization pattern for the wallet, with the customer code passed along.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            Get_Endereco_Entrega(txt_Cliente.Text, Me)

            ' The address code comes from the shared Variaveis.Codigo_Pesquisado, read right after
            ' Get_Endereco_Entrega; the customer code was checked numeric at the start.
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Variaveis.Codigo_Pesquisado, CInt(txt_Cliente.Text))
            ' A code of zero or less shows an empty box; otherwise the number itself.
            txtEnderecoEntrega.Text = If(Variaveis.Codigo_Pesquisado <= 0, "", CObj(Variaveis.Codigo_Pesquisado))

            If IsNumeric(txt_FrPagto.Text) Then

                ' Any discount row tied to the payment form switches on value-based discounts;
                ' both branches then call the same routine so it can adjust to the flag.
                If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                    X_Usa_Desconto_Valor = True
                    Usar_Desconto_Vinculado_Forma_Pagamento()
                Else
                    X_Usa_Desconto_Valor = False
                    Usar_Desconto_Vinculado_Forma_Pagamento()
                End If

            End If

        Catch ex As Exception
            ' The method name is appended so the error handler can report where it happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Covers an exception thrown while rs is still open; the normal path has already
            ' closed it and set it to Nothing.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then
                rs.Close()
            End If
        End Try

    End Sub

End Class
