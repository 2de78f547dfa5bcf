' Loads one saved order line into the item-editing controls, and resets those controls for a new
' line. Localizar_Itens takes the line number from Codigo_Pesquisado and the order code from
' lbl_Cod. It opens the shared recordset TbOrcamentosItens on either the item view or the service
' view, copies its columns into the controls and snapshots the screen into the current and
' previous data vectors. Novo_Itens calls Formata_Campos and Controla_Botoes_Itens(1), then writes
' back the packaging type it read beforehand. Both methods report progress in the main form's
' status bar and send any exception, with the method name, to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports AutoMapper
Imports nMivorio.Bibliotecas
Imports nMivorio.Negocios
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.ViaCep.Net
Imports Mivorio.Empresarial.Integracao.Receita
Imports Mivorio.Empresarial.IntegracaoJurosJa
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil


Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Funcoes"

    ''' <summary>
    ''' Needs Codigo_Pesquisado set to a line number beforehand. A value of zero returns at once,
    ''' leaving the controls and the recordset untouched.
    ''' </summary>
    Private Sub Localizar_Itens()

        Try

            Dim sSql As String

            If Codigo_Pesquisado = 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The branch depends on the product code in txt_Produto at the time of the call, not
            ' on the line being loaded. Busca_Campo_Tabela reads X_SERVICO for that material, and
            ' a false result selects the item branch. Val turns non-numeric text into 0.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & Val(txt_Produto.Text), "", "")) Then
                ' Verifica o status do recordset Anterior.
                If TbOrcamentosItens.State = 1 Then TbOrcamentosItens.Close()
                ' Val(lbl_Cod.Text) keeps the order code numeric in the concatenated query, so a
                ' blank or non-numeric label becomes order 0.
                sSql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Val(lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                ' The recordset is reopened for each lookup and stays open when the method ends,
                ' holding the loaded row.
                TbOrcamentosItens.Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                ' Zeroing the requested line means a repeated call without a new value exits at
                ' the guard.
                Codigo_Pesquisado = 0

                sSql = String.Empty

                ' X_Unidade_Inteira is updated only when the material code is numeric. Otherwise
                ' it keeps the value from the previous product.
                If IsNumeric(TbOrcamentosItens.Fields("CD_MATERIAL").Value) Then
                    X_Unidade_Inteira = Get_Unidade_Inteira(TbOrcamentosItens.Fields("CD_MATERIAL").Value)
                End If

                ' Each control is written only when its column passes IsNumeric or IsDate. A NULL
                ' or non-numeric column leaves the control's earlier text in place, because
                ' Formata_Campos runs only after these assignments.
                If IsNumeric(TbOrcamentosItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbOrcamentosItens.Fields("CD_ID").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbOrcamentosItens.Fields("CD_ITEM").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = TbOrcamentosItens.Fields("CD_MATERIAL").Value
                If IsNumeric(TbOrcamentosItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbOrcamentosItens.Fields("NR_QUANTIDADE").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_ST").Value) Then txt_ValorUnitarioSt.Text = TbOrcamentosItens.Fields("VL_UNITARIO_ST").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbOrcamentosItens.Fields("VL_UNITARIO").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = TbOrcamentosItens.Fields("VL_TOTAL").Value
                If IsNumeric(TbOrcamentosItens.Fields("PR_REDUCAO").Value) Then txt_PrReducao.Text = TbOrcamentosItens.Fields("PR_REDUCAO").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_TIPO_EMBALAGEM").Value) Then txt_Tipo_Embalagem.Text = TbOrcamentosItens.Fields("CD_TIPO_EMBALAGEM").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then Cod_Tabela_Preco_Validar = TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_LOTE").Value) Then txt_Lote.Text = TbOrcamentosItens.Fields("CD_LOTE").Value
                ' DBNull.Value.ToString() returns an empty string, so a NULL lot description
                ' clears the label rather than raising an error.
                lbl_Lote.Text = TbOrcamentosItens.Fields("DS_LOTE").Value?.ToString()
                If IsNumeric(TbOrcamentosItens.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = TbOrcamentosItens.Fields("CD_ALMOXARIFADO").Value
                lbl_Almoxarifado.Text = TbOrcamentosItens.Fields("DS_ALMOXARIFADO").Value?.ToString()
                If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value) Then txt_VlUnitario_Moeda.Text = TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value) Then ed_VlTotal_Moeda.Text = TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_DESCONTO").Value) Then txt_VlDescontoItem.Text = TbOrcamentosItens.Fields("VL_DESCONTO").Value
                If IsNumeric(TbOrcamentosItens.Fields("PR_DESCONTO").Value) Then txt_PrDescontoItem.Text = TbOrcamentosItens.Fields("PR_DESCONTO").Value
                If IsDate(TbOrcamentosItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbOrcamentosItens.Fields("DT_CADASTRO").Value
                If IsDate(TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value

                ' The reason text and its caption are shown or hidden together, and only when a
                ' reason is stored for the unit price.
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                    txt_Motivo_VlUnitario.Text = CStr(TbOrcamentosItens.Fields("DS_MOTIVO_VL_UNITARIO").Value)
                    txt_Motivo_VlUnitario.Visible = True
                    lab_Motivo_VlUnitario.Visible = True

                Else
                    txt_Motivo_VlUnitario.Text = ""
                    txt_Motivo_VlUnitario.Visible = False
                    lab_Motivo_VlUnitario.Visible = False
                End If
                ''  =====================================================================================================
                ''  Atualiza Relacionamento com usuários
                ''  =====================================================================================================
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbOrcamentosItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbOrcamentosItens.Fields("DS_LOGINAT").Value

                ' ''  =====================================================================================================
                ' ''  Atualiza Relacionamento com unidades
                ' ''  =====================================================================================================
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbOrcamentosItens.Fields("DS_UNIDADE").Value
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_TIPO_EMBALAGEM").Value) Then lbl_Tipo_Embalagem.Text = TbOrcamentosItens.Fields("DS_TIPO_EMBALAGEM").Value
                ' ''  =====================================================================================================
                ' ''  Atualiza Relacionamento com Produto
                ' ''  =====================================================================================================
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = TbOrcamentosItens.Fields("DS_MATERIAL").Value
                ' A NULL in any of these three columns shows an empty value after its caption.
                lbl_Produto.Text &= "  Vl. Venda Dois: " & If(IsNumeric(TbOrcamentosItens.Fields("VL_VENDA_DOIS").Value), Format(CDbl(TbOrcamentosItens.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000"), "")
                lbl_Produto.Text &= "  Vl. Custo Gerencial: " & If(IsNumeric(TbOrcamentosItens.Fields("VL_CUSTO_GERENCIAL").Value), Format(CDbl(TbOrcamentosItens.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000"), "")
                ' This line assigns with = instead of appending, so it replaces any earlier label
                ' text before the optional stock figures below are appended.
                lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(TbOrcamentosItens.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(TbOrcamentosItens.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                If Not IsDBNull(TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value) Then txt_NroItemOrdemCompra.Text = CType(TbOrcamentosItens.Fields("NR_ITEM_ORDEM_COMPRA").Value, String)
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_PEDIDO_COMPRA").Value) Then txt_NroPedidoCompra.Text = CType(TbOrcamentosItens.Fields("DS_PEDIDO_COMPRA").Value, String)

                ' Stock figures are appended only when X_Exibir_Dados_Estoque is on. An empty
                ' DataSet or an empty first table adds nothing. Permitted stock is stock minus
                ' pending orders, so 50 and 12 give 38, shown with seven decimals.
                If X_Exibir_Dados_Estoque = True Then
                    Dim dsDados As DataSet = New DataSet
                    dsDados = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
                    If dsDados.Tables.Count > 0 Then
                        If dsDados.Tables(0).Rows.Count > 0 Then
                            lbl_Estoque.Text &= "   Estoque Disponível: " & dsDados.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
                            lbl_Estoque.Text &= "   Pedidos Pendentes: " & dsDados.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString
                            lbl_Estoque.Text &= "  Estoque Permitido: " & Format(CType(dsDados.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString, Double) - CType(dsDados.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString, Double), "#,#######0.0000000")
                        End If
                    End If
                End If

                ' Formatting and the unit-price text are refreshed only after every column has
                ' been copied, so they work on the loaded values.
                Formata_Campos()

                ObterTextoValorUnitarioSt()

            Else
                ' The service view fills txt_Produto from CD_SERVICO and copies fewer columns:
                ' there is no lot, warehouse, packaging or stock data. It also writes the net
                ' total instead of the price captions.
                If TbOrcamentosItens.State = 1 Then TbOrcamentosItens.Close()
                sSql = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & Val(lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                TbOrcamentosItens.Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                Codigo_Pesquisado = 0

                sSql = String.Empty

                If IsNumeric(TbOrcamentosItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbOrcamentosItens.Fields("CD_ID").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbOrcamentosItens.Fields("CD_ITEM").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_SERVICO").Value) Then txt_Produto.Text = TbOrcamentosItens.Fields("CD_SERVICO").Value
                If IsNumeric(TbOrcamentosItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbOrcamentosItens.Fields("NR_QUANTIDADE").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbOrcamentosItens.Fields("VL_UNITARIO").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = TbOrcamentosItens.Fields("VL_TOTAL").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = TbOrcamentosItens.Fields("CD_TABELA_PRECO").Value
                If IsNumeric(TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then Cod_Tabela_Preco_Validar = TbOrcamentosItens.Fields("CD_TABELA_PRECO_ENTIDADE").Value
                If IsDate(TbOrcamentosItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbOrcamentosItens.Fields("DT_CADASTRO").Value
                If IsDate(TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbOrcamentosItens.Fields("DT_ATUALIZACAO").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value) Then txt_VlUnitario_Moeda.Text = TbOrcamentosItens.Fields("VL_UNITARIO_MOEDA").Value
                If IsNumeric(TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value) Then ed_VlTotal_Moeda.Text = TbOrcamentosItens.Fields("VL_TOTAL_MOEDA").Value
                ''  =====================================================================================================
                ''  Atualiza Relacionamento com usuários
                ''  =====================================================================================================
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbOrcamentosItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbOrcamentosItens.Fields("DS_LOGINAT").Value
                ' ''  =====================================================================================================
                ' ''  Atualiza Relacionamento com unidades
                ' ''  =====================================================================================================
                If Not IsDBNull(TbOrcamentosItens.Fields("DS_SERVICO").Value) Then lbl_Produto.Text = TbOrcamentosItens.Fields("DS_SERVICO").Value

                If Not IsDBNull(TbOrcamentosItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbOrcamentosItens.Fields("DS_UNIDADE").Value

                ' Here the discounts are tested with IsDBNull instead of IsNumeric. The net-total
                ' conversion below uses CType on VL_TOTAL with no NULL check, so a NULL total
                ' throws and ends up in the Catch.
                If Not IsDBNull(TbOrcamentosItens.Fields("VL_DESCONTO").Value) Then txt_VlDescontoItem.Text = TbOrcamentosItens.Fields("VL_DESCONTO").Value
                If Not IsDBNull(TbOrcamentosItens.Fields("PR_DESCONTO").Value) Then txt_PrDescontoItem.Text = TbOrcamentosItens.Fields("PR_DESCONTO").Value

                ' The net value is total minus discount, so 200 - 15 gives 185. A NULL discount
                ' counts as zero.
                ed_VlTotal_Liquido_Item.Text = (CType(TbOrcamentosItens.Fields("VL_TOTAL").Value, Decimal) - If(IsDBNull(TbOrcamentosItens.Fields("VL_DESCONTO").Value), 0D, CType(TbOrcamentosItens.Fields("VL_DESCONTO").Value, Decimal)))

                Formata_Campos()

                ObterTextoValorUnitarioSt()

            End If

            ' Pairs with Loading_Inicia(False) at the top and runs after either branch.
            Call Loading_Fim(False)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            ' The focus change comes first, so txt_DescCampo gets the text of txt_Produto whenever
            ' that box is enabled.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            frm_Principal.ErrorProvider.Clear()


            ' Runs a second time after ErrorProvider is cleared, once focus and txt_DescCampo are
            ' set.
            Formata_Campos()

            ' Both ReDim results are replaced straight away by the assignments below.
            ReDim Vetor_Dados_Atual_Itens(0)
            ReDim Vetor_Dados_Anterior_Itens(0)

            ' Vetor Recebe os Dados Atual e Anterior dos campos da Tela
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            ' Assigning one array to another copies the reference, so after this line both names
            ' point to the same array built from the loaded screen.
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excessao As Exception
            Call Trata_Erros(Excessao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Comando 2 closes TbOrcamentosItens before the reset. Any other value leaves the recordset as
    ''' it was.
    ''' </summary>
    Public Sub Novo_Itens(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then
                If TbOrcamentosItens.State = 1 Then TbOrcamentosItens.Close()
            End If

            Dim Cod_Ser_Tip_Emb As Long = 0
            Dim Ds_Ser_Tip_Emb As String = ""
            ' The packaging type is captured before the reset. Text such as "12" keeps code 12 and
            ' its description, but "0" passes IsNumeric and is then not restored.
            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                Cod_Ser_Tip_Emb = txt_Tipo_Embalagem.Text
                Ds_Ser_Tip_Emb = lbl_Tipo_Embalagem.Text
            End If

            Formata_Campos()

            Controla_Botoes_Itens(1)

            ' Linha_Atual set to 0 marks that no saved line is selected while the new entry is
            ' edited.
            Linha_Atual = 0

            ' The values captured above are written back only for a positive code, after
            ' Formata_Campos and Controla_Botoes_Itens have run. Consecutive new lines therefore
            ' keep the same packaging type.
            If Cod_Ser_Tip_Emb > 0 Then
                txt_Tipo_Embalagem.Text = Cod_Ser_Tip_Emb
                lbl_Tipo_Embalagem.Text = Ds_Ser_Tip_Emb
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excessao As Exception
            ' The message includes the method name, so a failure here can be told apart from one
            ' in Localizar_Itens.
            Call Trata_Erros(Excessao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
