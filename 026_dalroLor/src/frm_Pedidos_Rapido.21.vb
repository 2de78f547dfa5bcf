' Loads one saved line of a quick order into the item fields of this form and refreshes the values
' derived from it. Localizar_Itens takes the item number from Codigo_Pesquisado and the order
' number from lbl_Cod. The product code in txt_Produto decides whether the line is read from the
' services view or the materials view. Each non-null column is copied into its control, and the
' stock, margin and formatting routines then run on the loaded values. At the end the routine
' stores a snapshot of the screen in the current-items and previous-items arrays, so both start
' equal.
Imports System.Management
Imports System.Net.Http.Headers
Imports ADODB
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preconditions: Codigo_Pesquisado holds the item number, lbl_Cod holds the order number, and
    ''' txt_Produto still shows the product that was there before the load, because that product
    ''' picks the branch. The routine uses up Codigo_Pesquisado by resetting it after the query. It
    ''' reports the item through the form's controls and through fields such as
    ''' Cod_Tabela_Preco_Validar and X_Unidade_Inteira, not through a return value.
    ''' </summary>
    Private Sub Localizar_Itens()
        Try
            ' The comparison uses = rather than Is, so VB compares against the default value of
            ' Codigo_Pesquisado's type. Depending on that type, a zero or an empty value also
            ' exits here, before the status bar or loading indicator change.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            Dim WSQL As String

            ' Val gives 0 for non-numeric text and reads leading digits otherwise ("12x" becomes
            ' 12), so the check always gets a number. A True result on X_SERVICO for that material
            ' selects the services view, and anything else falls through to the materials view.
            ' The code is read before it is overwritten by the loaded row.
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & Val(txt_Produto.Text), "", "") = True Then
                With TbPedidosItens
                    ' ADO raises an error when Open is called on a recordset that is already open
                    ' (State 1 is adStateOpen), so an earlier query's recordset is closed first.
                    If .State = 1 Then .Close()
                    ' Both values go into the SQL text unquoted, so they must be numeric text. For
                    ' example, order 150 and item 3 give "...WHERE (CD_PEDIDO = 150) AND (CD_ITEM
                    ' = 3)".
                    WSQL = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")" &
                   " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                    ' Cursor type 2 is adOpenDynamic and lock type 2 is adLockPessimistic. The
                    ' connection argument is omitted, so the recordset relies on an
                    ' ActiveConnection set elsewhere.
                    .Open(WSQL, , 2, 2)

                    ' Clearing the searched code makes a later call without a new search stop at
                    ' the guard at the top.
                    Codigo_Pesquisado = Nothing
                    WSQL = String.Empty

                    ' Each field read assumes the query returned a row; on an empty result ADO
                    ' raises an error that the Catch passes to Trata_Erros. The IsNumeric guard
                    ' skips NULLs, which leaves the control's previous text in place rather than
                    ' blanking it.
                    If IsNumeric(.Fields("CD_ID").Value) Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If

                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If

                    If IsNumeric(.Fields("CD_SERVICO").Value) Then
                        txt_Produto.Text = .Fields("CD_SERVICO").Value
                    End If

                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                        txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                    End If

                    If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL").Value) Then
                        ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                    End If

                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If
                    If IsNumeric(.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                        ' This value goes into a form field instead of a control, presumably for
                        ' later price-table checks elsewhere in the form.
                        Cod_Tabela_Preco_Validar = .Fields("CD_TABELA_PRECO_ENTIDADE").Value
                    End If
                    ' Dates are guarded with IsDate, so a NULL date leaves the label unchanged.
                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsNumeric(.Fields("VL_UNITARIO_MOEDA").Value) Then
                        txt_VlUnitario_Moeda.Text = .Fields("VL_UNITARIO_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL_MOEDA").Value) Then
                        ed_VlTotal_Moeda.Text = .Fields("VL_TOTAL_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("CD_CME").Value) Then
                        txt_CME.Text = .Fields("CD_CME").Value
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' Text columns are guarded with IsDBNull instead of IsNumeric, because any
                    ' non-null text is valid for these labels.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If
                    If Not IsDBNull(.Fields("DS_SERVICO").Value) Then
                        lbl_Produto.Text = .Fields("DS_SERVICO").Value
                    End If
                    If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then
                        lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                    End If

                    ' Both routines run while the services row is still open, after every field
                    ' has been copied.
                    Formata_Campos()
                    ObterTextoValorUnitarioSt()

                End With
            Else
                With TbPedidosItens
                    If .State = 1 Then .Close()
                    WSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")" &
                   " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                    .Open(WSQL, , 2, 2)

                    Codigo_Pesquisado = Nothing
                    WSQL = String.Empty


                    ' X_Unidade_Inteira is computed from the material before the fields are
                    ' copied, so later formatting of quantities can rely on it.
                    If IsNumeric(TbPedidosItens.Fields("CD_MATERIAL").Value) Then
                        X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(TbPedidosItens.Fields("CD_MATERIAL").Value)
                    End If

                    If IsNumeric(.Fields("CD_ID").Value) Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If

                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If

                    If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    End If

                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                        txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                    End If

                    ' Only the materials view carries the substitution unit value; the services
                    ' branch never sets this box.
                    If IsNumeric(.Fields("VL_UNITARIO_ST").Value) Then
                        txt_ValorUnitarioSt.Text = .Fields("VL_UNITARIO_ST").Value
                    End If

                    If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL").Value) Then
                        ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                    End If

                    If IsNumeric(.Fields("VL_UNITARIO_MOEDA").Value) Then
                        txt_VlUnitario_Moeda.Text = .Fields("VL_UNITARIO_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("VL_TOTAL_MOEDA").Value) Then
                        ed_VlTotal_Moeda.Text = .Fields("VL_TOTAL_MOEDA").Value
                    End If

                    If IsNumeric(.Fields("CD_TIPO_EMBALAGEM").Value) Then
                        txt_Tipo_Embalagem.Text = .Fields("CD_TIPO_EMBALAGEM").Value
                    End If

                    If IsNumeric(.Fields("NR_PESO").Value) Then
                        txt_Peso_Bruto.Text = .Fields("NR_PESO").Value
                    End If

                    If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then
                        txt_Peso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                    End If

                    If IsNumeric(.Fields("PR_COMISSAO").Value) Then
                        txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                    End If

                    If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                        txt_VlDesconto_Produto.Text = .Fields("VL_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                        txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("PR_REDUCAO").Value) Then
                        txt_PrReducao.Text = .Fields("PR_REDUCAO").Value
                    End If

                    If IsNumeric(.Fields("AL_ICMS").Value) Then
                        txt_Aliquota_ICMS.Text = .Fields("AL_ICMS").Value
                    End If

                    If IsNumeric(.Fields("AL_ICMS_SUBST").Value) Then
                        ed_AliquotaICMS_ST.Text = .Fields("AL_ICMS_SUBST").Value
                    End If

                    If IsNumeric(.Fields("AL_MARGEM_SUBST").Value) Then
                        ed_PrMargem_ST.Text = .Fields("AL_MARGEM_SUBST").Value
                    End If

                    If IsNumeric(.Fields("PR_REDUCAO_ST").Value) Then
                        txt_PrReducaoST.Text = .Fields("PR_REDUCAO_ST").Value
                    End If

                    If IsNumeric(.Fields("AL_IPI").Value) Then
                        txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    End If

                    If IsNumeric(.Fields("CD_CME").Value) Then
                        txt_CME.Text = .Fields("CD_CME").Value
                    End If

                    If IsNumeric(.Fields("CD_LOTE").Value) Then
                        txt_Lote.Text = .Fields("CD_LOTE").Value
                    End If

                    If IsNumeric(.Fields("CD_ENTIDADE_VENDA_ORDEM").Value) Then
                        txt_Entidade_Venda_Ordem.Text = .Fields("CD_ENTIDADE_VENDA_ORDEM").Value
                    End If

                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If
                    If IsNumeric(.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then
                        Cod_Tabela_Preco_Validar = .Fields("CD_TABELA_PRECO_ENTIDADE").Value
                    End If

                    If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                        txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_OBS_Produto.Text = .Fields("DS_OBS").Value
                    End If

                    ' Unlike most fields, a missing delivery date actively clears the box, so an
                    ' earlier item's date cannot remain.
                    If IsDate(.Fields("DT_ENTREGA").Value) Then
                        txt_DtEntrega_Produto.Text = .Fields("DT_ENTREGA").Value
                    Else
                        txt_DtEntrega_Produto.Text = ""
                    End If


                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    ' The reason box and its caption are shown only when a reason is stored, and
                    ' hidden and emptied otherwise.
                    If Not IsDBNull(.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                        txt_Motivo_VlUnitario.Text = .Fields("DS_MOTIVO_VL_UNITARIO").Value
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                    Else
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then
                        lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_TIPO_EMBALAGEM").Value) Then
                        lbl_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOTE").Value) Then
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_CME").Value) Then
                        lbl_CME.Text = .Fields("DS_CME").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ENTIDADE_VENDA_ORDEM").Value) Then
                        lbl_Entidade_Venda_Ordem.Text = .Fields("DS_ENTIDADE_VENDA_ORDEM").Value
                    End If

                    If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    End If

                    ' A NULL in VL_VENDA_DOIS, VL_CUSTO_GERENCIAL or VL_MINIMO_VENDA shows an empty
                    ' value after its caption.
                    lbl_VlGerencial.Text = "Vl. Venda Dois: " & If(IsNumeric(.Fields("VL_VENDA_DOIS").Value), Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000"), "")
                    ' Each value uses its own format mask. Sale value two shows seven decimals,
                    ' while management cost and minimum sale show five.
                    lbl_VlGerencial.Text += "  Vl. Custo Gerencial: " & If(IsNumeric(.Fields("VL_CUSTO_GERENCIAL").Value), Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,#####0.00000"), "")
                    lbl_VlGerencial.Text += "  Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                    If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                        txt_VlDesconto_Produto.Text = .Fields("VL_DESCONTO").Value
                    End If

                    If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                        txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value
                    End If


                    ' The first stock query passes an empty warehouse, so the line reports
                    ' filial-wide stock. For example, NR_ESTOQUE 100 and NR_QUANTIDADE_PEDIDOS 30
                    ' give a permitted stock of 70 with seven decimals. If no row comes back,
                    ' lbl_Estoque keeps its earlier text. A non-numeric value in either column
                    ' makes CDbl throw into the Catch.
                    If exibirTextoEstoque = True Then
                        Dim resultado As New DataSet
                        resultado = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                        If resultado.Tables.Count > 0 Then
                            If resultado.Tables(0).Rows.Count > 0 Then
                                lbl_Estoque.Text = "Estoque Disponível: " & resultado.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString() & "   Pedidos Pendentes: " & resultado.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString() & "  Estoque Permitido: " & Format((CDbl(resultado.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString()) - CDbl(resultado.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString())), "#,#######0.0000000")
                            End If
                        End If
                    End If

                    ' This query is filtered by the warehouse just loaded into txt_Almoxarifado,
                    ' and the result is appended with +=. When the first block did not run, the
                    ' warehouse figure is added to whatever lbl_Estoque already held.
                    If X_Exibe_Estoque_Almoxarifado_Pedido_Rapido = True Then
                        Dim resultado As New DataSet
                        resultado = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text)

                        If resultado.Tables.Count > 0 Then
                            If resultado.Tables(0).Rows.Count > 0 Then
                                lbl_Estoque.Text += "   Estoque Disponível no Almoxarifado: " & resultado.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString()
                            End If
                        End If
                    End If


                    ' The materials branch repeats the formatting and substitution-text step after
                    ' the stock labels are filled.
                    Formata_Campos()
                    ObterTextoValorUnitarioSt()

                End With
            End If

            ' Loading_Fim closes the indicator opened by Loading_Inicia, with the same False
            ' argument.
            Loading_Fim(False)

            ' The margin index is recomputed only after both branches have filled the price fields
            ' it depends on.
            Get_Indice_Margem_Lucro()

            ' The focus call is skipped for a disabled product box, and ActiveControl below then
            ' reflects whichever control already has focus.
            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            If Me.ActiveControl IsNot Nothing Then
                ' txt_DescCampo records the starting text of the focused control for the form's
                ' other handlers.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Validation marks left by the previous item are removed so they do not appear against
            ' the newly loaded values.
            frm_Principal.ErrorProvider.Clear()

            ' The last formatting pass runs just before the snapshot, so the stored screen data
            ' matches what is displayed.
            Formata_Campos()

            '''''''' As linhas abaixo são referentes a VERIFICAÇAO PARA FECHAR E PERGUNTA SE DESEJA SAIR E GRAVAR
            ReDim Vetor_Dados_Atual_Itens(0)
            ' The ReDim calls are overwritten at once by the assignments below. The current array
            ' is filled from the screen, and the previous array is set from it, so both hold the
            ' same loaded state.
            ReDim Vetor_Dados_Anterior_Itens(0)
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens
            ' The "Pronto." status is set only on a successful load; an exception jumps past this
            ' line to the Catch.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The method name is appended to the message so Trata_Erros can report where the
            ' failure happened.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
