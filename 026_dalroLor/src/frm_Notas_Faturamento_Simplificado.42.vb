' Loads one invoice item into the editors and fills the invoice total boxes for the launch code in
' txt_Codigo, using ADO recordsets over the shared connection CnBanco. LocalizarItens copies one
' row of SEL_NOTAS_FATURAMENTO_ITENS into the item controls, passes the vendor code to
' ValidarVendedor and the picture bytes to CarregarImagemItem, then reformats the fields.
' ValoresTotaisNota sums the launch's item rows into the total boxes, then calls
' CalcularTotalMoeda and, when the code is numeric, CalculaTotaisItensTalroLix, which uses two
' helper queries for per-type and overall quantities. Every method that opens a recordset sends
' exceptions to Trata_Erros instead of rethrowing them.
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form


#Region "Métodos"

    ''' <summary>
    ''' Locks the product-entry controls and their search buttons. The unit price box is the
    ''' exception: it stays editable only while the current user's AlteraValorFaturamento flag is
    ''' true.
    ''' </summary>
    Private Sub DesabilitarCamposProduto()
        txt_Produto.Enabled = False
        txt_Produto.Enabled = False
        txt_NrQuantidade.Enabled = False
        txt_VlUnitario.Enabled = _usuario.AlteraValorFaturamento
        txt_Almoxarifado.Enabled = False
        txt_PrDesconto.Enabled = False
        txt_Lote.Enabled = False
        txt_VlDesconto_Item.Enabled = False
        ed_VlTotal_Item.Enabled = False
        btn_Produto.Enabled = False
        btn_Almoxarifado.Enabled = False
        btn_Lote.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the item of the current launch whose CD_ITEM matches codigoItem and copies its columns
    ''' into the item editors. _codigoItem and the fields change only when a row is found, so on no
    ''' match the editors keep their previous contents. CLng on txt_Codigo throws on empty or
    ''' non-numeric text, and that lands in Trata_Erros before any query runs.
    ''' </summary>
    Private Function LocalizarItens(ByVal codigoItem As Integer)
        Dim rsItens As New Recordset
        Dim where As String = ""

        Try
            ' Processes pending window messages so the form can repaint before the blocking query.
            System.Windows.Forms.Application.DoEvents()

            If Trim(codigoItem) <> "" Then
                where = " AND (CD_ITEM = " & codigoItem & ") "
            End If

            With rsItens
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' check below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim V_SQL As New StringBuilder(264)
                V_SQL.AppendLine("SELECT CD_ITEM,")
                V_SQL.AppendLine("       CD_MATERIAL,")
                V_SQL.AppendLine("       DS_MATERIAL,")
                V_SQL.AppendLine("       NR_QUANTIDADE,")
                V_SQL.AppendLine("       CD_VENDEDOR,")
                V_SQL.AppendLine("       CD_LOTE,")
                V_SQL.AppendLine("       DS_LOTE,")
                V_SQL.AppendLine("       IM_FOTO,")
                V_SQL.AppendLine("       CD_ALMOXARIFADO,")
                V_SQL.AppendLine("       DS_ALMOXARIFADO,")
                V_SQL.AppendLine("       VL_UNITARIO,")
                V_SQL.AppendLine("       VL_DESCONTO_ITEM,")
                V_SQL.AppendLine("       PR_DESCONTO,")
                V_SQL.AppendLine("       VL_UNITARIO,")
                V_SQL.AppendLine("       VL_TOTAL,")
                V_SQL.AppendLine("       DS_INFO_ADICIONAL_NFE")
                V_SQL.AppendLine("FROM SEL_NOTAS_FATURAMENTO_ITENS")
                ' The item filter is appended after the launch filter, so only rows of this launch
                ' can match.
                V_SQL.AppendLine("WHERE (CD_LANCAMENTO = " & CLng(Me.txt_Codigo.Text) & ")" & where)

                .Open(V_SQL.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                If .RecordCount > 0 Then

                    Me._codigoItem = codigoItem
                    ' Null columns become empty text (0 for the vendor), so no text box is ever
                    ' assigned DBNull.
                    Me.txt_NrQuantidade.Text = If(IsDBNull(rsItens!NR_QUANTIDADE.Value), "", rsItens!NR_QUANTIDADE.Value)
                    Me.txt_VlUnitario.Text = If(IsDBNull(rsItens!VL_UNITARIO.Value), "", rsItens!VL_UNITARIO.Value)
                    Me.txt_Lote.Text = If(IsDBNull(rsItens!CD_LOTE.Value), "", rsItens!CD_LOTE.Value)
                    ' The vendor is validated before the remaining labels are filled. A null
                    ' vendor is passed as 0.
                    Me.ValidarVendedor(If(IsDBNull(rsItens!CD_VENDEDOR.Value), 0, rsItens!CD_VENDEDOR.Value))

                    Me.lblMaterial.Text = If(IsDBNull(rsItens!DS_MATERIAL.Value), "", rsItens!DS_MATERIAL.Value)
                    Me.lblLote.Text = If(IsDBNull(rsItens!DS_LOTE.Value), "", rsItens!DS_LOTE.Value)
                    Me.txt_Almoxarifado.Text = If(IsDBNull(rsItens!CD_ALMOXARIFADO.Value), "", rsItens!CD_ALMOXARIFADO.Value)
                    Me.lblAlmoxarifado.Text = If(IsDBNull(rsItens!DS_ALMOXARIFADO.Value), "", rsItens!DS_ALMOXARIFADO.Value)
                    Me.ed_VlTotal_Item.Text = If(IsDBNull(rsItens!VL_TOTAL.Value), "", rsItens!VL_TOTAL.Value)
                    Me.txt_Produto.Text = If(IsDBNull(rsItens!CD_MATERIAL.Value), "", rsItens!CD_MATERIAL.Value)
                    Me.txt_VlDesconto_Item.Text = If(IsDBNull(rsItens!VL_DESCONTO_ITEM.Value), "", rsItens!VL_DESCONTO_ITEM.Value)
                    Me.txt_PrDesconto.Text = If(IsDBNull(rsItens!PR_DESCONTO.Value), "", rsItens!PR_DESCONTO.Value)
                    Me.txt_OBS.Text = If(IsDBNull(rsItens!DS_INFO_ADICIONAL_NFE.Value), "", rsItens!DS_INFO_ADICIONAL_NFE.Value)
                    ' The raw IM_FOTO value is passed on, DBNull included, so CarregarImagemItem
                    ' decides whether to show or clear the picture.
                    Me.CarregarImagemItem(rsItens!IM_FOTO.Value)

                End If

            End With
            rsItens.Close() : rsItens = Nothing

            ' Runs after the fields are filled, so it formats the values just loaded.
            Call Formata_Campos()

        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Shows the stored image bytes scaled to 164 by 180 pixels. A separate Bitmap copy is made
    ''' because a GDI+ image read from a stream depends on that stream, which the Using block
    ''' disposes. The previous image is disposed only after the new one is assigned, so the
    ''' PictureBox never points at a disposed image.
    ''' </summary>
    Private Sub CarregarImagemItem(ByVal campoImagem As Object)
        If Not IsDBNull(campoImagem) Then

            ' Any non-null value that is not a Byte array raises InvalidCastException here.
            Dim byteImagem As Byte() = DirectCast(campoImagem, Byte())
            Dim anterior As Image = imgProduto.Image
            Using resultante As New IO.MemoryStream(byteImagem), origem As Image = System.Drawing.Image.FromStream(resultante)

                imgProduto.Image = CType(New Bitmap(origem, New Size(164, 180)), Image)
            End Using
            Me._imagemCarregada = imgProduto.Image
            If anterior IsNot Nothing Then anterior.Dispose()
        Else
            ' A null photo clears both the PictureBox and _imagemCarregada.
            imgProduto.Image = Nothing
            Me._imagemCarregada = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Aggregates all item rows of the current launch into one row. It returns the product total,
    ''' item count, discounts, currency total, volume (capacity times quantity), ICMS, ICMS ST, IPI
    ''' and FCP ST, plus the note's own VL_TOTAL read by subquery from TBL_NOTAS_FATURAMENTO. An
    ''' empty txt_Codigo is sent as launch 0. For a launch with no items, COUNT gives 0 and the
    ''' plain SUMs give NULL, so ed_Item shows 0 and those boxes go blank.
    ''' </summary>
    Private Sub ValoresTotaisNota()
        Dim rs As New Recordset

        Try
            With rs
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim V_SQL As New System.Text.StringBuilder
                V_SQL.AppendLine("SELECT ")
                V_SQL.AppendLine("       SUM(SEL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL) As ValorProdutosTotal,")
                V_SQL.AppendLine("       COUNT(*) As TotalItens,")
                V_SQL.AppendLine("       SUM(VL_DESCONTO_ITEM) As DescTotal,")
                V_SQL.AppendLine("       SUM(VL_TOTAL_MOEDA) As ValorTotalMoeda,")
                V_SQL.AppendLine(String.Format("       (select VL_TOTAL FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}) AS ValorTotalNota, ", If(String.IsNullOrEmpty(txt_Codigo.Text), "0", CLng(txt_Codigo.Text).ToString())))
                V_SQL.AppendLine("       SUM(NR_CAPACIDADE * SEL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE) AS  VolumeTotal,")
                V_SQL.AppendLine(vbTab & "   SUM(VL_ICMS) As ValorIcms,")
                V_SQL.AppendLine(vbTab & "   SUM(VL_ICMS_SUBST) As ValorIcmsSt,")
                V_SQL.AppendLine(vbTab & "   SUM(Vl_IPI) As ValorIpi,")
                V_SQL.AppendLine(vbTab & "   SUM(VL_FCP_ST) As ValorFcpSt,")
                ' ISNULL makes these four sums show 0 instead of a blank box when no item carries
                ' a value.
                V_SQL.AppendLine("ISNULL(SUM(VL_IMPOSTO_SELETIVO), 0) AS VL_IMPOSTO_SELETIVO,")
                V_SQL.AppendLine("ISNULL(SUM(VL_IBS_MUNICIPAL), 0) AS VL_IBS_MUNICIPAL,")
                V_SQL.AppendLine("ISNULL(SUM(VL_IBS_ESTADUAL), 0) AS VL_IBS_ESTADUAL,")
                V_SQL.AppendLine("ISNULL(SUM(VL_CBS), 0) AS VL_CBS")
                V_SQL.AppendLine("FROM SEL_NOTAS_FATURAMENTO_ITENS")
                V_SQL.AppendLine(String.Format("WHERE (SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0})", If(String.IsNullOrEmpty(txt_Codigo.Text), "0", CLng(txt_Codigo.Text).ToString())))

                .Open(V_SQL.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                ' An aggregate query without GROUP BY always yields exactly one row, so this check
                ' passes even for a launch with no items.
                If .RecordCount > 0 Then
                    Me.ed_TotalVl_Produtos.Text = If(IsDBNull(rs!ValorProdutosTotal.Value), "", rs!ValorProdutosTotal.Value)
                    Me.ed_Item.Text = If(IsDBNull(rs!TotalItens.Value), "", rs!TotalItens.Value)
                    Me.ed_TotalVolumes.Text = If(IsDBNull(rs!VolumeTotal.Value), "", rs!VolumeTotal.Value)
                    Me.ed_DescTotal.Text = If(IsDBNull(rs!DescTotal.Value), "", rs!DescTotal.Value)
                    Me.ed_vlTotalNf.Text = If(IsDBNull(rs!ValorTotalNota.Value), "", rs!ValorTotalNota.Value)
                    Me.ed_icmsSt.Text = If(IsDBNull(rs!ValorIcmsSt.Value), "", rs!ValorIcmsSt.Value)
                    Me.ed_Icms.Text = If(IsDBNull(rs!ValorIcms.Value), "", rs!ValorIcms.Value)
                    Me.ed_ipi.Text = If(IsDBNull(rs!ValorIpi.Value), "", rs!ValorIpi.Value)
                    Me.ed_fcpSt.Text = If(IsDBNull(rs!ValorFcpSt.Value), "", rs!ValorFcpSt.Value)

                    ed_ValorImpostoSeletivo.Text = If(IsDBNull(Rs.Fields("VL_IMPOSTO_SELETIVO").Value), "", Rs.Fields("VL_IMPOSTO_SELETIVO").Value)
                    ed_ValorIbsMunicipal.Text = If(IsDBNull(Rs.Fields("VL_IBS_MUNICIPAL").Value), "", Rs.Fields("VL_IBS_MUNICIPAL").Value)
                    ed_ValorIbsEstadual.Text = If(IsDBNull(Rs.Fields("VL_IBS_ESTADUAL").Value), "", Rs.Fields("VL_IBS_ESTADUAL").Value)
                    ed_ValorCbs.Text = If(IsDBNull(Rs.Fields("VL_CBS").Value), "", Rs.Fields("VL_CBS").Value)

                End If
            End With

            rs.Close() : rs = Nothing
            ' These follow-up steps run only after the query succeeded. The per-type totals are
            ' skipped unless txt_Codigo is numeric, because the method takes an Integer.
            CalcularTotalMoeda()
            If IsNumeric(txt_Codigo.Text) Then CalculaTotaisItensTalroLix(txt_Codigo.Text)
            Call Formata_Campos()

        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the per-type and total quantity boxes only when the billing service reports at least
    ''' one output item for the launch. Otherwise the boxes keep whatever they held before.
    ''' </summary>
    Private Sub CalculaTotaisItensTalroLix(ByVal codigoLancamento As Integer)

        If _buscarFaturamentoServico.ObterNotasSaidaItens(codigoLancamento).Count > 0 Then
            'Bebida
            txt_QtdBebida.Text = ObterQuantidadesProdutosTalroLix(codigoLancamento, 1)

            'Cigarro
            txt_QtdCigarro.Text = ObterQuantidadesProdutosTalroLix(codigoLancamento, 5)

            'Charuto
            txt_QtdCharuto.Text = ObterQuantidadesProdutosTalroLix(codigoLancamento, 6)

            'Fumo
            txt_QtdFumo.Text = ObterQuantidadesProdutosTalroLix(codigoLancamento, 7)

            'Qtd TOTAL
            txt_QtdTotalTalroLix.Text = ObterQuantidadeTodosItensGrid(codigoLancamento)

        End If

    End Sub

    ''' <summary>
    ''' Sums capacity times quantity for the launch's items whose NR_TIPO_PRODUTO_TALROLIX equals
    ''' tipoTalroLix. For example, two rows with capacity 0.35 and quantity 12 give 8.4. With no
    ''' matching rows the SUM is NULL and 0 is returned. After an exception the function returns the
    ''' Decimal default of 0, and the Finally closes the recordset on every path.
    ''' </summary>
    Private Function ObterQuantidadesProdutosTalroLix(ByVal codigoLancamento As Integer, ByVal tipoTalroLix As Integer) As Decimal

        Dim rs As New Recordset

        Try
            With rs
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim V_SQL As New System.Text.StringBuilder
                V_SQL.AppendLine("SELECT ")
                V_SQL.AppendLine("  SUM(NR_CAPACIDADE * SEL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE) QUANTIDADE")
                V_SQL.AppendLine("FROM SEL_NOTAS_FATURAMENTO_ITENS ")
                V_SQL.AppendLine(String.Format("WHERE (SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0}) and NR_TIPO_PRODUTO_TALROLIX = {1}", codigoLancamento, tipoTalroLix))

                .Open(V_SQL.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                If .RecordCount > 0 Then
                    Return If(IsDBNull(rs!QUANTIDADE.Value), 0, rs!QUANTIDADE.Value)
                Else
                    Return 0
                End If
            End With

        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If rs.State = 1 Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sums NR_QUANTIDADE over all items of the launch, without the capacity factor used by the
    ''' per-type totals. Three rows of quantity 12 give 36 whatever their types.
    ''' </summary>
    Private Function ObterQuantidadeTodosItensGrid(ByVal codigoLancamento As Integer) As Decimal

        Dim rs As New Recordset

        Try
            With rs
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim V_SQL As New System.Text.StringBuilder
                V_SQL.AppendLine("SELECT ")
                V_SQL.AppendLine("  SUM(SEL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE) QUANTIDADE")
                V_SQL.AppendLine("FROM SEL_NOTAS_FATURAMENTO_ITENS ")
                V_SQL.AppendLine(String.Format("WHERE (SEL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = {0})", codigoLancamento))

                .Open(V_SQL.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                If .RecordCount > 0 Then
                    Return If(IsDBNull(rs!QUANTIDADE.value), 0, rs!QUANTIDADE.value)
                Else
                    Return 0
                End If
            End With

        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If rs.State = 1 Then rs.Close()
        End Try
    End Function

#End Region

#Region "Pesquisa"

    ''' <summary>
    ''' Opens the shared entity search titled for vendors, and does nothing while no launch code is
    ''' loaded. frm_Nome is set to this form's name before Centra_Pesquisa shows the search.
    ''' </summary>
    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click

        Try

            If txt_Codigo.Text = "" Then Exit Sub

            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Validação"

    ''' <summary>
    ''' The vendor is required only when a launch code exists. With no launch the field is cleared
    ''' silently. With a launch but an empty vendor, an error icon is shown and the vendor label is
    ''' cleared. e.Cancel is never set, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If txt_Codigo.Text = "" Then
                txt_Vendedor.Text = ""
                Exit Sub
            End If

            If txt_Vendedor.Text = "" AndAlso txt_Codigo.Text <> "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If

            ' Non-empty text goes to the same ValidarVendedor check that LocalizarItens runs for a
            ' loaded item's vendor.
            ValidarVendedor(If(txt_Vendedor.Text = "", 0, txt_Vendedor.Text))
        Catch EX As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
