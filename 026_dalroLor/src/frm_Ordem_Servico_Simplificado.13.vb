' Looks up the state code of an order's customer or branch, and fills the simplified service order
' form with a customer's default sales data. Every query builds its SQL by concatenating a numeric
' value. Each opens a client-side ADODB recordset on the shared connection cnBanco through
' Abrir_RecordSet, reads the fields it needs, and passes exceptions to Trata_Erros.
' Get_Dados_Padrao_Cliente applies values in layers: first the customer record, then
' Busca_Forma_Carteira_Padrao, then the entity's configured defaults, and finally the
' authorization checks on payment and carteira, so later layers win.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns DS_UF from the customer view for order Cd_Lancamento. Any exception while opening or
    ''' reading is reported and the result becomes an empty string.
    ''' </summary>
    Private Function Busca_UF_Cliente_Pedidos(ByVal Cd_Lancamento As Long) As String

        ' Declared before the Try so the Finally block can still reach and close it after a
        ' failure.
        Dim Rst_Pesquisa As New ADODB.Recordset

        Try

            Dim Ds_Sql As String = ""

            ' A client-side cursor makes ADO load the rows locally, which gives an accurate
            ' RecordCount for callers that check it.
            With Rst_Pesquisa
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Cd_Lancamento is a Long, so only digits reach the SQL, e.g. 1520 produces WHERE
            ' (CD_PEDIDO = 1520).
            Ds_Sql = "SELECT DS_UF " & _
                     "FROM DBO.SEL_PESQUISA_UF_CLIENTE_PEDIDOS " & _
                     "WHERE (CD_PEDIDO = " & Cd_Lancamento & ")"

            ' The current method name and form name go along so Abrir_RecordSet can attribute
            ' failures.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Ds_Sql)
            Ds_Sql = String.Empty

            Busca_UF_Cliente_Pedidos = Rst_Pesquisa.Fields("DS_UF").Value
            ' The recordset is closed here on success and handed to Fechar_Recordset again in
            ' Finally, which runs on both paths.
            Rst_Pesquisa.Close()

        Catch ex As Exception
            ' The method name is appended to the message so the report shows which lookup failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Cliente_Pedidos = ""
        Finally
            Fechar_Recordset(Rst_Pesquisa)
        End Try

    End Function

    ''' <summary>
    ''' Same steps as Busca_UF_Cliente_Pedidos, but reads the branch view; an exception likewise
    ''' yields an empty string.
    ''' </summary>
    Private Function Busca_UF_Filial_Pedidos(ByVal Cd_Lancamento As Long) As String

        Dim Rst_Pesquisa As New ADODB.Recordset

        Try

            Dim Ds_Sql As String = ""

            With Rst_Pesquisa
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Ds_Sql = "SELECT DS_UF " & _
                     "FROM DBO.SEL_PESQUISA_UF_FILIAL_PEDIDOS " & _
                     "WHERE (CD_PEDIDO = " & Cd_Lancamento & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Ds_Sql)
            Ds_Sql = String.Empty

            Busca_UF_Filial_Pedidos = Rst_Pesquisa.Fields("DS_UF").Value
            Rst_Pesquisa.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Filial_Pedidos = ""
        Finally
            Fechar_Recordset(Rst_Pesquisa)
        End Try

    End Function

    ''' <summary>
    ''' Fills carteira, payment form, seller, indicating seller, price table, phone and notes from
    ''' the customer in txt_Cliente, then lets the entity defaults and authorization checks adjust
    ''' them.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()

        Try

            ' Non-numeric customer text leaves every field untouched and keeps it out of the
            ' concatenated WHERE clause.
            If IsNumeric(txt_Cliente.Text) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' DoEvents lets the status bar repaint before the blocking queries start.
            Call Application.DoEvents()

            Dim Rst_Pesquisa As New ADODB.Recordset
            Dim Ds_Sql As String
            Dim Dst_Configuracoes_Padrao As DataSet

            With Rst_Pesquisa
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Ds_Sql = "SELECT CD_VENDEDOR_INDICADOR, CD_FRETE, CD_TABELA_PRECO, " & _
                     "CD_CARTEIRA, DS_CARTEIRA, NR_DDD, NR_TELEFONE, " & _
                     "DS_OBS_NF, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " & _
                     "DS_OBS, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " & _
                     "X_DESCONTA_RETENCAO_TOTAL_NF, CD_VENDEDOR, X_PRECO_VENDA_CUSTO_MEDIO " & _
                     "FROM DBO.SEL_CLIENTES " & _
                     "WHERE CD_ENTIDADE  = " & txt_Cliente.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Ds_Sql)
            Ds_Sql = String.Empty

            ' Only a found customer updates fields; with no row the method goes straight on to
            ' Busca_Forma_Carteira_Padrao and the entity defaults.
            If Rst_Pesquisa.RecordCount > 0 Then

                If IsDBNull(Rst_Pesquisa.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value) = False Then
                    ' When the column is null the form-level value keeps whatever it held before.
                    X_Preco_Venda_Custo_Medio = Rst_Pesquisa.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value
                End If

                'Tabela de Preço
                If IsDBNull(Rst_Pesquisa.Fields("CD_TABELA_PRECO").Value) = False Then
                    txt_Tabela_Preco.Text = Rst_Pesquisa.Fields("CD_TABELA_PRECO").Value
                End If

                ' The invoice observation is copied only when this setting is on.
                If X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS = True Then
                    If IsDBNull(Rst_Pesquisa.Fields("DS_OBS_NF").Value) = False Then
                        txt_OBS.Text = Rst_Pesquisa.Fields("DS_OBS_NF").Value
                    End If
                End If

                If IsDBNull(Rst_Pesquisa.Fields("NR_TELEFONE").Value) = False Then
                    txt_NrTelefone.Text = Rst_Pesquisa.Fields("NR_TELEFONE").Value
                End If

                'Carteira Padrão do Cliente
                If IsNumeric(Rst_Pesquisa.Fields("CD_CARTEIRA").Value) = True Then
                    If ValidarCarteira(Rst_Pesquisa.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = Rst_Pesquisa.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = Rst_Pesquisa.Fields("DS_CARTEIRA").Value
                        ' An empty message clears any error icon left on the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = Cd_Carteira_Padrao
                        lbl_Carteira.Text = Ds_Carteira_Padrao
                    End If
                Else
                    txt_Carteira.Text = Cd_Carteira_Padrao
                    lbl_Carteira.Text = Ds_Carteira_Padrao
                End If

                'Forma de Pagamento
                If IsNumeric(Rst_Pesquisa.Fields("CD_FORMA_PAGAMENTO").Value) = True Then
                    If ValidarFormaDePagamento(Rst_Pesquisa.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = Rst_Pesquisa.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = Rst_Pesquisa.Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = Cd_FrPagto_Padrao
                        lbl_FrPagto.Text = Ds_FrPagto_Padrao
                    End If
                Else
                    txt_FrPagto.Text = Cd_FrPagto_Padrao
                    lbl_FrPagto.Text = Ds_FrPagto_Padrao
                End If

                If IsNumeric(Rst_Pesquisa.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) = True Then
                    Cd_Transportador_Redespacho = Rst_Pesquisa.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                Else
                    ' Set to empty when the column is not numeric, so a previous customer's value
                    ' does not carry over.
                    Cd_Transportador_Redespacho = String.Empty
                End If

                ' A numeric seller code fills the text box and its name is looked up in
                ' TBL_ENTIDADES; if no entity row exists lbl_Vendedor keeps its previous text. A
                ' non-numeric code clears only the text box.
                If IsNumeric(Rst_Pesquisa.Fields("CD_VENDEDOR").Value) = True Then
                    txt_Vendedor.Text = Rst_Pesquisa.Fields("CD_VENDEDOR").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    Dim Rst_Busca_Vendedor As New ADODB.Recordset

                    With Rst_Busca_Vendedor
                        .ActiveConnection = cnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' txt_Vendedor.Text was just set from a numeric column, so the concatenation
                    ' stays numeric.
                    Ds_Sql = "SELECT DS_ENTIDADE " & _
                             "FROM DBO.TBL_ENTIDADES " & _
                             "WHERE CD_ENTIDADE = " & txt_Vendedor.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Busca_Vendedor, Ds_Sql)
                    Ds_Sql = String.Empty

                    If Rst_Busca_Vendedor.RecordCount > 0 Then
                        lbl_Vendedor.Text = Rst_Busca_Vendedor.Fields("DS_ENTIDADE").Value
                    End If

                    Rst_Busca_Vendedor.Close()
                    Rst_Busca_Vendedor = Nothing
                Else
                    txt_Vendedor.Text = ""
                End If

                'Observação do Cadastro do Cliente
                If IsDBNull(Rst_Pesquisa.Fields("DS_OBS").Value) = False Then
                    ' The customer's registration note appears as a modal message, which pauses
                    ' the method until it is dismissed.
                    MsgBox(Rst_Pesquisa.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                'Vendedor Indicador
                If IsNumeric(Rst_Pesquisa.Fields("CD_VENDEDOR_INDICADOR").Value) = True Then
                    txt_Vendedor_Indicador_Venda.Text = Rst_Pesquisa.Fields("CD_VENDEDOR_INDICADOR").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                    Call Application.DoEvents()

                    Dim Rst_Busca_Vendedor_Indicador As New ADODB.Recordset

                    With Rst_Busca_Vendedor_Indicador
                        .ActiveConnection = cnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Ds_Sql = "SELECT DS_ENTIDADE " & _
                             "FROM DBO.TBL_ENTIDADES " & _
                             "WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Busca_Vendedor_Indicador, Ds_Sql)
                    Ds_Sql = String.Empty

                    If Rst_Busca_Vendedor_Indicador.RecordCount > 0 Then
                        lbl_Vendedor_Indicador_Venda.Text = Rst_Busca_Vendedor_Indicador.Fields("DS_ENTIDADE").Value
                    End If

                    Rst_Busca_Vendedor_Indicador.Close()
                    Rst_Busca_Vendedor_Indicador = Nothing
                Else
                    lbl_Vendedor_Indicador_Venda.Text = ""
                End If

                txt_DescCampo = ""

            End If

            ' Runs whether or not the customer row was found.
            Call Busca_Forma_Carteira_Padrao()

            Rst_Pesquisa.Close()
            Rst_Pesquisa = Nothing

            Dst_Configuracoes_Padrao = New DataSet
            ' The DataSet created on the line above is replaced at once by the function's result.
            Dst_Configuracoes_Padrao = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            ' Each configured value replaces the earlier one only when it is numeric, without the
            ' ValidarCarteira or ValidarFormaDePagamento checks. For example, a configured
            ' CD_CARTEIRA of 3 overrides a carteira the customer record supplied.
            If Dst_Configuracoes_Padrao.Tables.Count > 0 Then

                If Dst_Configuracoes_Padrao.Tables.Item(0).Rows.Count > 0 Then

                    'Carteira Padrão
                    If IsNumeric(Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_CARTEIRA").ToString) = True Then
                        txt_Carteira.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                    End If

                    'Forma de Pagamento
                    If IsNumeric(Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) = True Then
                        txt_FrPagto.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                    End If

                    'Vendedor
                    If IsNumeric(Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_VENDEDOR").ToString) = True Then
                        txt_Vendedor.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("DS_VENDEDOR").ToString
                    End If

                    'Tabela de Preço
                    If IsNumeric(Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_TABELA_PRECO").ToString) = True Then
                        txt_Tabela_Preco.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = Dst_Configuracoes_Padrao.Tables(0).Rows(0)("DS_TABELA_PRECO").ToString
                    End If

                End If

            End If

            Dst_Configuracoes_Padrao = Nothing

            ' Runs last so the authorization functions judge the final codes; each receives the
            ' text box and current label and returns the label text to show.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception
            ' One handler covers the whole method, so fields set before an exception keep their
            ' new values.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
