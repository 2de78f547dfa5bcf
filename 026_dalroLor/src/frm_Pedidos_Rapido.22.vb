' Drives the item side of a quick order form: it resets item entry, lists a client's orders and
' the items of the selected order in two grids, checks a discount against the limits stored for
' the chosen payment method, and writes the order's seller onto every item row. The two searches
' chain, because the client search may call the item search, and the seller update ends by calling
' the item reset. The methods share the database connection CnBanco, the status text on
' frm_Principal, and the flag X_Autorizou_Credito, which the authorization form
' frm_Autoriza_Credito may set during the discount check. Every method routes exceptions to
' Trata_Erros with its own name, so a failure ends the method and does not reach the caller.
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 2 closes the item recordset TbPedidosItens before the reset, while 0, as passed
    ''' after a seller update, leaves it as it is.
    ''' </summary>
    Public Sub Novo_Itens(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the waiting message paint before the form work starts.
            Application.DoEvents()
            If Comando = 2 Then
                If TbPedidosItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbPedidosItens.Close()
                End If
            End If
            ' A numeric packaging code and its label are kept here and put back after the two
            ' calls below. A code of zero or less, or a non-numeric one, is not restored.
            Dim X_Natureza As Long = 0
            Dim X_Natureza_Descricao As String = ""
            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                X_Natureza = CLng(txt_Tipo_Embalagem.Text)
                X_Natureza_Descricao = lbl_Tipo_Embalagem.Text
            End If
            Formata_Campos()
            Controla_Botoes_Itens(1)
            If X_Natureza > 0 Then
                txt_Tipo_Embalagem.Text = X_Natureza
                lbl_Tipo_Embalagem.Text = X_Natureza_Descricao
            End If
            ' Clears the user recorded as authorizing a discount, so the next item starts without
            ' that authorization.
            Cod_Usuario_Autorizou_Desconto = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once unless the client code is numeric, because the code is placed unquoted into
    ''' the SQL filter.
    ''' </summary>
    Private Sub Pesquisar_Pedidos_Clientes()
        Try
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub
            Dim SQL As String = ""
            Dim Ds As New DataSet
            Dim Bs As New BindingSource

            ' For client 15 the query reads WHERE ((CD_PEDIDO > 0) AND (CD_CLIENTE = 15)) ORDER BY
            ' DT_EMISSAO DESC, so the newest orders come first.
            SQL = "(CD_PEDIDO > 0) AND (CD_CLIENTE = " & txt_Cliente.Text & ")"
            Dim StringSQL As String = "SELECT CD_PEDIDO, CD_FILIAL, CD_STATUS, DS_STATUS, DT_EMISSAO, DS_CLASSIFICACAO, CD_CLIENTE, DS_CLIENTE, VL_TOTAL FROM DBO.SEL_PEDIDOS WHERE (" & SQL & ") ORDER BY DT_EMISSAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            Set_Data_Pesquisa(StringSQL, Ds, "SEL_PEDIDOS", 0)

            Bs.DataSource = Ds
            ' DataMember must match the table name given to Set_Data_Pesquisa. If no table has
            ' that name, Tables returns Nothing and the access throws into the Catch.
            Bs.DataMember = Ds.Tables("SEL_PEDIDOS").TableName
            dgv_Pedidos.DataSource = Bs

            ' When orders were found, focus moves to the order grid; otherwise the item search is
            ' called.
            If dgv_Pedidos.RowCount > 0 Then
                dgv_Pedidos.Focus()
            Else
                Pesquisar_Pedidos_Itens()
            End If

            Loading_Fim(False)

            SQL = String.Empty
            StringSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Pesquisar_Pedidos_Itens()
        Try
            ' An empty order grid ends the method here, before CurrentRow is read.
            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            Dim SQL As String
            Dim Ds As New DataSet
            Dim Bs As New BindingSource

            ' The order code comes from the grid's current row. For order 1032 the query is WHERE
            ' ((CD_PEDIDO = 1032)) ORDER BY CD_ITEM.
            SQL = "(CD_PEDIDO = " & dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value & ")"
            Dim StringSQL As String = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (" & SQL & ") ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            Loading_Inicia(False)

            Set_Data_Pesquisa(StringSQL, Ds, "SEL_PEDIDOS_ITENS", 0)

            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_PEDIDOS_ITENS").TableName
            dgv_Pedidos_Itens.DataSource = Bs

            Loading_Fim(False)

            SQL = String.Empty
            StringSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' X_Verifica_Valor and X_Verifica_Percentual choose which maximum-discount checks run, and
    ''' origem 1 also applies the payment method's suggested percentage first.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False, Optional X_Verifica_Percentual As Boolean = False, Optional origem As Integer = 0)
        Try
            If IsNumeric(txt_FrPagto.Text) = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            Dim SQL As String = ""
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Only payment methods with X_SOMENTE_VENDA = 1 return a row. With no row, no
                ' check runs and the discount fields are left unchanged.
                SQL = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    ' A minimum sale value is enforced only when it is above zero and some
                    ' discount was entered. For example, with a minimum of 100, products 60 and
                    ' services 30, the total is 90, which is below 100. Both discount fields are
                    ' zeroed, and the method returns before any other check.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 Then
                        If (CDbl(txt_PrDesconto.Text) > 0) Or (CDbl(txt_VlDesconto.Text) > 0) Then
                            If (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                                MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine & "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine & "Total Produtos/Serviços: " & Format((CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)), "Standard") & vbNewLine &
                                       "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                txt_PrDesconto.Text = 0
                                txt_VlDesconto.Text = 0
                                Formata_Campos()
                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Exit Sub
                            End If
                        End If
                    End If
                    ' For origem 1, a suggested 5 percent on a total of 200 sets the value field
                    ' to 200 × 0.05 = 10.
                    If origem = 1 Then
                        If CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                            txt_PrDesconto.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                            If (CDbl(txt_PrDesconto.Text) > 0) Then txt_VlDesconto.Text = (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (CDbl(txt_PrDesconto.Text) / 100) Else txt_VlDesconto.Text = 0
                        End If
                    End If
                    ' The limits are skipped when authorization was already granted. When a limit
                    ' is exceeded, the authorization form opens with frm_Chamou tagged
                    ' "_Desconto", and the flag is read again afterwards. If the flag is still
                    ' false, an error icon is shown and both fields are zeroed. If it is now true,
                    ' the icon is cleared.
                    If Not X_Autorizou_Credito Then
                        If X_Verifica_Valor Then
                            If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                                ' With a maximum of 50 and a value of 60 entered, 60 > 50 triggers
                                ' the authorization prompt. A maximum of zero disables this check.
                                If CDbl(txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If

                        ' This check runs after the value check. If the value check was refused,
                        ' both fields are already zero, so this check cannot fire.
                        If X_Verifica_Percentual Then
                            If CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                                If CDbl(txt_PrDesconto.Text) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                           "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_PrDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Formata_Campos()
                End If
                ' The recordset is closed on both paths, with or without a matching row.
                .Close()
            End With
            Rst = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Atualiza_Vendedor_Item()
        Dim Rst As New ADODB.Recordset
        Try
            ' Both the order code and the seller code must be numeric, because each is
            ' concatenated into the SQL below.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Vendedor.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor dos Produtos."
            Application.DoEvents()
            Dim SQL As String = ""
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                SQL = "SELECT CD_ITEM FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"
                ' With a client-side cursor, RecordCount is known before the loop begins.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Codigo_Pesquisado = 0
                SQL = String.Empty
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Vendedor dos Produtos."
                        Application.DoEvents()
                        ' Each item gets its own UPDATE. For seller 7, order 1032 and item 3, this
                        ' runs SET CD_VENDEDOR = 7 WHERE CD_PEDIDO = 1032 AND CD_ITEM = 3.
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_VENDEDOR = " & txt_Vendedor.Text & " WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)
                        .MoveNext()
                    Loop
                End If
                ' Resets item entry without closing TbPedidosItens, since 0 is not the closing
                ' command.
                Novo_Itens(0)
                Rst.Close()
            End With
            Rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Finally hands the recordset to Fechar_Recordset on both the success path and the
            ' error path.
            Fechar_Recordset(Rst)
        End Try
    End Sub

End Class
