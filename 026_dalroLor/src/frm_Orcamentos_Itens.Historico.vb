''' <summary>
''' The history grids and the product helpers of the quotation items, as the counter quotation
''' (frm_Orcamentos_Balcao) and the order items (frm_Pedidos_Itens) have them; the client here is
''' ed_Cliente.
''' </summary>
Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Grid_Ultimos_Orcamentos(ByVal Cod_Cliente As String)
        Try
            If IsNumeric(Cod_Cliente) = False Then Exit Sub
            ' The query is skipped while the tab control is hidden.
            If tab_Principal.Visible = False Then Exit Sub

            Dim _Dts_Histo_Compras As New DataSet
            Dim _Bts_Histo_Compras As New BindingSource

            Dim _Comando As String = String.Format("SELECT top {0} DS_MATERIAL, DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS WHERE (CD_ENTIDADE = ", Funcoes.RetornarConfiguracaoRegistrosPesquisar) &
                                     Val(Cod_Cliente) &
                                     ") " &
                                     "ORDER BY DT_EMISSAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimos Orçamentos."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(_Comando, _Dts_Histo_Compras, "SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS", 0)

            _Bts_Histo_Compras.DataSource = _Dts_Histo_Compras
            _Bts_Histo_Compras.DataMember = _Dts_Histo_Compras.Tables("SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS").TableName
            dgv_Ultimos_Orcamentos.DataSource = _Bts_Histo_Compras

            If dgv_Ultimos_Orcamentos.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Ultimos_Orcamentos.Rows(0).Selected = True
            End If

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Ultima_Venda(ByVal Cod_Produto As String)
        Try
            If IsNumeric(Cod_Produto) = False Then Exit Sub
            If tab_Principal.Visible = False Then Exit Sub
            If IsNumeric(ed_Cliente.Text) = False Then Exit Sub

            Dim Sql As String
            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource

            ' Zero or less loads every matching sale; a positive count keeps only that many of the
            ' most recent ones.
            If Val(Nr_Registro_Ultimas_Vendas) <= 0 Then
                Sql = "SELECT * " &
                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                      "WHERE (CD_MATERIAL = " & Val(Cod_Produto) & ") AND (CD_ENTIDADE = " & Val(ed_Cliente.Text) & ") " &
                      "ORDER BY DS_ENTIDADE"
            Else
                Sql = "SELECT TOP " & Val(Nr_Registro_Ultimas_Vendas) & " * " &
                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                      "WHERE (CD_MATERIAL = " & Val(Cod_Produto) & ") AND (CD_ENTIDADE = " & Val(ed_Cliente.Text) & ") " &
                      "ORDER BY DT_EMISSAO DESC, DS_ENTIDADE"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Última Compra."
            Application.DoEvents()

            Set_Data_Pesquisa(Sql, Tb_Principal, "SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS", 0)

            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS").TableName

            dgv_UltimaVenda.DataSource = Bnd_Principal

            If dgv_UltimaVenda.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_UltimaVenda.Rows(0).Selected = True
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the material search that saves the chosen materials as items (the setting to save
    ''' items from the search); the caller has set frm_Nome.
    ''' </summary>
    Private Sub PesquisarMateriaisGravarItens()
        Try
            Centra_Pesquisa(My.Forms.frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Empties the quantity and value fields of the item when no product is left in it.</summary>
    Private Sub LimparCamposValores()
        txt_NrQuantidade.Text = ""
        txt_VlUnitario.Text = ""
        txt_PrDesconto.Text = ""
        txt_VlDesconto.Text = ""
        ed_VlTotal.Text = ""
        lbl_Unidade.Text = ""
    End Sub

    ''' <summary>
    ''' Enables the lot fields for a product with lot control and proposes its lot for this
    ''' quotation; other products get the lot fields disabled.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object)

        Dim codigoOrcamento As Integer
        Integer.TryParse(ed_Orcamento.Text, codigoOrcamento)

        Dim codProduto As Integer = VerificarCodigoBarras(txt_Produto.Text)

        If _loteServico.UsaControleLote(codProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True

            Dim codLote As Integer = _loteServico.ObterIndicacaoCodigoLote(codProduto, codigoOrcamento, Nothing, False)
            txt_Lote.Text = If(codLote > 0, codLote, "")
        Else
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False

            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>Opens the material search; the chosen material comes back into txt_Produto.</summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
