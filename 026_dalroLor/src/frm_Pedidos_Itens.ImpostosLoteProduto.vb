' Fills an order item's tax fields from the tax grid, prepares its lot fields, opens the material
' search, and loads a material by code for imported items. When the grid returns no row,
' Get_Impostos falls back to the separate nature lookup and the ICMS rate.
' DefinirCodigoLoteValidacaoProduto hands the proposed lot to txt_Lote_Validating, so the proposal
' is checked as if the user had typed it.
Imports System.ComponentModel

''' <summary>
''' The tax lookup, the lot proposal and the product search of an order item, as the item exchange
''' (frm_Pedidos_Troca_Item) and the counter order (frm_Pedidos_Balcao) do them on the same fields.
''' </summary>
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Buscou_CME = True keeps the stock nature the user already chose; only the rates are
    ''' refreshed.
    ''' </summary>
    Private Sub Get_Impostos(Optional X_Buscou_CME As Boolean = False)
        Try

            If IsNumeric(Me.txt_Produto.Text) = False Then Exit Sub
            ' PIS and COFINS start from 0 so that a product whose grid rates are zero or absent
            ' does not keep the previous product's rates.
            Al_PIS = 0
            Al_COFINS = 0


            Ds_Grade_Tributaria = Funcoes.Get_Grade_Tributaria(Me, "", Me.ed_Cliente.Text, Me.txt_Produto.Text, Ds_UF_Entidade, False, 0, 0)
            If Ds_Grade_Tributaria.Tables.Count > 0 Then
                If Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                    If X_Buscou_CME = False Then
                        If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) = True Then
                            Me.txt_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                            Me.lbl_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                        End If
                    End If
                    ' A positive ICMS reduction in the grid wins. Otherwise Validar_Reducao
                    ' decides from the product and the reduction currently in the field.
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        Me.txt_PrReducao.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        Me.txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, Me.txt_Produto.Text, Me.txt_PrReducao.Text)
                    End If
                    Me.txt_PrReducaoST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString
                    Me.ed_PrMargem_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    Me.txt_Aliquota_ICMS.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS").ToString
                    Me.ed_AliquotaICMS_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then Al_PIS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then Al_COFINS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString
                Else
                    ' The nature is looked up automatically only when the field is disabled,
                    ' because then the user cannot type it. After that, the ICMS rate is looked up
                    ' in either case.
                    If X_Buscou_CME = False Then
                        If Me.txt_CME.Enabled = False Then
                            Busca_Natureza()
                        End If
                    End If
                    Get_Aliquota_ICMS()
                End If
            Else
                If X_Buscou_CME = False Then
                    If Me.txt_CME.Enabled = False Then
                        Busca_Natureza()
                    End If
                End If
                Get_Aliquota_ICMS()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the lot fields for a product with lot control and proposes its lot for this order,
    ''' checked at once; other products get the lot fields disabled.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)

        Dim codigoPedido As Integer
        ' When the order field is not a number, as on an order not yet saved, TryParse leaves
        ' codigoPedido at 0.
        Integer.TryParse(ed_Pedido.Text, codigoPedido)

        ' The product code used for the lot is resolved from the typed text through
        ' VerificarCodigoBarras rather than read directly.
        Dim codProduto As Integer = VerificarCodigoBarras(txt_Produto.Text)

        If _loteServico.UsaControleLote(codProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True

            Dim codLote As Integer = _loteServico.ObterIndicacaoCodigoLote(codProduto, codigoPedido, Nothing, False)
            ' A proposal of 0 or less leaves the lot empty, for the user to fill.
            txt_Lote.Text = If(codLote > 0, codLote, "")

            ' Calling the validation directly checks the proposed lot and updates its error icon
            ' at once, without waiting for the field to lose focus.
            txt_Lote_Validating(sender, New CancelEventArgs)
        Else
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False

            ' Clearing the error keeps a disabled lot field from showing a stale error icon from
            ' the previous product.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>Opens the material search; the chosen material comes back into txt_Produto.</summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome records this form as the caller before the search opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The material of an item imported from a file, by its code only: unlike the typed item, it is
    ''' not limited to active, non-service materials of this branch.
    ''' </summary>
    Private Function ObterDadosProdutoImportado(ByVal codigoProduto As String) As ADODB.Recordset
        ' The code passes through Val, so leading digits are kept and anything else counts as 0.
        ' "12abc" searches material 12, and "abc" searches material 0.
        Dim Produto As ADODB.Recordset = Executar_Consulta("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO, CD_IDENTIFICACAO, X_AGROTOXICO, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, AL_IPI, VL_VENDA, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, CD_TIPO_ITEM, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL " &
                                                            "FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Val(codigoProduto)))
        ' The empty recordset is closed before the exception is thrown. When a material is found,
        ' the caller receives the open recordset and must close it.
        If Produto.EOF Then
            Produto.Close()
            Throw New Mivorio.Empresarial.Entities.Excecoes.ProdutoNaoRetornadoException("Nenhum Produto Encontrado.")
        End If
        Return Produto
    End Function


End Class
