' Records how a sales-order item's commission is split among sellers, blocks or authorizes a sale
' whose unit price leaves less than the configured minimum margin, and clears the order's freight,
' other and discount values when the user confirms. All of the routines read the current order and
' item from the ed_Pedido and ed_Item boxes and the product from txt_Produto, and they read or
' write the parent order fields on frm_Pedidos. The global frm_Chamou is set just before a detail
' or authorization form is opened. ZerarValores depends on Verifica_Frete to decide whether
' anything needs clearing.
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Rotinas Originais"
#Region "Rotinas Adicionadas"

    ''' <summary>
    ''' Writes the commission rows in TBL_PEDIDOS_ITENS_COMISSOES for the current order item,
    ''' numbering them through CD_ITEM from 1. Once rows are written, it opens
    ''' frm_Pedidos_Itens_Comissao so they can be reviewed.
    ''' </summary>
    Private Sub Comissao_Vendedor_Agrupado()
        Try
            ' The routine runs only once per order item. If any commission row already exists, it
            ' leaves so that a second call does not duplicate the split.
            If Busca_Count("TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND CD_ITEM_PEDIDO = " & CLng(ed_Item.Text)) > 0 Then Exit Sub
            Dim X_Item As Long = 0
            Dim X_Sub_Grupo As String = ""
            X_Sub_Grupo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")

            Dim RS_Comissoes As New ADODB.Recordset
            Dim Rs_Continua_Verificacao As New ADODB.Recordset

            Dim X_X As String = ""


            Dim X_Dono_Item As String = ""
            ' The client's own seller counts as the owner of the item. This is compared below with
            ' the seller typed on the item.
            X_Dono_Item = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text), "", "")

            Dim X_Total_Grupo As String
            ' The split applies only when the item's seller is not the client's seller and the
            ' company's divide flag, read here as a Boolean, is set. In that case fixed rows are
            ' written without PR_COMISSAO, and the table-driven rules in the Else branch are
            ' skipped.
            If X_Dono_Item <> txt_Vendedor.Text AndAlso Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DIVIDE_COMISSAO_VENDEDOR", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "") Then



                frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                System.Windows.Forms.Application.DoEvents()
                ' The client's seller is inserted as CD_ITEM 1 only if that client has a numeric
                ' seller code. Otherwise X_Item stays 0 and the item's seller becomes CD_ITEM 1.
                If IsNumeric(X_Dono_Item) Then

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " & _
                            "(    CD_PEDIDO,                 CD_ITEM_PEDIDO,      CD_ITEM,    CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" & _
                            "VALUES " & _
                            "                                     (" & CLng(ed_Pedido.Text) & ", " & CLng(ed_Item.Text) & ", 1,      " & CLng(X_Dono_Item) & "," & Codigo_Usuario & "," & Codigo_Usuario & ")")
                    X_Item = 1
                End If
                ' X_Item + 1 makes the item's seller CD_ITEM 2 when the client's seller was
                ' inserted, and CD_ITEM 1 when it was not.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " & _
                           "(    CD_PEDIDO,                 CD_ITEM_PEDIDO,          CD_ITEM,                      CD_VENDEDOR,                 CD_USUARIO,            CD_USUARIOAT)" & _
                           "VALUES " & _
                           "                                     (" & CLng(ed_Pedido.Text) & ", " & CLng(ed_Item.Text) & ", " & X_Item + 1 & ", " & CLng(txt_Vendedor.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & ")")


                frm_Chamou = Me.Name
                Centra_Detalhamento(frm_Pedidos_Itens_Comissao, 0)

                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            Else
                ' This counts the seller's subgroup-specific rules, that is, rules with
                ' CD_SUBGRUPO greater than 0. The count decides below whether the seller's other
                ' rules may be used as a fallback.
                X_Total_Grupo = Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", String.Format("CD_VENDEDOR = {0} AND CD_SUBGRUPO > 0", CLng(txt_Vendedor.Text)))

                If IsNumeric(X_Total_Grupo) = False Then X_Total_Grupo = 0

                ' When the seller has no commission rules at all, nothing is inserted and no form
                ' is opened.
                If (Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & CLng(txt_Vendedor.Text))) > 0 Then
                    With RS_Comissoes
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        st_Status.Text = "Aguarde... Verificando se Comissão Agrupada - Vendedor"
                        Application.DoEvents()
                        If .State = 1 Then .Close()
                        ' Val turns an empty or non-numeric subgroup into 0, so such a product
                        ' matches only rules stored with CD_SUBGRUPO 0.
                        X_X = String.Format("SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = {0} AND CD_SUBGRUPO = {1}", CLng(txt_Vendedor.Text), Val(X_Sub_Grupo))
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Comissoes, X_X)
                        X_X = ""
                        ' Rules for the product's own subgroup take priority. Each returned rule
                        ' becomes one row with its seller and percentage.
                        If .RecordCount > 0 Then
                            X_Item = 1
                            st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                            Application.DoEvents()
                            Do Until .EOF
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " & _
                                                          "(    CD_PEDIDO,                 CD_ITEM_PEDIDO,         CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" & _
                                                          "VALUES " & _
                                                          "                                     (" & CLng(ed_Pedido.Text) & ", " & CLng(ed_Item.Text) & "," & X_Item & ", " & _
                                                          .Fields("CD_ENTIDADE").Value & "," & Codigo_Usuario & "," & Codigo_Usuario & ", " & _
                                                          Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")

                                X_Item += 1
                                .MoveNext()
                            Loop
                        ElseIf X_Total_Grupo <= 0 Then

                            If .State = 1 Then .Close()
                            X_X = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = " & CLng(txt_Vendedor.Text)
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Comissoes, X_X)
                            X_X = ""
                            If .RecordCount > 0 Then
                                X_Item = 1
                                st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                                Application.DoEvents()
                                Do Until .EOF
                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " & _
                                                          "(    CD_PEDIDO,                 CD_ITEM_PEDIDO,         CD_ITEM,                   CD_VENDEDOR,                        CD_USUARIO,            CD_USUARIOAT,           PR_COMISSAO)" & _
                                                          "VALUES " & _
                                                          "                                     (" & CLng(ed_Pedido.Text) & ", " & CLng(ed_Item.Text) & "," & X_Item & ", " & _
                                                          .Fields("CD_ENTIDADE").Value & "," & Codigo_Usuario & "," & Codigo_Usuario & ", " & _
                                                          Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ")")

                                    X_Item += 1
                                    .MoveNext()
                                Loop
                            End If
                        End If
                        .Close()
                        RS_Comissoes = Nothing
                    End With
                    ' The detail form opens only when at least one row was inserted in this
                    ' branch.
                    If X_Item > 0 Then
                        frm_Chamou = Me.Name
                        Centra_Detalhamento(frm_Pedidos_Itens_Comissao, 0)
                    End If
                End If
            End If
            st_Status.Text = "Pronto."


        Catch Ex As Exception
            ' On error the routine only reports the message. Rows already inserted stay in the
            ' table, and the status text is not reset.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the sale may continue and False after the item has been rejected and
    ''' removed. It also returns True when the checks cannot run.
    ''' </summary>
    Private Function Get_Margem_Minima() As Boolean
        Try

            ' The margin check is skipped, and the sale allowed, when the product or txt_CME is
            ' not numeric or the grid has no rows.
            If Not IsNumeric(txt_Produto.Text) Then Return True
            If Not IsNumeric(txt_CME.Text) Then Return True

            If dgv_Detalhamento.RowCount = 0 Then Return True

            st_Status.Text = "Aguarde... Verificando se Produto usa Margem Mínima de Venda."
            Application.DoEvents()

            Dim X_Tem_Margem_Produto As Boolean = False
            Dim X_Configuracao_Margem_Produto As String = 0
            Dim X_X As String
            Dim RS_Retorno As New ADODB.Recordset
            With RS_Retorno
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_X = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS WHERE CD_MATERIAL = " & CLng(txt_Produto.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Retorno, X_X)
                X_X = ""
                If .RecordCount > 0 Then
                    X_Configuracao_Margem_Produto = .Fields("VL_MARGEM_MINIMA").Value
                    ' A minimum margin of 0 or less means the product has no minimum of its own.
                    If CDbl(X_Configuracao_Margem_Produto) > 0 Then X_Tem_Margem_Produto = True
                End If
                .Close()
                RS_Retorno = Nothing
            End With

            st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
            Application.DoEvents()

            Dim X_Codigo_Subgrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
            st_Status.Text = "Aguarde... Verificando se SubGrupo Produto usa Margem Mínima de Venda."
            Application.DoEvents()

            Dim X_Tem_Margem_Subgrupo As Boolean = False
            Dim X_Configuracao_Margem_Subgrupo As String = 0
            Dim RS_Retorno_Subgrupo As New ADODB.Recordset
            With RS_Retorno_Subgrupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_X = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(X_Codigo_Subgrupo)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Retorno_Subgrupo, X_X)
                X_X = ""
                If .RecordCount > 0 Then
                    X_Configuracao_Margem_Subgrupo = .Fields("VL_MARGEM_MINIMA").Value
                    ' The same rule applies to the subgroup: only a positive VL_MARGEM_MINIMA
                    ' enables the check.
                    If CDbl(X_Configuracao_Margem_Subgrupo) > 0 Then X_Tem_Margem_Subgrupo = True
                End If
                .Close()
                RS_Retorno_Subgrupo = Nothing
            End With

            ' A product-level minimum takes precedence. The subgroup minimum is checked only when
            ' the product has none.
            If X_Tem_Margem_Produto = True Then
                Dim RS_Itens As New ADODB.Recordset
                Dim X_CME_Material As String = ""
                With RS_Itens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The item must already be stored in TBL_PEDIDOS_ITENS. If the row is missing,
                    ' the check is skipped and the function returns True.
                    X_X = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND CD_ITEM = " & CLng(ed_Item.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Itens, X_X)
                    X_X = ""
                    If .RecordCount > 0 Then
                        X_CME_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
                        If Not IsNumeric(X_CME_Material) Then X_CME_Material = 0
                        ' The margin is an absolute amount: unit price minus average cost minus
                        ' the item's ICMS, PIS, COFINS, commission and freight. For example, 100 -
                        ' 60 - 25 gives 15, which fails a minimum of 20.
                        Dim X_Margem As String = CDbl(txt_VlUnitario.Text) - CDbl(X_CME_Material) - CDbl(.Fields("VL_DESCONTOS").Value)
                        Dim X_Percentual As String = CDbl(X_Margem) / CDbl(txt_VlUnitario.Text) * 100

                        If CDbl(X_Margem) < CDbl(X_Configuracao_Margem_Produto) Then
                            .Close()
                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto." & _
                                   "Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            ' Declining the prompt, or a failed authorization in
                            ' frm_Autoriza_Credito (X_Autorizou_Credito False), falls through to
                            ' removing the item.
                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name & "_Valor_Margem"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = True Then
                                    Return True
                                End If
                            End If

                            ' A numeric lbl_ID means the item was already saved. Its row is
                            ' deleted, and Linha_Atual is moved back before the grid is refreshed.
                            If IsNumeric(lbl_ID.Text) Then
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                Linha_Atual -= 1
                                Atualiza_Item()
                            End If
                            ' Totals, the ID label, the buttons and the focus are reset whether or
                            ' not a row was deleted, leaving the form ready for a new product.
                            Carrega_Totais_Itens()
                            lbl_ID.Text = ""
                            Controla_Botoes(1)
                            If txt_Produto.Enabled Then txt_Produto.Focus()
                            Return False
                        End If
                    End If
                    .Close()
                    RS_Itens = Nothing
                End With
            ElseIf X_Tem_Margem_Subgrupo = True Then
                Dim RS_Itens As New ADODB.Recordset
                Dim X_CME_Material As String = ""
                With RS_Itens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    X_X = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND CD_ITEM = " & CLng(ed_Item.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS_Itens, X_X)
                    X_X = ""
                    If .RecordCount > 0 Then
                        X_CME_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
                        If Not IsNumeric(X_CME_Material) Then X_CME_Material = 0
                        ' The calculation is the same as in the product branch. An average cost
                        ' that is not numeric counts as 0, so the whole unit price minus the item
                        ' charges is taken as the margin.
                        Dim X_Margem As String = CDbl(txt_VlUnitario.Text) - CDbl(X_CME_Material) - CDbl(.Fields("VL_DESCONTOS").Value)
                        Dim X_Percentual As String = CDbl(X_Margem) / CDbl(txt_VlUnitario.Text) * 100

                        If CDbl(X_Margem) < CDbl(X_Configuracao_Margem_Subgrupo) Then
                            .Close()
                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto." & _
                                   "Verifique as Configurações do Subgrupo do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name & "_Valor_Margem"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = True Then
                                    Return True
                                End If
                            End If

                            If IsNumeric(lbl_ID.Text) Then
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                                Linha_Atual -= 1
                                Atualiza_Item()
                            End If
                            Carrega_Totais_Itens()
                            lbl_ID.Text = ""
                            Controla_Botoes(1)
                            If txt_Produto.Enabled Then txt_Produto.Focus()
                            Return False
                        End If
                    End If
                    .Close()
                    RS_Itens = Nothing
                End With
            End If
            st_Status.Text = "Pronto."

            Return True

        Catch Ex As Exception
            ' After an error the function returns without a Return value, so Visual Basic yields
            ' False. Callers therefore see an error as a rejection.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Clears the order's freight, other values and discount when any of them is positive. It
    ''' returns False only when the user declines the confirmation.
    ''' </summary>
    Private Function ZerarValores(X_Mensagem As Boolean) As Boolean
        Dim X_Continua As Boolean = True
        Try
            ' When freight, other values and discount are all zero, nothing is cleared and the
            ' function returns True.
            If Verifica_Frete() = True Then
                ' With X_Mensagem False, the values are cleared without asking. With the prompt
                ' shown, No is the default button.
                If X_Mensagem AndAlso MsgBox("Os Valores de frete, valor de outras e desconto serão apagados devido o Calculo do Rateio." & vbCr & _
                                "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then X_Continua = False
                If X_Continua = True Then
                    ' The database row and the open parent form are both set to zero so that they
                    ' stay consistent.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_FRETE = 0, VL_OUTRAS = 0, VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text))
                    frm_Pedidos.txt_VlFrete.Text = "0,00" : frm_Pedidos.txt_VlOutras.Text = "0,00" : frm_Pedidos.txt_VlDesconto.Text = "0,00" : frm_Pedidos.txt_PrDesconto.Text = "0,00"
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        ' X_Continua is returned even after an error, so a failure in the update still reports
        ' True unless the user declined.
        Return X_Continua
    End Function
    ''' <summary>
    ''' Returns True when any of the parent order's other values, freight or discount is greater
    ''' than 0. The checks stop at the first positive value found.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            ' The result is set to False first. If CDbl fails on a non-numeric box, the function
            ' reports the error and returns that False.
            Verifica_Frete = False
            If CDbl(frm_Pedidos.txt_VlOutras.Text) > 0 Then Verifica_Frete = True : Exit Function
            If CDbl(frm_Pedidos.txt_VlFrete.Text) > 0 Then Verifica_Frete = True : Exit Function
            If CDbl(frm_Pedidos.txt_VlDesconto.Text) > 0 Then Verifica_Frete = True

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region
#End Region

End Class
