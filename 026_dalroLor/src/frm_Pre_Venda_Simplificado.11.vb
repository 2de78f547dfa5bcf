' Loads one pre-sale item into the item edit fields, clears them for a new item, and fills unit
' price and discount from the customer's price table; it also handles focus and key input for the
' item discount value box. Localizar_Itens reads the item number from Codigo_Pesquisado and the
' pre-sale number from lbl_Cod, and ends by saving a snapshot of the screen into
' Vetor_Dados_Atual_Itens and Vetor_Dados_Anterior_Itens. Get_Tabela_Preco reuses one local
' recordset for a chain of queries, closing it before each new open. Codigo_Material turns typed
' codes into numbers for the SQL filters, giving zero when the text does not parse.
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the item selected in Codigo_Pesquisado; zero means no item is selected, and the method
    ''' then returns before touching the status bar or the loading indicator.
    ''' </summary>
    Private Sub Localizar_Itens()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim vComando As String = ""

            ' The X_SERVICO lookup uses the product already in txt_Produto, before the item's own
            ' product is loaded; when it evaluates true, the record load and promotion check are
            ' skipped, but the cleanup and snapshot steps after End If still run.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & Codigo_Material(txt_Produto.Text), "", "") Then
            Else

                With TbItens

                    ' State 1 is the ADO open state, so the shared TbItens recordset is closed
                    ' before it is reopened with the new query.
                    If .State = 1 Then .Close()

                    vComando = "SELECT * FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                    ' Retries the open for as long as Get_DeadLock returns True for the error;
                    ' success or any other failure leaves the loop, and after a failure the field
                    ' reads below raise into the outer Catch.
                    Do
                        Try
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 1, TbItens, vComando)
                            Exit Do
                        Catch Ex As System.Exception
                            If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Ex.Message & vbNewLine & "Comando: " & vComando) Then Exit Do
                        End Try
                    Loop

                    If IsNumeric(TbItens.Fields("CD_PRODUTO").Value) Then
                        X_Unidade_Inteira = Get_Unidade_Inteira(TbItens.Fields("CD_PRODUTO").Value)
                    End If

                    ' Clearing the selection makes a later call return at the first check until a
                    ' new item number is set.
                    Codigo_Pesquisado = 0

                    vComando = String.Empty

                    ' Each field is copied only when it holds a number or date, so a null column
                    ' leaves the control with whatever text it already had.
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_PRODUTO").Value) Then txt_Produto.Text = .Fields("CD_PRODUTO").Value
                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                    ' Keeps the loaded quantity apart from the editable quantity box, so the
                    ' stored value survives later edits.
                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then itemQuantidadeOriginal = .Fields("NR_QUANTIDADE").Value
                    If IsNumeric(.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                    If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto_Item.Text = .Fields("VL_DESCONTO").Value
                    If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    If IsNumeric(.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then Cod_Tabela_Preco_Validar = .Fields("CD_TABELA_PRECO_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_LOTE").Value) Then txtLote.Text = .Fields("CD_LOTE").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    ' The lot lookup runs even when no numeric lot was loaded, using whatever text
                    ' txtLote holds.
                    BuscaPesquisaSecundariaLote(txtLote.Text)

                    ' The price-change reason and its label are shown only for items that have a
                    ' stored reason; otherwise both are cleared and hidden.
                    If Not IsDBNull(.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                        txt_Motivo_VlUnitario.Text = .Fields("DS_MOTIVO_VL_UNITARIO").Value
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                    Else
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                    End If

                    ' The cascade discount label is overwritten only when the column is not null,
                    ' so a previous item's text can remain.
                    If Not IsDBNull(.Fields("DS_DESCONTO_CASCATA").Value) Then
                        lbl_PrDesconto_Cascata.Text = .Fields("DS_DESCONTO_CASCATA").Value
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                    If Not IsDBNull(.Fields("DS_PRODUTO").Value) Then lbl_Produto.Text = .Fields("DS_PRODUTO").Value
                    If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & .Fields("DS_TABELA_PRECO").Value

                    '->Valor Mininimo de Venda
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Mínimo."
                    Application.DoEvents()
                    ' Matches on either the material code or the barcode, with single quotes
                    ' doubled so the typed text stays a SQL literal; a barcode such as 789ABC
                    ' gives CD_MATERIAL = 0, so only the barcode side can match.
                    Dim vValorMinimoVenda As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_VENDA", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Material(txt_Produto.Text) & " OR CD_CODBARRA = '" & txt_Produto.Text.Replace("'", "''") & "')", "", "")

                    '->Estoque Disponível
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Disponível."
                    Application.DoEvents()
                    Dim vEstoqueDisponivel As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_ESTOQUE_DISPONIVEL", "SEL_MATERIAIS_ESTOQUE", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND (CD_MATERIAL = " & Codigo_Material(txt_Produto.Text) & " OR CD_CODBARRA = '" & txt_Produto.Text.Replace("'", "''") & "')", "", "")

                    ' Both lookup results go through CDbl before formatting; for example 12.5
                    ' becomes 12.50000 with five decimals, while Standard shows the stock with
                    ' thousands separators and two decimals.
                    lbl_Estoque.Text = "Vl. Mín. Venda: " & Format(CDbl(vValorMinimoVenda), "#,#####0.00000") & _
                                        " Estoq. Atual: " & Format(CDbl(vEstoqueDisponivel), "Standard")

                End With

                '->Promoção
                Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
            End If

            ' Runs on both branches, so the indicator started above is always ended when no
            ' exception occurs.
            Loading_Fim(False)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            ' Records the text of whichever control has focus after the load.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            frm_Principal.ErrorProvider.Clear()

            Formata_Campos()

            ' After the two ReDim lines, both names are assigned the same array returned by
            ' Carrega_Vetor_Dados_Tela, so they refer to one array object.
            ReDim Vetor_Dados_Atual_Itens(0)
            ReDim Vetor_Dados_Anterior_Itens(0)
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As System.Exception

            ' The error text carries the method name so Trata_Erros can report where the failure
            ' happened.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Parses with Long.TryParse and returns zero on failure: "00123" gives 123, while "", "12.5"
    ''' and "ABC" all give 0, which keeps the SQL filters numeric.
    ''' </summary>
    Private Function Codigo_Material(ByVal vProduto As String) As Long
        Dim vCodigo As Long
        Long.TryParse(vProduto, vCodigo)
        Return vCodigo
    End Function

    ''' <summary>
    ''' Prepares the form for a new item; only Comando 2 closes an open TbItens, and any other value
    ''' leaves it as it is.
    ''' </summary>
    Private Sub Novo_Itens(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then If TbItens.State = 1 Then TbItens.Close()

            Formata_Campos()

            Controla_Botoes_Itens(1)

            ' Resets the current row position used by the item grid logic.
            Linha_Atual = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As System.Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up a unit price in this order: the customer's own price table, otherwise the branch
    ''' and company table for that customer, then a row for the chosen payment form or wallet, and
    ''' last a row with neither set.
    ''' </summary>
    Private Sub Get_Tabela_Preco()

        Dim TbEntidade As New ADODB.Recordset

        Try

            '->Verifica se o produto foi informado
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            '->Verifica se a Cliente foi informado
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim vComando As String

            With TbEntidade
                ' A client-side cursor is what makes RecordCount return a real count, which every
                ' branch below depends on.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                vComando = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Cliente.Text

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, vComando)

                vComando = String.Empty

                ' The branch table is queried only when the customer row exists but its own
                ' CD_TABELA_PRECO is not numeric.
                If .RecordCount > 0 Then
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()

                        vComando = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE " & _
                                   "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                   "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                   "CD_ENTIDADE = " & txt_Cliente.Text

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, vComando)

                        vComando = String.Empty
                    End If
                End If

                ' RecordCount refers to whichever of the two queries above ran last.
                If .RecordCount > 0 Then

                    '->CD_TABELA_PRECO
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then

                        '->Cliente
                        Dim vCD_TABELA_PRECO As Long = .Fields("CD_TABELA_PRECO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()

                        .Close()

                        ' Empty payment or wallet codes become 0 through Codigo_Material, so that
                        ' side of the OR matches nothing unless a row uses code 0.
                        vComando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE " & _
                                   "CD_TABELA_PRECO = " & vCD_TABELA_PRECO & " AND " & _
                                   "CD_MATERIAL = " & txt_Produto.Text & " AND (CD_FORMA_PAGAMENTO = " & Codigo_Material(txt_FrPagto.Text) & " OR CD_CARTEIRA = " & Codigo_Material(txt_Carteira.Text) & ")"

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, vComando)

                        vComando = String.Empty

                        If .RecordCount > 0 Then

                            ' Only a positive unit price is applied; a zero or negative price
                            ' leaves the current price, discount and table fields as they were.
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                lbl_Tabela_Preco.Text = vCD_TABELA_PRECO
                                Cod_Tabela_Preco_Validar = vCD_TABELA_PRECO
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                End If

                                ' The comparison and arithmetic convert the text boxes to numbers
                                ' implicitly; for example a price of 10, quantity 3 and 5 percent
                                ' give 30 × 0.05 = 1.5.
                                If txt_PrDesconto_Item.Text > 0 Then
                                    txt_VlDesconto_Item.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text) * (txt_PrDesconto_Item.Text / 100)
                                End If

                            End If

                        Else

                            ' The generic row is tried only when no payment-specific row exists,
                            ' so a matching row with a zero price does not fall back to it.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()

                            .Close()

                            vComando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE " & _
                                       "CD_TABELA_PRECO = " & vCD_TABELA_PRECO & " AND " & _
                                       "CD_MATERIAL = " & txt_Produto.Text & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, vComando)

                            vComando = String.Empty

                            ' AndAlso stops the field read when no row came back.
                            If .RecordCount > 0 AndAlso CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                lbl_Tabela_Preco.Text = vCD_TABELA_PRECO
                                Cod_Tabela_Preco_Validar = vCD_TABELA_PRECO
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                End If

                                If txt_PrDesconto_Item.Text > 0 Then
                                    txt_VlDesconto_Item.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text) * (txt_PrDesconto_Item.Text / 100)
                                End If

                            End If

                        End If

                    End If
                End If
                ' Reached only on the success path; the Catch block closes the recordset through
                ' Fechar_Recordset instead.
                .Close()
                TbEntidade = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As System.Exception

            Fechar_Recordset(TbEntidade)

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlDesconto_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_Item.GotFocus
        ' Passes the hint text and mode 0 to ComFocus when the discount box gets focus.
        ComFocus(Me, txt_VlDesconto_Item, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_Item.LostFocus
        ' Pairs with the GotFocus handler, calling SemFocus in mode 1 when the box loses focus.
        SemFocus(Me, txt_VlDesconto_Item, 1)
    End Sub

    Private Sub txt_VlDesconto_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_Item.KeyPress
        ' NumerosD gets the typed character code and the box's current text, and the code it
        ' returns replaces the key, so the key can be changed before it reaches the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

End Class
