' Fills the counter order form's header fields with a customer's default commercial data once a
' numeric customer code is present. The data comes from the SEL_CLIENTES view through ADODB first.
' A per-entity configuration DataSet is then applied over it, field by field. After that, payment
' form and portfolio are narrowed to authorized values and the delivery address is resolved. The
' routine reads and writes form-level state such as ClienteAtivo, Cd_Transportador_Redespacho,
' frm_Chamou, Codigo_Pesquisado and _codigoItemEnderecoEntrega, so other handlers see its results.
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in stages, and later stages overwrite earlier ones. Customer view values come first,
    ''' then entity configuration values, then the authorization filters, then the delivery address.
    ''' Any exception is caught and passed to Trata_Erros instead of propagating.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        ' These keep the raw view values so the final check can tell whether the customer record
        ' had a portfolio and payment form. They stay Nothing when the view returns no row, and
        ' IsNumeric(Nothing) is False, so that case also triggers the final validation.
        Dim res_Cod_Carteira, res_Cd_Forma_Pagamento As Object
        Try

            ' The customer code is concatenated straight into the SQL text, so only numeric input
            ' goes on to the queries.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' Lets the status bar repaint before the blocking database calls.
            Application.DoEvents()

            ' --- Código padrão
            Dim rs As New ADODB.Recordset
            Dim SQL As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' checks below rely on; a server-side forward cursor can report -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT CD_FRETE, " &
                          "CD_CARTEIRA, " &
                          "DS_CARTEIRA, " &
                          "DS_OBS_NF, " &
                          "DS_OBS, " &
                          "CD_FORMA_PAGAMENTO, " &
                          "DS_FORMA_PAGAMENTO, " &
                          "PR_MAXIMO_DESCONTO, " &
                          "CD_MOEDA, " &
                          "CD_TABELA_PRECO, " &
                          "DS_MOEDA, " &
                          "CD_TRANSPORTADOR, " &
                          "CD_TRANSPORTADOR_REDESPACHO, " &
                          "CD_VENDEDOR, " &
                          "X_ATIVO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & txt_Cliente.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    ' Raw values are captured before any validation so the end-of-method check
                    ' sees what the customer record actually held.
                    res_Cod_Carteira = rs.Fields("CD_CARTEIRA").Value
                    res_Cd_Forma_Pagamento = rs.Fields("CD_FORMA_PAGAMENTO").Value

                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS_NF").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS_NF").Value
                    End If

                    ' Stored in a form-level field so other order logic can consult the customer's
                    ' active flag.
                    ClienteAtivo = .Fields("X_ATIVO").Value

                    ' A portfolio is accepted only if it is numeric and ValidarCarteira returns a
                    ' positive result. Otherwise both box and label are cleared, so a previous
                    ' customer's portfolio does not survive. Provider_Erro is called with an empty
                    ' message after a valid value.
                    If IsNumeric(rs.Fields("CD_CARTEIRA").Value) AndAlso ValidarCarteira(rs.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = rs.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                    ' Same rule as the portfolio, applied through ValidarFormaDePagamento.
                    If IsNumeric(rs.Fields("CD_FORMA_PAGAMENTO").Value) AndAlso ValidarFormaDePagamento(rs.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = rs.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                    If IsNumeric(rs.Fields("CD_MOEDA").Value) Then
                        txt_Moeda.Text = rs.Fields("CD_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    If IsNumeric(rs.Fields("CD_TRANSPORTADOR").Value) Then
                        txt_Transportador.Text = rs.Fields("CD_TRANSPORTADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Transportador.Text = ""
                    End If

                    ' Tests the text box, which was just set from CD_TRANSPORTADOR or cleared. The
                    ' name lookup therefore runs only when the customer has a carrier, and it
                    ' accepts only entities flagged X_TRANSPORTADOR = 1. When no carrier is
                    ' present, lbl_Transportador is left unchanged here.
                    If IsNumeric(txt_Transportador.Text) Then
                        Dim rs1 As New ADODB.Recordset
                        With rs1
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & rs.Fields("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs1, SQL)
                            SQL = String.Empty
                            If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                                lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Transportador.Text = ""
                            End If
                            .Close()
                        End With
                        rs1 = Nothing
                    End If

                    ' The redispatch carrier has no control on this part of the form, so it is
                    ' kept in a form-level field, with an empty string meaning none.
                    If IsNumeric(rs.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                        Cd_Transportador_Redespacho = rs.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                    Else
                        Cd_Transportador_Redespacho = String.Empty
                    End If

                    ' A salesperson configured for the current user takes precedence over the
                    ' customer's own salesperson. frm_Chamou is set first so the called routine
                    ' knows which form it is filling.
                    If CodigoVendedorInternoConfigUsuario > 0 Then
                        frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                    ElseIf IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                        txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        Dim rs_Vendedor As New ADODB.Recordset
                        With rs_Vendedor
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Vendedor, SQL)
                            SQL = String.Empty
                            If .RecordCount > 0 Then
                                lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Vendedor.Text = ""
                            End If
                            .Close()
                        End With
                        rs_Vendedor = Nothing
                    End If

                    ' The customer's general note is shown as a message box every time defaults
                    ' load, while DS_OBS_NF went into the notes box.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value,
                               MsgBoxStyle.Information,
                               My.Application.Info.Title)
                    End If

                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    End If

                    ' Fallback for freight when neither the view nor an earlier entry left a
                    ' numeric code. The configured default Cod_Frete_Padrao is used if numeric,
                    ' otherwise "1".
                    If Not IsNumeric(txt_Frete.Text) Then
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                        Else
                            txt_Frete.Text = "1"
                        End If
                    End If

                    ' The freight validation handler is invoked directly with a fresh
                    ' CancelEventArgs so the freight type is resolved as if the user had left the
                    ' field. Its Cancel result is not read.
                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Dim Argumento As New System.ComponentModel.CancelEventArgs

                    txt_Frete_Validating(Me,
                                         Argumento)
                End If
                ' Closing happens whether or not a row was found, and the configuration stage
                ' below runs in both cases.
                .Close()
            End With
            rs = Nothing

            ' Only row 0 of the first table is used. Each numeric column there overwrites what the
            ' view set. For example, view portfolio 5 and configured portfolio 7 leave 7 in
            ' txt_Carteira, and here no ValidarCarteira check is repeated.
            Dim Ds As New DataSet
            Ds = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then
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

                    ' 13/12/2023
                    ' Chamamos um Handle agora para tratar de vendedor fixo ou vendedor setado em cadastro de clientes
                    If CodigoVendedorInternoConfigUsuario > 0 Then
                        ' Same precedence as above. Here txt_Vendedor_Validating is also run so
                        ' the salesperson's dependent fields are refreshed from the value just
                        ' obtained.
                        frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                        txt_Vendedor_Validating(Me, New ComponentModel.CancelEventArgs)
                    ElseIf IsNumeric(Ds.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString) Then
                        txt_Vendedor.Text = Ds.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = Ds.Tables(0).Rows(0).Item("DS_VENDEDOR").ToString
                    End If
                    ' -- fim 13/12/2023
                    If IsNumeric(Ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                        txt_Tabela_Preco.Text = Ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = Ds.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                    End If
                End If
            End If
            Ds = Nothing

            ' Each lookup receives the text box and the current label text, and the label is
            ' replaced with the returned text. This runs after both sources, so it applies to
            ' whichever value won.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' Runs when the customer view lacked a numeric portfolio or payment form, or returned
            ' no row at all. Values from the configuration DataSet do not prevent this check.
            If Not IsNumeric(res_Cod_Carteira) OrElse Not IsNumeric(res_Cd_Forma_Pagamento) Then
                ValidarConfiguracoesPedidos(Me)
            End If

            ' The following lines read Codigo_Pesquisado after this call. A value of zero or less
            ' leaves the address box empty, and the same value is stored in
            ' _codigoItemEnderecoEntrega for later use by the order.
            Get_Endereco_Entrega(txt_Cliente.Text, Me)
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, txt_Cliente.Text)
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado <= 0, "", Codigo_Pesquisado)
            _codigoItemEnderecoEntrega = Codigo_Pesquisado

        Catch ex As Exception
            ' The method name is appended so the logged message shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
