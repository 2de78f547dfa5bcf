' Handles the item-entry fields of a simplified requisition form: product lookup, unit price,
' quantity, total, discount value and percentage, and reloading an item picked from the detail
' grid. A numeric product entry is resolved by querying SEL_MATERIAIS for an active material
' visible to the current branch. On a match it fills the description, unit and stock labels, then
' passes the unit price through the branch price table and the promotion lookup. The discount
' value and percentage are each recomputed from the other against ed_VlTotal_Item. Form-level
' flags link the handlers: X_Unidade_Inteira, set during product lookup, picks the quantity
' keystroke filter, and X_Produto_Promocao blocks any discount.
Imports ADODB

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports cn = dalroLor.ConexaoBd
Imports p = dalroLor.Procedures
Imports bib = Microsoft.VisualBasic.Strings
Imports f = dalroLor.Funcoes
Imports Mivorio.Empresarial.Entities
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Linq.Mapping
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Bibliotecas

Imports Mivorio.Empresarial.Entities.Servicos

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

#Region "Produto"

    ''' <summary>
    ''' Numeric text is looked up directly and non-numeric text opens a search form. Only a numeric
    ''' code with no matching row sets e.Cancel, which keeps focus in the field. Empty text shows a
    ''' required-field error and exits without calling Formata_Campos.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Dim Rst_Tabela As New ADODB.Recordset
        Try
            ' Every Validating handler in this form first exits when the text equals
            ' Variaveis.txt_DescCampo, before any lookup or reformatting.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If txt_Produto.Text = "" Then
                p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            ElseIf txt_Produto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Text such as "7891234" takes the query path below, while text such as "parafuso"
            ' falls to the search-form branch.
            If IsNumeric(txt_Produto.Text) Then
                'Pesquisar Produto
                Dim Query As String
                Dim DataSet_Estoque As DataSet

                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                With Rst_Tabela
                    .ActiveConnection = cn.CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows, and
                    ' the checks below rely on it being 0 when nothing matched.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed text is compared with CD_MATERIAL as a number and with the barcode
                    ' and identification as strings, limited to active materials. An empty or null
                    ' CD_FILIAL_MATERIAL makes the material visible to every branch. Otherwise the
                    ' list has its spaces removed and is wrapped in semicolons so LIKE matches a
                    ' whole entry: "3; 5;12" becomes ";3;5;12;", which matches branch 5 but not
                    ' branch 1.
                    Query = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                    p.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Query)

                    Query = String.Empty

                    ' When the linked-identification option is on and the first query found
                    ' nothing, the same query is re-run with extra OR conditions from
                    ' Get_Materiais_Codigo_Identificacao. A recordset in State 1 (open) is closed
                    ' first so it can be opened again.
                    If X_Pesquisa_Cod_Identificacao_Vinculado Then
                        If .RecordCount = 0 Then
                            If .State = 1 Then .Close()
                            Query = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & f.Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                            p.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Query)

                            Query = String.Empty
                        End If
                    End If

                    ' No match in either query leaves the error icon on the field and cancels
                    ' validation, so the user cannot leave an unknown code behind.
                    If .RecordCount = 0 Then
                        p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first matching row is used. txt_Produto is overwritten with
                        ' CD_MATERIAL, so a barcode or identification entry becomes the material
                        ' code before the stock, unit and price lookups that read
                        ' txt_Produto.Text.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' The price is built in stages, each fed by the one before it: sale value
                        ' adjusted for the selected operation, then the branch price table, then
                        ' the promotion, which receives the textbox itself.
                        txt_VlUnitario.Text = f.Busca_Valor_Unitario(txt_Produto.Text, .Fields("VL_VENDA").Value, cmb_Operacao.SelectedItem.ToString, Nothing)

                        ' lbl_Estoque is reset here to the minimum sale value, and the stock
                        ' figures are appended to it below.
                        lbl_Estoque.Text = "Vl. Mínimo Venda: " & bib.Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000")

                        'Buscar Estoque

                        DataSet_Estoque = New System.Data.DataSet

                        DataSet_Estoque = f.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                        If DataSet_Estoque.Tables.Count > 0 Then
                            If DataSet_Estoque.Tables(0).Rows.Count > 0 Then
                                ' Permitted stock is NR_ESTOQUE minus NR_QUANTIDADE_REQUISICAO,
                                ' with the two strings converted to numbers by the subtraction.
                                ' For example, stock 10 with 3 pending shows 7 with seven
                                ' decimals. Only the first row of the first table is read, and the
                                ' label keeps its minimum-value text when no row comes back.
                                lbl_Estoque.Text = lbl_Estoque.Text & "  Estoque Disponível: " & DataSet_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & "   Requisições Pendentes: " & DataSet_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString & "  Estoque Permitido: " & bib.Format(DataSet_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString - DataSet_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString, "#,#######0.0000000")
                            End If
                        End If

                        'Verificar SE Unidade é Fixa
                        X_Unidade_Inteira = f.Get_Unidade_Inteira(txt_Produto.Text)

                        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "", txt_DtEmissao.Text, "")

                        'PESQUISAR PROMOCAO
                        txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

                        ' An empty message clears any earlier error icon on the product field.
                        p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released on success, while a failure goes to the
                    ' Catch, which hands it to Fechar_Recordset.
                    .Close()
                    Rst_Tabela = Nothing
                End With
            ElseIf txt_Produto.Text <> "" Then

                frm_Nome = Me.Name

                ' In the normal mode the method continues to the pricing below after the search
                ' returns. In the other mode the field is cleared, the item grid and totals are
                ' reloaded, and the method exits without pricing or formatting.
                If X_Gravar_Item_Requisicao_Pesquisa = False Then
                    p.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                Else
                    p.Centra_Pesquisa(frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)
                    If txt_Produto.Enabled = True Then
                        txt_Produto.Focus()
                    End If
                    txt_Produto.Text = ""

                    Carrega_Grid_Itens()
                    Carrega_Totais()
                    Exit Sub
                End If

                ' Text that is still not numeric after the search is treated as no product chosen,
                ' so the item fields are cleared. A numeric code returned by the search gets unit
                ' and pricing updates only, and the description, unit and stock labels are not
                ' refreshed on this path.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    lbl_Unidade.Text = ""
                    p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código Do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    'Verificar SE Unidade é Fixa
                    X_Unidade_Inteira = f.Get_Unidade_Inteira(txt_Produto.Text)

                    txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "", txt_DtEmissao.Text, "")

                    'PESQUISAR PROMOCAO
                    txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                End If

            Else
                lbl_Produto.Text = ""
                txt_VlUnitario.Text = "0,00"
                lbl_Unidade.Text = ""
                p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This is reached after the numeric lookup and after the search path with a code in
            ' place, so the fields are reformatted once prices have been written.
            Formata_Campos()

        Catch Exception As Exception
            Fechar_Recordset(Rst_Tabela)
            p.Trata_Erros(Exception.Message & vbNewLine &
                            "Natureza do Evento:  " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the material search on demand and, if a product comes back, refreshes stock, unit,
    ''' branch price and promotion like the Validating handler does. X_Retornou_Pesquisa_Produto is
    ''' cleared before the normal search, so the method continues only if the flag is set to True
    ''' while the search runs.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name

            If X_Gravar_Item_Requisicao_Pesquisa = False Then
                X_Retornou_Pesquisa_Produto = False
                p.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            Else
                p.Centra_Pesquisa(frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                txt_Produto.Text = ""

                Carrega_Grid_Itens()
                Carrega_Totais()
                Exit Sub
            End If

            If Not X_Retornou_Pesquisa_Produto Then Exit Sub

            Dim DataSet_Estoque As System.Data.DataSet = New System.Data.DataSet

            DataSet_Estoque = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

            If DataSet_Estoque.Tables.Count > 0 Then
                If DataSet_Estoque.Tables(0).Rows.Count > 0 Then
                    ' Uses the same stock arithmetic as the Validating handler and appends it to
                    ' whatever lbl_Estoque already shows.
                    lbl_Estoque.Text = lbl_Estoque.Text & "  Estoque Disponível: " & DataSet_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & "   Requisições Pendentes: " & DataSet_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString & "  Estoque Permitido: " & bib.Format(DataSet_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString - DataSet_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString, "#,#######0.0000000")
                End If
            End If

            'Verificar SE Unidade é Fixa
            X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)

            txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "", txt_DtEmissao.Text, "")


            'PESQUISAR PROMOCAO
            If cmb_Operacao.SelectedIndex = 0 Then
                txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
            End If

            p.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

        Catch Exception As Exception
            p.Trata_Erros($"{Exception.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reformats the price on entry and clears its error icon once the value is positive. The
    ''' comparison converts the text to a number implicitly.
    ''' </summary>
    Private Sub txt_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        p.ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
        Formata_Campos()

        'Verificar e tirar erro
        If txt_VlUnitario.Text > 0 Then
            p.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' Each typed character code, together with the control's current text, goes through
        ' f.NumerosD, and whatever code it returns replaces the keystroke. The same filter is used
        ' by the total and discount fields.
        e.KeyChar = Convert.ToChar(f.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        p.SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Any change to the unit price resets both discount fields to 0, because they were derived
    ''' from the previous item total. Non-numeric text is replaced by 0 before formatting.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating

        Try
            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

            txt_VlDesconto_Item.Text = 0
            txt_PrDesconto_Item.Text = 0

            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If

            Formata_Campos()

            'Verificar e tirar erro
            If txt_VlUnitario.Text > 0 Then
                p.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                            "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Quantidade"

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        p.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    ''' <summary>
    ''' X_Unidade_Inteira is set by the product lookup. When it is true, keystrokes go through
    ''' f.Numeros, which receives only the character and not the current text. Otherwise they go
    ''' through the same NumerosD filter as the price fields.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not X_Unidade_Inteira Then

            e.KeyChar = Convert.ToChar(f.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(f.Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        p.SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    ''' <summary>
    ''' Like the unit price, a quantity change zeroes both discount fields so that no discount stays
    ''' tied to an outdated total.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            txt_VlDesconto_Item.Text = 0
            txt_PrDesconto_Item.Text = 0

            Formata_Campos()

            'Verificar e tirar erro
            If txt_NrQuantidade.Text > 0 Then
                p.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                            "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor"

    Private Sub txt_VlTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.GotFocus
        Try
            p.ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress

        e.KeyChar = Convert.ToChar(f.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.LostFocus
        Try
            p.SemFocus(Me, ed_VlTotal, 1)
        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The total field is only reformatted here, and nothing else is recalculated from it in this
    ''' handler.
    ''' </summary>
    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating

        Try
            If ed_VlTotal.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                            "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "VlDesconto"

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto_Item.GotFocus
        p.ComFocus(Me, txt_VlDesconto_Item, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto_Item.KeyPress
        e.KeyChar = Convert.ToChar(f.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto_Item.LostFocus
        p.SemFocus(Me, txt_VlDesconto_Item, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so the text is in a numeric form before CDbl. Products on
    ''' promotion cannot take a discount, so both fields are forced back to 0.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto_Item.Validating
        If txt_VlDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub
        Formata_Campos()

        If X_Produto_Promocao Then
            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0
            Formata_Campos()
            Exit Sub
        End If

        'Verifica Se Valor Desconto é Maior que Valor Total

        If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal_Item.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txt_VlDesconto_Item.Text = 0
            txt_PrDesconto_Item.Text = 0
            Me.txt_VlDesconto_Item.Focus()
            Formata_Campos()
            Exit Sub
        End If

        'Calcula % Desconto
        If CDbl(ed_VlTotal_Item.Text) = 0 Then
            txt_PrDesconto_Item.Text = 0
        Else
            txt_PrDesconto_Item.Text = (txt_VlDesconto_Item.Text / ed_VlTotal_Item.Text) * 100
        End If

        Formata_Campos()

    End Sub

#End Region

#Region "PrDesconto"

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Item.GotFocus
        p.ComFocus(Me, txt_PrDesconto_Item, "Percentual de Desconto.", 0)
    End Sub

    ''' <summary>
    ''' Enter reformats the fields and asks for confirmation. A Yes calls Gravar_Itens(0), and a No
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrDesconto_Item.KeyDown
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()

            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar_Itens(0)
            End If
        End If
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Item.KeyPress
        e.KeyChar = Convert.ToChar(f.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Item.LostFocus
        p.SemFocus(Me, txt_PrDesconto_Item, 1)
    End Sub

    ''' <summary>
    ''' This is the reverse of the value handler: the percentage drives the discount value.
    ''' Promotion products are again forced to zero discount.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Item.Validating
        If txt_PrDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub
        Formata_Campos()

        If X_Produto_Promocao Then
            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0
            Formata_Campos()

            Exit Sub
        End If

        'Verifica se Percentual de Desconto é Maior que 100%

        If txt_PrDesconto_Item.Text > 100 Then
            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0

            Me.txt_PrDesconto_Item.Focus()
            Formata_Campos()

            Exit Sub
        End If

        'Verifica se o Novo Valor do Percentual de Desconto é Diferente de 0

        If txt_PrDesconto_Item.Text <= 0 Then
            txt_VlDesconto_Item.Text = 0
            Formata_Campos()

            Exit Sub
        End If

        'Calcula Valor_Desconto
        txt_VlDesconto_Item.Text = (ed_VlTotal_Item.Text) * (txt_PrDesconto_Item.Text / 100)

        Formata_Campos()

    End Sub

#End Region

#Region "Detalhamento"

    ''' <summary>
    ''' Loads the double-clicked grid line back into the entry fields by setting Codigo_Pesquisado
    ''' from CD_ITEM and txt_Produto from CD_MATERIAL, then calling Localizar_Itens. The scroll
    ''' position and row index are saved first and reapplied afterwards, so the grid shows the same
    ''' place and row after Localizar_Itens runs.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            Dim scrollpos As Integer = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            ' An empty grid exits here, before any cell of CurrentRow is read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar_Itens()

            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = scrollpos

        Catch Exception As Exception
            p.Trata_Erros(Exception.Message & vbNewLine &
                            "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
