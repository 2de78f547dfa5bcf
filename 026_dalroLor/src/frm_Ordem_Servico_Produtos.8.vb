' Fills a service order's product line with a price and a discount read from the database, and
' checks the resulting net unit price against a minimum before the line is accepted.
' Get_Tabela_Preco and Get_Condicao_Especial both take the product and entity codes from this form
' and the payment method (and wallet) from whichever parent order form frm_Chamou_Item names. Both
' write the unit price, discount percent, discount value and commission into the same text boxes,
' so whichever runs last decides the values. Get_Valor_Minimo_Venda reads those boxes back and may
' open the credit authorization form, sharing the flag X_Autorizou_Credito with it. The closing
' handler releases the form's recordsets, and every method sends exceptions to Trata_Erros.
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the entity's special conditions in a fixed fallback order and applies the first
    ''' match. It first takes the payment method the entity has marked as general, and otherwise the
    ''' order's own payment method. Within that payment method it tries a product row, then a row
    ''' for the product's subgroup, then a row that names neither subgroup nor material.
    ''' </summary>
    Private Sub Get_Condicao_Especial()
        Dim TbGeneric As ADODB.Recordset = Nothing
        Try
            ' Both codes are concatenated unquoted into the queries below, so the method does
            ' nothing unless both are numeric.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(ed_Fornecedor.Text) Then Exit Sub

            Dim Cod_Forma_Pagamento As String = ""
            ' If frm_Chamou_Item names neither parent form, the order's payment code stays empty,
            ' and only a general condition can then be found.
            Select Case frm_Chamou_Item
                Case "frm_Ordem_Servico"
                    Cod_Forma_Pagamento = frm_Ordem_Servico.txt_FrPagto.Text
                Case "frm_Ordem_Servico_Simplificado"
                    Cod_Forma_Pagamento = frm_Ordem_Servico_Simplificado.txt_FrPagto.Text
            End Select

            Dim X_Cod_Forma_Pagamento As String = ""

            st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            ' DoEvents lets the new status text paint before the blocking lookup runs.
            Application.DoEvents()

            X_Cod_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & ed_Fornecedor.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            ' This fallback runs only when no general payment method was found and the order has a
            ' numeric payment code. It succeeds only if the entity has special conditions for that
            ' exact payment method.
            If Not IsNumeric(X_Cod_Forma_Pagamento) AndAlso IsNumeric(Cod_Forma_Pagamento) Then
                st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                ' Se não tiver fr. pagto geral procura pela forma de pagamento selecionada no Pedido
                X_Cod_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ")", "", "")
            End If

            ' With no payment method resolved, the price fields are left untouched and the status
            ' bar keeps its "Aguarde..." text, because the exit skips the final "Pronto.".
            If Not IsNumeric(X_Cod_Forma_Pagamento) Then Exit Sub

            st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            TbGeneric = New ADODB.Recordset
            With TbGeneric
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which every
                ' branch below tests.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            Dim Sql As String

            Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & X_Cod_Forma_Pagamento & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
            Sql = String.Empty

            If TbGeneric.RecordCount > 0 Then
                ' A zero VL_VENDA keeps whatever unit price is already in the box, so only the
                ' discount is applied.
                If CDbl(TbGeneric.Fields("VL_VENDA").Value) > 0 Then
                    txt_VlUnitario.Text = CStr(TbGeneric.Fields("VL_VENDA").Value)
                End If
                txt_PrDesconto.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                ' The discount value covers the whole quantity and uses the unit price now in the
                ' box. For example, a price of 50, a quantity of 4 and PR_DESCONTO 10 give 50 * 4
                ' * 10 / 100 = 20.
                txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(TbGeneric.Fields("PR_DESCONTO").Value) / 100
                lbl_Desconto_especial.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
            Else
                st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                Application.DoEvents()

                ' Se não tem condição especial para o produto verifica Condição Especial para o grupo do produto
                Dim X_Cod_SubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                ' Without a numeric subgroup the recordset is not requeried and still holds the
                ' empty product result, which the test below handles.
                If IsNumeric(X_Cod_SubGrupo) Then
                    ' State 1 is adStateOpen. The same recordset object is closed before it is
                    ' reopened with the next query.
                    If TbGeneric.State = 1 Then TbGeneric.Close()
                    Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & X_Cod_Forma_Pagamento & ") AND (CD_SUBGRUPO = " & X_Cod_SubGrupo & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
                    Sql = String.Empty

                End If
                    ' The IsNumeric test sends a product with no subgroup straight to the
                    ' catch-all query, instead of rereading the empty product result.
                    If IsNumeric(X_Cod_SubGrupo) AndAlso TbGeneric.RecordCount > 0 Then
                        If CDbl(TbGeneric.Fields("VL_VENDA").Value) > 0 Then
                            txt_VlUnitario.Text = CStr(TbGeneric.Fields("VL_VENDA").Value)
                        End If
                        txt_PrDesconto.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                        txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(TbGeneric.Fields("PR_DESCONTO").Value) / 100
                        lbl_Desconto_especial.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                    Else
                        If TbGeneric.State = 1 Then TbGeneric.Close()
                        ' The last level matches rows that apply to every product for this entity
                        ' and payment method.
                        Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & X_Cod_Forma_Pagamento & ") " & " AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)

                        ' If this finds nothing either, all fields keep their previous values.
                        If TbGeneric.RecordCount > 0 Then
                            If CDbl(TbGeneric.Fields("VL_VENDA").Value) > 0 Then
                                txt_VlUnitario.Text = CStr(TbGeneric.Fields("VL_VENDA").Value)
                            End If
                            txt_PrDesconto.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                            txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(TbGeneric.Fields("PR_DESCONTO").Value) / 100
                            lbl_Desconto_especial.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                        End If
                    End If
            End If

            TbGeneric.Close()
            TbGeneric = Nothing

            ' Formata_Campos runs only on paths where a payment method was resolved.
            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The Nothing test covers errors raised before the recordset was created.
            If TbGeneric IsNot Nothing AndAlso TbGeneric.State = 1 Then TbGeneric.Close()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the entity's price table and copies the product's price from it. The table code comes
    ''' from the entity row, or, if that is not numeric, from the table list for the current branch
    ''' and company. The item row must match the payment method or the wallet, filtered by the
    ''' entity's currency when it has one; failing that, the row with neither payment method nor
    ''' wallet is used.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(ed_Fornecedor.Text) Then Exit Sub

            Dim Cod_Forma_Pagamento As String = ""
            Dim Cod_Carteira As String = ""

            Select Case frm_Chamou_Item
                Case "frm_Ordem_Servico"
                    Cod_Carteira = frm_Ordem_Servico.txt_Carteira.Text
                    Cod_Forma_Pagamento = frm_Ordem_Servico.txt_FrPagto.Text
                Case "frm_Ordem_Servico_Simplificado"
                    Cod_Carteira = frm_Ordem_Servico_Simplificado.txt_Carteira.Text
                    Cod_Forma_Pagamento = frm_Ordem_Servico_Simplificado.txt_FrPagto.Text
            End Select

            ' Both codes go unquoted into the item query, so both must be numeric.
            If Not IsNumeric(Cod_Forma_Pagamento) Then Exit Sub
            If Not IsNumeric(Cod_Carteira) Then Exit Sub

            Dim Cod_Moeda As String = String.Empty

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            ' Pesquisa Moeda e Tabela de Pessoa para achar o preço
            Dim TbGeneric As ADODB.Recordset = New ADODB.Recordset
            With TbGeneric
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            Dim Sql As String

            Sql = "SELECT CD_TABELA_PRECO, CD_MOEDA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & ed_Fornecedor.Text

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
            Sql = String.Empty

            Dim Cd_Tabela_Preco As Long

            If TbGeneric.RecordCount > 0 Then
                If Not IsDBNull(TbGeneric.Fields("CD_MOEDA").Value) Then
                    ' Cod_Moeda is a ready SQL fragment that only the payment/wallet query
                    ' appends. It stays empty when the entity has no currency, which removes the
                    ' filter, and the generic fallback query never uses it.
                    Cod_Moeda = " AND (CD_MOEDA = " & TbGeneric.Fields("CD_MOEDA").Value & ") "
                End If

                If Not IsNumeric(TbGeneric.Fields("CD_TABELA_PRECO").Value) Then
                    TbGeneric.Close()
                    ' Closing first lets the same object be reopened with the fallback lookup by
                    ' branch, company and entity.
                    Sql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & ed_Fornecedor.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
                    Sql = String.Empty
                End If
            End If

            ' This tests whichever recordset is now open, either the entity row or the fallback
            ' list. A missing entity row makes the count zero and skips the whole price lookup.
            If TbGeneric.RecordCount > 0 Then
                If IsNumeric(TbGeneric.Fields("CD_TABELA_PRECO").Value) Then
                    ' Only the first row is read when several tables are returned.
                    Cd_Tabela_Preco = TbGeneric.Fields("CD_TABELA_PRECO").Value

                    st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                    Application.DoEvents()

                    TbGeneric.Close()
                    ' Because of the OR, a row qualifies by matching either the payment method or
                    ' the wallet, and only the first row returned is used.
                    Sql = "SELECT CD_MOEDA, VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cd_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & " AND (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & " OR CD_CARTEIRA = " & Cod_Carteira & ")" & (Cod_Moeda)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
                    Sql = String.Empty

                    If TbGeneric.RecordCount > 0 Then
                        ' A row with a zero unit price changes nothing. Since a row was found, the
                        ' generic fallback in the Else branch is not tried either.
                        If CDbl(TbGeneric.Fields("VL_UNITARIO").Value) > 0 Then
                            lbl_Tabela_Preco.Text = CStr(Cd_Tabela_Preco)
                            ' lbl_Tabela_Preco is passed later to Verifica_Valor_Minimo by
                            ' Get_Valor_Minimo_Venda, and it is set together with
                            ' Cod_Tabela_Preco_Validar.
                            Cod_Tabela_Preco_Validar = CStr(Cd_Tabela_Preco)
                            txt_VlUnitario.Text = CStr(TbGeneric.Fields("VL_UNITARIO").Value)
                            txt_PrDesconto.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                            If CDbl(TbGeneric.Fields("PR_COMISSAO").Value) > 0 Then
                                txt_PrComissao.Text = CStr(TbGeneric.Fields("PR_COMISSAO").Value)
                            End If
                            ' The discount value is recomputed only when the percent is positive
                            ' and a quantity is typed; otherwise the old value remains. For
                            ' example, 120 * 3 * (5 / 100) = 18.
                            If CDbl(txt_PrDesconto.Text) > 0 And txt_NrQuantidade.Text <> "" Then
                                txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                            End If
                        End If
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                        Application.DoEvents()

                        TbGeneric.Close()
                        Sql = "SELECT CD_MOEDA, VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cd_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeneric, Sql)
                        Sql = String.Empty

                        If TbGeneric.RecordCount > 0 Then
                            If CDbl(TbGeneric.Fields("VL_UNITARIO").Value) > 0 Then
                                lbl_Tabela_Preco.Text = CStr(Cd_Tabela_Preco)
                                Cod_Tabela_Preco_Validar = CStr(Cd_Tabela_Preco)
                                txt_VlUnitario.Text = CStr(TbGeneric.Fields("VL_UNITARIO").Value)

                                ' Only the generic-row path passes the row's currency, the parent
                                ' order's emission date and the unit price text to
                                ' Get_Cotacao_Moeda_Tabela_Preco.
                                Select Case frm_Chamou_Item
                                    Case "frm_Ordem_Servico"
                                        If IsNumeric(TbGeneric.Fields("CD_MOEDA").Value) Then
                                            Procedures.Get_Cotacao_Moeda_Tabela_Preco(CStr(TbGeneric.Fields("CD_MOEDA").Value), frm_Ordem_Servico.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                        End If
                                    Case "frm_Ordem_Servico_Simplificado"
                                        If IsNumeric(TbGeneric.Fields("CD_MOEDA").Value) Then
                                            Procedures.Get_Cotacao_Moeda_Tabela_Preco(CStr(TbGeneric.Fields("CD_MOEDA").Value), frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                        End If
                                End Select

                                txt_PrDesconto.Text = CStr(TbGeneric.Fields("PR_DESCONTO").Value)
                                If CDbl(TbGeneric.Fields("PR_COMISSAO").Value) > 0 Then
                                    txt_PrComissao.Text = CStr(TbGeneric.Fields("PR_COMISSAO").Value)
                                End If
                                If CDbl(txt_PrDesconto.Text) > 0 And txt_NrQuantidade.Text <> "" Then
                                    txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                                End If
                            End If
                        End If

                    End If
                End If
            End If

            TbGeneric.Close()
            TbGeneric = Nothing

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric product, when the net price passes the minimum, or
    ''' when the sale was authorized and a reason was typed. It returns False when the price is
    ''' below the minimum and either authorization or a reason is missing. After an exception the
    ''' function ends without a Return, so it yields False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda(Optional X_Credito As Boolean = True) As Boolean
        Try
            Call Formata_Campos()

            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If

            Select Case frm_Chamou_Item
                Case "frm_Ordem_Servico"
                    ' The net unit price is the unit price minus the per-unit share of the
                    ' discount. For example, 100 - 30 / 3 = 90.
                    If Not Verifica_Valor_Minimo(txt_Produto.Text, CStr(CDbl(txt_VlUnitario.Text) - (CDbl(txt_VlDesconto.Text) / CDbl(txt_NrQuantidade.Text))), lbl_Tabela_Preco.Text, frm_Ordem_Servico.txt_Carteira.Text, frm_Ordem_Servico.txt_FrPagto.Text, False, CStr(0), True) Then
                        ' frm_Chamou tells the authorization form who called it.
                        ' X_Autorizou_Credito is read right after this call, so the call must
                        ' return only once that flag is set.
                        frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The reason box is shown whether or not the sale was authorized, and both
                        ' authorization and a reason are required to continue.
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                        If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        If txt_Motivo_VlUnitario.Visible Then txt_Motivo_VlUnitario.Focus()
                        If X_Autorizou_Credito = False Or Trim(txt_Motivo_VlUnitario.Text) = "" Then
                            Return False
                        End If
                    Else
                        ' A price that passes clears and hides the reason and removes both error
                        ' icons.
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Case "frm_Ordem_Servico_Simplificado"
                    ' This branch repeats the check above using the simplified form's wallet and
                    ' payment method.
                    If Not Verifica_Valor_Minimo(txt_Produto.Text, CStr(CDbl(txt_VlUnitario.Text) - (CDbl(txt_VlDesconto.Text) / CDbl(txt_NrQuantidade.Text))), lbl_Tabela_Preco.Text, frm_Ordem_Servico_Simplificado.txt_Carteira.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, False, CStr(0), True) Then
                        frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                        If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        If txt_Motivo_VlUnitario.Visible Then txt_Motivo_VlUnitario.Focus()
                        If X_Autorizou_Credito = False Or Trim(txt_Motivo_VlUnitario.Text) = "" Then
                            Return False
                        End If
                    Else
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                    End If
            End Select

            ' The flag is reset on every True return so the next check starts unauthorized. False
            ' returns exit earlier and leave it as it was.
            X_Autorizou_Credito = False
            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Closes each of the form's three recordsets that is still open and drops its reference before
    ''' Libera_Form runs.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbOrdem_ServicoItens.State = 1 Then TbOrdem_ServicoItens.Close()
            TbOrdem_ServicoItens = Nothing
            If TbOrdem_Servico_Total.State = 1 Then TbOrdem_Servico_Total.Close()
            TbOrdem_Servico_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
