' Saves the materials chosen in the search grid as new item rows of the quote or requisition open
' in the form that started the search, which is identified by the shared string
' frm_Chamou_Pesquisa. Selecionar first checks the current grid row against the calling form's
' customer. It then walks every grid row and resolves quantity, unit price, commission, movement
' code and tax rates through shared helpers. For each accepted row it reopens one ADODB recordset
' on that document's items and appends a record. Rejected products are gathered into three text
' lists shown after the loop, and saved material codes are appended to the shared
' Cod_Item_Ocultar.
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports ADODB

Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

#Region "Procedimentos Privados"

    ''' <summary>
    ''' X_Fechar set to True closes this form after saving. Set to False, the form stays open and
    ''' Ds_Pesquisa is replaced by an empty DataSet so another search can start. The method returns
    ''' nothing; its results are the new database rows, the shared variables it changes and the
    ''' controls it fills on the calling forms.
    ''' </summary>
    Private Sub Selecionar(Optional X_Fechar As Boolean = True)
        ' Declared before the Try so the Catch block can still reach it, cancel a pending AddNew
        ' and close it.
        Dim RsPesquisa As ADODB.Recordset = Nothing
        Try
            ' An empty grid ends the method with no message, no database work and no change to the
            ' calling form.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Dim S_SQL As String = ""
            Dim S_Adicionar As String = ""
            Dim S_NaoAdicionar As String = ""
            Dim S_Nao_Natureza As String = ""
            ' Prices, quantities and discounts travel as strings and go through CDbl at each use.
            ' The "0" starting values keep those conversions valid when no lookup fills them.
            Dim Str_Valor_Com_Desconto As String = "0"
            Dim Valor_Unidade_Estoque As String = "0"
            Dim S_Valor_Desconto As String = "0"
            Dim S_Codigo As String = ""
            Dim S_Cod_Movimentacao As String = ""
            Dim S_Descricao As String = ""

            ' DoEvents lets the status text repaint before the lookups and the insert loop, which
            ' can take a while.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            ' EndEdit commits a value that is still being typed in a grid cell, so the loop below
            ' reads the quantity the user just entered.
            dgv_Pesquisa.EndEdit()
            Dim cb As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim Ds_Pesquisa_Changes As DataTable = Ds_Pesquisa.Tables(0).GetChanges

            ' Stored in the shared Variaveis from the current row only. The quote loop below
            ' overwrites it for each row it saves, so after the loop it holds the last saved row's
            ' index.
            Variaveis.Nr_Indice_Calculo_Peso_Produto = CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

            ' Gate for every listed caller: Get_Entidade_Especifica checks the current row's
            ' material against the customer or entity field of that caller's form, and a False
            ' result ends the method before anything is written. A caller not listed here skips
            ' the check.
            Select Case frm_Chamou_Pesquisa
                Case "frm_Pedidos_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Pedidos.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Pedidos_Balcao"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Pedidos_Balcao.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Pedidos_Rapido"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Pedidos_Rapido.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Outras_Notas_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Outras_Notas.txt_Entidade.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Notas_Faturamento_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Notas_Faturamento.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Requisicao_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Requisicao.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Requisicao_Simplificada"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Requisicao_Simplificada.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Orcamentos_Balcao"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
                Case "frm_Orcamentos_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Orcamentos.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If

                Case "frm_Pre_Venda_Itens"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Pre_Venda.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If

                Case "frm_Pre_Venda_Simplificado"
                    If Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Pre_Venda_Simplificado.txt_Cliente.Text) Then

                    Else
                        Exit Sub
                    End If
            End Select

            ' Uses a client-side cursor on the shared connection CnBanco. The same recordset
            ' object is closed and reopened for each saved item and closed once after the loop.
            RsPesquisa = New ADODB.Recordset
            With RsPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Only the quote and requisition callers write items here. The other callers
                ' accepted by the gate above save nothing and go straight on to the messages and
                ' the closing steps.
                Select Case frm_Chamou_Pesquisa
                    ' Working values for one quote row: the tax grid result, the ICMS reduction,
                    ' the rate strings read from the grid, the customer's state and the row's list
                    ' value.
                    Case "frm_Orcamentos_Balcao", "frm_Orcamentos_Itens"
                        Dim X_Get_Grade_Tributaria As Boolean = False
                        Dim ds_Itens_Venda As New DataSet
                        Dim S_Desconto As String = "0"
                        Dim S_Al_Margem_Select As String = "0"
                        Dim S_Al_ICMS_Select As String = "0"
                        Dim S_Al_ICMS_SUBST_Select As String = "0"
                        Dim S_Al_COFINS_Select As String = "0"
                        Dim S_Al_PIS_Select As String = "0"
                        Dim S_Uf_Cliente_Orcamento As String = ""
                        Dim ValorFinal As String = "0"
                        Select Case frm_Chamou_Pesquisa
                            Case "frm_Orcamentos_Balcao"
                                ' For the counter quote the customer's state comes from DS_UF in
                                ' SEL_CLIENTES, looked up by CD_ENTIDADE. CLng throws on a
                                ' non-numeric customer field, and the error lands in the Catch
                                ' block.
                                S_Uf_Cliente_Orcamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", String.Format("CD_ENTIDADE = {0}", CLng(frm_Orcamentos_Balcao.txt_Cliente.Text)), "", "")

                                frm_Orcamentos_Balcao.txt_Produto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                            Case "frm_Orcamentos_Itens"
                                ' For the quote item form the state is the last two characters of
                                ' the customer label, so that label must end with the state
                                ' abbreviation.
                                S_Uf_Cliente_Orcamento = Microsoft.VisualBasic.Right(frm_Orcamentos.lbl_Cliente.Text, 2)

                                ' Also copies the current row's code, invoice description and list
                                ' price into the item form and clears the error icon on its
                                ' product field.
                                frm_Orcamentos_Itens.txt_Produto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                                frm_Orcamentos_Itens.lbl_Produto.Text = dgv_Pesquisa.CurrentRow.Cells("DS_MATERIAL_NF").Value
                                frm_Orcamentos_Itens.txt_VlUnitario.Text = dgv_Pesquisa.CurrentRow.Cells("VL_VENDA").Value
                                Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos_Itens.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End Select

                        Dim S_PR_Comissao_Produto As String = ""
                        Dim S_PR_Comissao_Servico As String = ""
                        ' Pr_Comissao_Item is reset to "0" and passed to the lookup for the
                        ' seller's product rate. The service rate lookup receives the current
                        ' Pr_Comissao_Servico. Both results are kept in the local variables
                        ' because the loop reassigns the shared commission fields for each row.
                        Pr_Comissao_Item = "0"
                        Select Case frm_Chamou_Pesquisa
                            Case "frm_Orcamentos_Balcao"
                                S_PR_Comissao_Produto = Get_Comissao_Vendedor_Produto_Servico(frm_Orcamentos_Balcao.txt_Vendedor.Text, Pr_Comissao_Item, False)
                                S_PR_Comissao_Servico = Get_Comissao_Vendedor_Produto_Servico(frm_Orcamentos_Balcao.txt_Vendedor.Text, Pr_Comissao_Servico, True)
                            Case "frm_Orcamentos_Itens"
                                S_PR_Comissao_Produto = Get_Comissao_Vendedor_Produto_Servico(frm_Orcamentos.txt_Vendedor.Text, Pr_Comissao_Item, False)
                                S_PR_Comissao_Servico = Get_Comissao_Vendedor_Produto_Servico(frm_Orcamentos.txt_Vendedor.Text, Pr_Comissao_Servico, True)
                        End Select

                        ' Every grid row is examined, not only the selected one. A row is
                        ' processed only when NR_QUANTIDADE_VENDA holds a number above zero; a
                        ' blank or text quantity is skipped silently.
                        For I As Long = 0 To dgv_Pesquisa.RowCount - 1
                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) Then
                                If CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) > 0 Then

                                    ' Rounds the typed quantity by rewriting it as formatted text.
                                    ' Rows not flagged X_INTEIRA use
                                    ' Numero_Casas_Decimais_Quantidade decimals (0 to 7), and any
                                    ' other setting leaves the cell unchanged. Whole-number rows
                                    ' use "#0", so 2.6 becomes "3" and 0.4 becomes "0".
                                    If dgv_Pesquisa.Rows(I).Cells("X_INTEIRA").Value = False Then
                                        Select Case Numero_Casas_Decimais_Quantidade
                                            Case 0
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#0")
                                            Case 1
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,#0.0")
                                            Case 2
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,##0.00")
                                            Case 3
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,###0.000")
                                            Case 4
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,####0.0000")
                                            Case 5
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,#####0.00000")
                                            Case 6
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,######0.000000")
                                            Case 7
                                                dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#,#######0.0000000")
                                        End Select
                                    Else
                                        dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value), "#0")
                                    End If

                                    ' Tested again after rounding. A quantity such as 0.4 on a
                                    ' whole-number row has become 0, so the row is listed under
                                    ' invalid quantity instead of being saved.
                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) > 0 Then
                                        ' ValorFinal is the rounded quantity times the list price,
                                        ' formatted with at most two decimals. For example, 3 ×
                                        ' 12.5 gives 37.50. It is used only in the positive checks
                                        ' that follow and is never stored.
                                        ValorFinal = dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value * dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value

                                        Select Case Numero_Casas_Decimais_Quantidade
                                            Case 0
                                                ValorFinal = Format(CDbl(ValorFinal), "#0")
                                            Case 1
                                                ValorFinal = Format(CDbl(ValorFinal), "#,#0.0")
                                            Case 2
                                                ValorFinal = Format(CDbl(ValorFinal), "#,##0.00")
                                            Case Else
                                                ValorFinal = Format(CDbl(ValorFinal), "#,##0.00")
                                        End Select

                                        ' Reset for each row so one row's table price cannot carry
                                        ' over to the next.
                                        Str_Valor_Com_Desconto = "0"
                                        ' Outside a promotion, Get_Tabela_Preco receives the
                                        ' quote's customer, payment form and portfolio, and
                                        ' Str_Valor_Com_Desconto is read after the call. If that
                                        ' value is not positive, VL_VENDA is used instead. If
                                        ' VL_VENDA is also not positive, the product goes to the
                                        ' invalid-price list.
                                        If X_Material_Promocao = False Then
                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Orcamentos_Itens"
                                                    Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos.txt_Cliente.Text, frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_Carteira.Text, Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                                Case "frm_Orcamentos_Balcao"
                                                    Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_Cliente.Text, frm_Orcamentos_Balcao.txt_FrPagto.Text, frm_Orcamentos_Balcao.txt_Carteira.Text, Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                            End Select

                                            If CDbl(Str_Valor_Com_Desconto) <= 0 Then
                                                If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 Then
                                                    Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value)
                                                Else
                                                    S_Adicionar = S_Adicionar + "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                                End If
                                            End If
                                        Else
                                            ' With X_Material_Promocao set, the price table is not
                                            ' consulted, and the row is rejected when its list
                                            ' price or line value is not positive.
                                            If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) <= 0 Or CDbl(ValorFinal) <= 0 Then
                                                S_Adicionar = S_Adicionar + "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                            End If
                                        End If

                                        ' The row is saved when list price and line value are both
                                        ' positive, or when a positive table price was found. A
                                        ' row with VL_VENDA 0 and a table price of 8 is therefore
                                        ' saved at 8.
                                        If (CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 And CDbl(ValorFinal) > 0) Or CDbl(Str_Valor_Com_Desconto) > 0 Then
                                            'Define o CME de Saida a partir da Grade Tributaria de Faturamento
                                            S_Cod_Movimentacao = ""
                                            ' Commission starts from the seller's product and
                                            ' service rates found before the loop. Just below, the
                                            ' material's own NR_PERCENTUAL_COMISSAO replaces both
                                            ' rates when it is above zero.
                                            Pr_Comissao_Item = S_PR_Comissao_Produto
                                            Pr_Comissao_Servico = S_PR_Comissao_Servico

                                            ' S_Codigo takes the quote number from the calling
                                            ' form. Busca_Natureza supplies a first movement code
                                            ' and description, which the tax grid below can
                                            ' replace.
                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Orcamentos_Itens"
                                                    S_Codigo = frm_Orcamentos_Itens.ed_Orcamento.Text

                                                    Busca_Natureza(S_Cod_Movimentacao, S_Descricao, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Itens.ed_Cliente.Text)
                                                Case "frm_Orcamentos_Balcao"
                                                    S_Codigo = frm_Orcamentos_Balcao.lbl_Cod.Text

                                                    Busca_Natureza(S_Cod_Movimentacao, S_Descricao, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_Cliente.Text)
                                            End Select

                                            ' Tax flags and rate strings are cleared for each row
                                            ' so one row's grid values do not leak into the next.
                                            X_Get_Grade_Tributaria = False
                                            S_Al_Margem_Select = "0"
                                            S_Al_ICMS_Select = "0"
                                            S_Al_ICMS_SUBST_Select = "0"
                                            S_Al_COFINS_Select = "0"
                                            S_Al_PIS_Select = "0"
                                            If CDbl(dgv_Pesquisa.Rows(I).Cells("NR_PERCENTUAL_COMISSAO").Value) > 0 Then
                                                Pr_Comissao_Item = dgv_Pesquisa.Rows(I).Cells("NR_PERCENTUAL_COMISSAO").Value
                                                Pr_Comissao_Servico = dgv_Pesquisa.Rows(I).Cells("NR_PERCENTUAL_COMISSAO").Value
                                            End If

                                            ' Get_Grade_Tributaria is asked for the tax grid
                                            ' matching customer, material and customer state. Only
                                            ' the first row of its first table is read.
                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Orcamentos_Balcao"
                                                    ds_Itens_Venda = Get_Grade_Tributaria(Me, "", frm_Orcamentos_Balcao.txt_Cliente.Text, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, S_Uf_Cliente_Orcamento, False, 0, 0)
                                                Case "frm_Orcamentos_Itens"
                                                    ds_Itens_Venda = Get_Grade_Tributaria(Me, "", frm_Orcamentos.txt_Cliente.Text, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, S_Uf_Cliente_Orcamento, False, 0, 0)
                                            End Select

                                            ' When the grid returns a row, a numeric CD_CME_SAIDA
                                            ' replaces the movement code. Its ICMS reduction is
                                            ' used when positive, otherwise Validar_Reducao
                                            ' decides. Margin, ICMS and ICMS substitution rates
                                            ' are copied, and PIS and COFINS are copied only when
                                            ' above zero. Each CDbl here throws on a value that is
                                            ' not numeric text.
                                            If ds_Itens_Venda.Tables.Count > 0 Then
                                                If ds_Itens_Venda.Tables(0).Rows.Count > 0 Then

                                                    X_Get_Grade_Tributaria = True
                                                    If IsNumeric(ds_Itens_Venda.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                                                        S_Cod_Movimentacao = ds_Itens_Venda.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                                        S_Descricao = ds_Itens_Venda.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                                    End If

                                                    If CDbl(ds_Itens_Venda.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                                        S_Desconto = ds_Itens_Venda.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString

                                                    Else
                                                        S_Desconto = Validar_Reducao(Me, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, S_Desconto)
                                                    End If
                                                    S_Al_Margem_Select = ds_Itens_Venda.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                                    S_Al_ICMS_Select = ds_Itens_Venda.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                                    S_Al_ICMS_SUBST_Select = ds_Itens_Venda.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                                                    If CDbl(ds_Itens_Venda.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                                                        S_Al_PIS_Select = ds_Itens_Venda.Tables(0).Rows(0).Item("AL_PIS").ToString
                                                    End If

                                                    If CDbl(ds_Itens_Venda.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                                                        S_Al_COFINS_Select = ds_Itens_Venda.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                                    End If

                                                Else
                                                    ' With no grid row, Validar_Reducao alone supplies
                                                    ' the reduction. X_Get_Grade_Tributaria stays False,
                                                    ' which makes the save step fetch ICMS from
                                                    ' Get_Aliquota_ICMS instead.
                                                    S_Desconto = Validar_Reducao(Me, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, S_Desconto)
                                                End If

                                            Else
                                                S_Desconto = Validar_Reducao(Me, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, S_Desconto)
                                            End If

                                            ' A missing or non-numeric movement code becomes "0".
                                            ' The product is then listed under missing nature, but
                                            ' the row is still saved, with CD_CME set to 0.
                                            If Not IsNumeric(S_Cod_Movimentacao) Then
                                                S_Cod_Movimentacao = "0"
                                            End If

                                            If CDbl(S_Cod_Movimentacao) <= 0 Then
                                                S_Nao_Natureza = S_Nao_Natureza + "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                            End If

                                            ' The weight index converts the typed quantity to the
                                            ' stock quantity. With an index of 2.5, 4 units become
                                            ' 10. With an index of zero or less, the typed
                                            ' quantity is used as it is. The result is also passed
                                            ' to the later price lookup.
                                            Variaveis.Nr_Indice_Calculo_Peso_Produto = CDbl(dgv_Pesquisa.Rows(I).Cells("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)
                                            If CDbl(Variaveis.Nr_Indice_Calculo_Peso_Produto) > 0 Then
                                                Valor_Unidade_Estoque = CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) * CDbl(Variaveis.Nr_Indice_Calculo_Peso_Produto)
                                            Else
                                                Valor_Unidade_Estoque = CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value)
                                            End If

                                            'Carrega Valor Unitário Tabela Preço
                                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) And dgv_Pesquisa.Columns("VL_PROMOCAO").Visible = True Then
                                                ' Unit price order of precedence: a positive
                                                ' promotion price when that column is visible, then
                                                ' a positive VL_VENDA, then the table price found
                                                ' above. A positive VL_VENDA therefore replaces the
                                                ' earlier table price.
                                                If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) > 0 Then
                                                    Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value)
                                                ElseIf CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 Then
                                                    Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value)
                                                End If
                                            ElseIf CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 Then
                                                Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value)
                                            End If

                                            ' With X_Validar_Comissao_Tabela_Preco set,
                                            ' Get_Tabela_Preco is consulted again with the chosen
                                            ' price and the stock quantity, after the commission
                                            ' has been settled above.
                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Orcamentos_Itens"
                                                    If X_Validar_Comissao_Tabela_Preco = True Then
                                                        Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos.txt_Cliente.Text, frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_Carteira.Text, Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                                    End If
                                                Case "frm_Orcamentos_Balcao"
                                                    If X_Validar_Comissao_Tabela_Preco = True Then
                                                        Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_Cliente.Text, frm_Orcamentos_Balcao.txt_FrPagto.Text, frm_Orcamentos_Balcao.txt_Carteira.Text, Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                                    End If
                                            End Select

                                            st_Pesquisa.Text = "Aguarde... Iniciando Gravação."
                                            Application.DoEvents()

                                            With RsPesquisa
                                                ' State 1 is adStateOpen. The recordset is reopened
                                                ' for each row, filtered on this quote, so AddNew
                                                ' always works against the current quote's item set.
                                                If .State = 1 Then .Close()

                                                ' CLng forces a numeric filter, and a non-numeric
                                                ' quote code throws here before any record is added.
                                                S_SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & CLng(S_Codigo) & ")"
                                                .Open(S_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                                S_SQL = String.Empty

                                                ' CD_ITEM is asked of Busca_MaxItem for each row,
                                                ' after the previous row's Update has already been
                                                ' sent.
                                                .AddNew()
                                                .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario 'Nome de Usuário alterador p/ Versão

                                                .Fields("CD_ORCAMENTO").Value = S_Codigo
                                                .Fields("CD_ITEM").Value = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & S_Codigo)
                                                .Fields("CD_MATERIAL").Value = dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value
                                                ' X_Nome_Venda_Produto chooses the invoice
                                                ' description over the plain material description.
                                                If X_Nome_Venda_Produto = True Then
                                                    .Fields("DS_MATERIAL").Value = dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value
                                                Else
                                                    .Fields("DS_MATERIAL").Value = dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL").Value
                                                End If
                                                .Fields("DS_UNIDADE").Value = dgv_Pesquisa.Rows(I).Cells("DS_ABREVIATURA").Value
                                                ' NR_QUANTIDADE holds the stock quantity, and
                                                ' VL_TOTAL is price × typed quantity × index. With
                                                ' price 3, 4 units and index 2.5, the quantity is 10
                                                ' and the total is 30. Without an index, both use
                                                ' the typed quantity.
                                                .Fields("NR_QUANTIDADE").Value = CDbl(Valor_Unidade_Estoque)
                                                .Fields("VL_UNITARIO").Value = CDbl(Str_Valor_Com_Desconto)
                                                .Fields("PR_COMISSAO").Value = CDbl(Pr_Comissao_Item)
                                                ' X_PROMOCAO records the shared promotion flag,
                                                ' which is the same for every row of this call.
                                                .Fields("X_PROMOCAO").Value = X_Material_Promocao
                                                If CDbl(Variaveis.Nr_Indice_Calculo_Peso_Produto) > 0 Then
                                                    .Fields("VL_TOTAL").Value = CDbl(Str_Valor_Com_Desconto) * (CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) * CDbl(Variaveis.Nr_Indice_Calculo_Peso_Produto))
                                                Else
                                                    .Fields("VL_TOTAL").Value = CDbl(Str_Valor_Com_Desconto) * CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value)
                                                End If

                                                ' Always true on this path, because the movement
                                                ' code was forced to a numeric string above. Every
                                                ' saved quote item therefore gets the movement code
                                                ' and all tax fields.
                                                If IsNumeric(S_Cod_Movimentacao) Then
                                                    .Fields("CD_CME").Value = S_Cod_Movimentacao
                                                    .Fields("DS_CME").Value = S_Descricao

                                                    ' When no tax grid row was found, ICMS starts from
                                                    ' the row's AL_ICMS_DENTRO_UF. Get_Aliquota_ICMS
                                                    ' then receives that value together with the quote,
                                                    ' the movement code, the material and the customer.
                                                    If X_Get_Grade_Tributaria = False Then
                                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota ICMS."
                                                        Application.DoEvents()

                                                        S_Al_ICMS_Select = CDbl(dgv_Pesquisa.Rows(I).Cells("AL_ICMS_DENTRO_UF").Value)

                                                        Select Case frm_Chamou_Pesquisa
                                                            Case "frm_Orcamentos_Itens"
                                                                Get_Aliquota_ICMS(S_Codigo, S_Cod_Movimentacao, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Itens.ed_Cliente.Text, S_Al_ICMS_Select)
                                                            Case "frm_Orcamentos_Balcao"
                                                                Get_Aliquota_ICMS(S_Codigo, S_Cod_Movimentacao, dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_Cliente.Text, S_Al_ICMS_Select)
                                                        End Select
                                                    End If

                                                    ' Only the ICMS rate has this guard. The other rates
                                                    ' are either the "0" reset value or text read from
                                                    ' the grid.
                                                    If Not IsNumeric(S_Al_ICMS_Select) Then
                                                        S_Al_ICMS_Select = "0"
                                                    End If

                                                    .Fields("AL_ICMS").Value = CDbl(S_Al_ICMS_Select)
                                                    .Fields("AL_ICMS_SUBST").Value = CDbl(S_Al_ICMS_SUBST_Select)
                                                    .Fields("AL_MARGEM_SUBST").Value = CDbl(S_Al_Margem_Select)

                                                    .Fields("PR_REDUCAO").Value = CDbl(S_Desconto)

                                                    .Fields("AL_IPI").Value = CDbl(dgv_Pesquisa.Rows(I).Cells("AL_IPI").Value)
                                                    .Fields("AL_PIS").Value = CDbl(S_Al_PIS_Select)
                                                    .Fields("AL_COFINS").Value = CDbl(S_Al_COFINS_Select)
                                                End If

                                                ' The note is written only when the cell is not
                                                ' DBNull and is not blank after Trim.
                                                If IsDBNull(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) = False Then
                                                    If Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) <> "" Then
                                                        .Fields("DS_OBS").Value = Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value)
                                                    End If
                                                End If

                                                ' The warehouse column is set only when
                                                ' Usa_Controle_por_Almoxarifado is 1. A non-numeric
                                                ' default warehouse stores DBNull.
                                                If Usa_Controle_por_Almoxarifado = 1 Then
                                                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                                                        .Fields("CD_ALMOXARIFADO").Value = Cod_Almoxarifado_Padrao
                                                    Else
                                                        .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                                                    End If
                                                End If

                                                ' The item discount is VL_TOTAL × percentage / 100,
                                                ' read back from the field just assigned. A total of
                                                ' 30 at 10% gives 3. VL_TOTAL itself is not reduced.
                                                If IsNumeric(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) Then
                                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) > 0 Then

                                                        S_Valor_Desconto = (.Fields("VL_TOTAL").Value * (CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) / 100))

                                                        .Fields("VL_DESCONTO").Value = CDbl(S_Valor_Desconto)
                                                        .Fields("PR_DESCONTO").Value = CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value)
                                                    End If
                                                End If

                                                ' The timestamp comes from Busca_DataHora_Servidor
                                                ' rather than the local clock.
                                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                                ' Called before Update with the quote and the new
                                                ' item number, while the record is still pending.
                                                Call Atualiza_Registro_D4(S_Codigo, .Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 1)

                                                ' Update writes the row. A failure here goes to the
                                                ' Catch block, which cancels only this pending
                                                ' record; items saved for earlier rows stay in the
                                                ' table.
                                                .Update()

                                                ' Collects the codes of saved materials, each
                                                ' followed by a comma, for example "15,27,".
                                                Cod_Item_Ocultar = Cod_Item_Ocultar & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ","

                                                ' Adding an item clears any header discount on the
                                                ' quote. The TBL_ORCAMENTOS discount is zeroed,
                                                ' GravarMD5 is run for that header, and the calling
                                                ' form's discount fields are reset. This repeats for
                                                ' each item, but acts only while those fields are
                                                ' still above zero.
                                                Select Case frm_Chamou_Pesquisa
                                                    Case "frm_Orcamentos_Itens"
                                                        If CDbl(frm_Orcamentos.txt_VlDesconto.Text) > 0 Or CDbl(frm_Orcamentos.txt_PrDesconto.Text) > 0 Then
                                                            CnBanco.Execute("UPDATE TBL_ORCAMENTOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORCAMENTO = " & S_Codigo)
                                                            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", S_Codigo), "TBL_ORCAMENTOS", "")

                                                            frm_Orcamentos.txt_VlDesconto.Text = "0,00"
                                                            frm_Orcamentos.txt_PrDesconto.Text = "0,00"
                                                        End If
                                                    Case "frm_Orcamentos_Balcao"
                                                        If CDbl(frm_Orcamentos_Balcao.txt_VlDesconto.Text) > 0 Or CDbl(frm_Orcamentos_Balcao.txt_PrDesconto.Text) > 0 Then
                                                            CnBanco.Execute("UPDATE TBL_ORCAMENTOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORCAMENTO = " & S_Codigo)
                                                            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", S_Codigo), "TBL_ORCAMENTOS", "")

                                                            frm_Orcamentos_Balcao.txt_VlDesconto.Text = "0,00"
                                                            frm_Orcamentos_Balcao.txt_PrDesconto.Text = "0,00"
                                                        End If
                                                End Select
                                            End With
                                        End If
                                    Else
                                        ' Reached when the rounded quantity is no longer positive,
                                        ' so the product is reported under invalid quantity.
                                        S_NaoAdicionar = S_NaoAdicionar + "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                    End If
                                End If
                            End If
                        Next I

                    ' Requisitions use a shorter path with no tax grid, movement code or
                    ' commission. A row needs a positive quantity and a positive VL_VENDA;
                    ' otherwise it is listed under invalid price.
                    Case "frm_Requisicao_Itens", "frm_Requisicao_Simplificada"
                        For I As Long = 0 To dgv_Pesquisa.RowCount - 1
                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) Then
                                If CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) > 0 Then
                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) <= 0 Then
                                        S_Adicionar = S_Adicionar + "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                    End If

                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 Then
                                        Select Case frm_Chamou_Pesquisa
                                            Case "frm_Requisicao_Itens"
                                                S_Codigo = frm_Requisicao_Itens.ed_Requisicao.Text
                                            Case "frm_Requisicao_Simplificada"
                                                S_Codigo = frm_Requisicao_Simplificada.lbl_Cod.Text
                                        End Select

                                        ' Price order for requisitions: VL_VENDA, then the branch
                                        ' table from Get_Tabela_Preco_Filial for the issue date,
                                        ' then Get_Tabela_Preco with "-1" for payment and
                                        ' portfolio when commission validation is on. A visible,
                                        ' positive promotion price wins last.
                                        Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value)
                                        ' No weight index is applied here. Quantity and total both
                                        ' use the typed quantity, for example 4 × 3 = 12.
                                        Valor_Unidade_Estoque = CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value)

                                        Select Case frm_Chamou_Pesquisa
                                            Case "frm_Requisicao_Itens"
                                                Str_Valor_Com_Desconto = Get_Tabela_Preco_Filial(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, Str_Valor_Com_Desconto, "", "", frm_Requisicao.txt_DtEmissao.Text, "")
                                            Case "frm_Requisicao_Simplificada"
                                                Str_Valor_Com_Desconto = Get_Tabela_Preco_Filial(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, Str_Valor_Com_Desconto, "", "", frm_Requisicao_Simplificada.txt_DtEmissao.Text, "")
                                        End Select

                                        If X_Validar_Comissao_Tabela_Preco = True Then
                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Requisicao_Itens"
                                                    Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Requisicao.txt_Cliente.Text, "-1", "-1", Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                                Case "frm_Requisicao_Simplificada"
                                                    Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Requisicao_Simplificada.txt_Cliente.Text, "-1", "-1", Str_Valor_Com_Desconto, Pr_Desconto, S_Valor_Desconto, Valor_Unidade_Estoque, Pr_Comissao_Item)
                                            End Select
                                        End If

                                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) And dgv_Pesquisa.Columns("VL_PROMOCAO").Visible = True Then
                                            If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) > 0 Then
                                                Str_Valor_Com_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value)
                                            End If
                                        End If

                                        st_Pesquisa.Text = "Aguarde... Iniciando Gravação."
                                        Application.DoEvents()

                                        With RsPesquisa
                                            If .State = 1 Then .Close()

                                            ' As for quotes, the recordset is reopened on this
                                            ' requisition's items for each row, and CLng throws on
                                            ' a non-numeric code.
                                            S_SQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & CLng(S_Codigo) & ")"
                                            .Open(S_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                            S_SQL = String.Empty

                                            .AddNew()
                                            .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                            .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario 'Nome de Usuário alterador p/ Versão

                                            .Fields("CD_REQUISICAO").Value = S_Codigo
                                            ' CD_ITEM is asked of Busca_MaxItem for this
                                            ' requisition after the previous row's Update.
                                            .Fields("CD_ITEM").Value = Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & S_Codigo)
                                            .Fields("CD_MATERIAL").Value = dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value
                                            .Fields("DS_MATERIAL").Value = dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value
                                            .Fields("DS_UNIDADE").Value = dgv_Pesquisa.Rows(I).Cells("DS_ABREVIATURA").Value
                                            .Fields("NR_QUANTIDADE").Value = CDbl(Valor_Unidade_Estoque)
                                            .Fields("VL_UNITARIO").Value = CDbl(Str_Valor_Com_Desconto)
                                            .Fields("VL_TOTAL").Value = CDbl(Str_Valor_Com_Desconto) * CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value)

                                            If IsDBNull(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) = False Then
                                                If Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) <> "" Then
                                                    .Fields("DS_OBS").Value = Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value)
                                                End If
                                            End If

                                            If Usa_Controle_por_Almoxarifado = 1 Then
                                                If IsNumeric(Cod_Almoxarifado_Padrao) Then
                                                    .Fields("CD_ALMOXARIFADO").Value = Cod_Almoxarifado_Padrao
                                                Else
                                                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                                                End If
                                            End If

                                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) Then
                                                If CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) > 0 Then

                                                    ' Same discount rule as for quotes: VL_DESCONTO is
                                                    ' the percentage of VL_TOTAL, and the total is left
                                                    ' unchanged.
                                                    S_Valor_Desconto = (.Fields("VL_TOTAL").Value * (CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) / 100))

                                                    .Fields("VL_DESCONTO").Value = CDbl(S_Valor_Desconto)
                                                    .Fields("PR_DESCONTO").Value = CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value)
                                                End If
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                            ' Unlike the quote path, no Atualiza_Registro_D4 call
                                            ' and no header discount reset follow this Update.
                                            .Update()

                                            ' Saved requisition materials go into the same shared
                                            ' Cod_Item_Ocultar list.
                                            Cod_Item_Ocultar = Cod_Item_Ocultar & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ","

                                        End With
                                    End If
                                End If
                            End If
                        Next I
                End Select

                ' Closes the recordset left open by the last saved row of either branch.
                If .State = 1 Then .Close()
            End With
            RsPesquisa = Nothing

            ' Each list is shown in its own message only when it is not empty, naming every
            ' rejected product by its nine-digit code and invoice description.
            If Trim(S_Adicionar) <> "" Then
                MsgBox("ALGUNS ITENS NÃO FORAM IMPORTADOS!" & vbCrLf & "VALOR DE VENDA INVÁLIDO" & vbCrLf & vbCrLf & S_Adicionar, vbExclamation, My.Application.Info.Title)
            End If

            If Trim(S_NaoAdicionar) <> "" Then
                MsgBox("ALGUNS ITENS NÃO FORAM IMPORTADOS!" & vbCrLf & "QUANTIDADE INVÁLIDA!" & vbCrLf & vbCrLf & S_NaoAdicionar, vbExclamation, My.Application.Info.Title)
            End If

            If Trim(S_Nao_Natureza) <> "" Then
                MsgBox("ALGUNS ITENS SEM NATUREZA DE ESTOQUE!" & vbCrLf & vbCrLf & S_Nao_Natureza, vbExclamation, My.Application.Info.Title)
            End If

            ' When the search was not started from a typed name, a Tab keystroke is sent to the
            ' active window to move the focus on.
            If X_Pesquisa_Nome_Digitado = False Then
                SendKeys.Send("{TAB}")
            End If

            ' Closing and resetting happen after the messages, so the user sees the rejected items
            ' before the form goes away.
            If X_Fechar Then
                Me.Close()
            Else
                Call Ds_Pesquisa.Clear()
                Ds_Pesquisa = Nothing
                Ds_Pesquisa = New DataSet
            End If

            ' S_Codigo is filled only when some row reached the save step. GravarMD5 then runs
            ' once over the quote's item rows after all inserts. Requisitions get no such call.
            If Trim(S_Codigo) <> "" Then
                Select Case frm_Chamou_Pesquisa
                    Case "frm_Orcamentos_Balcao", "frm_Orcamentos_Itens"
                        Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", S_Codigo), "TBL_ORCAMENTOS_ITENS", "")
                End Select
            End If

        Catch ex As Exception
            ' On any error the loading state is ended and a positioned pending record is
            ' cancelled. The recordset is closed and the message goes to Trata_Erros with the
            ' method name. Rows already saved stay, and the messages, closing and GravarMD5 steps
            ' are skipped.
            Call Loading_Fim(False)

            If RsPesquisa IsNot Nothing AndAlso RsPesquisa.State = 1 AndAlso Not RsPesquisa.BOF AndAlso Not RsPesquisa.EOF Then RsPesquisa.CancelUpdate()
            Fechar_Recordset(RsPesquisa)

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
