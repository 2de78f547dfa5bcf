' Lets the user drill down a production order's bill of materials one level at a time and back up
' again, then validate stock or generate the cascade of orders. dgv_Produtos_Produzido holds the
' material currently treated as produced, and dgv_Detalhamento lists its components. Each
' drill-down step records a material-to-parent link in TMP_ORDEM_PRODUCAO_CASCATA, keyed by user,
' company, branch and the order code in txt_Codigo. Going back reads those links to rebuild the
' previous level. Every query needs txt_Codigo to hold an integer, because CInt throws otherwise.
Imports ADODB
Imports Mivorio.Empresarial.BD
Partial Public Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so every call on it is late-bound and resolved only at run time.
    ''' </summary>
    Dim _ordemProducaoServico As Object

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        ' Components that buscarItensProduto flagged "Não" have no technical sheet below them, so
        ' there is nothing to drill into.
        If dgv_Detalhamento.CurrentRow Is Nothing OrElse dgv_Detalhamento.CurrentRow.Cells("FICHA_TECNICA").Value = "Não" Then
            Exit Sub
        End If

        ' The parent is read from the produced grid before that grid is cleared further down.
        Dim codigoProdutoPai = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value
        Dim sql As String = ""
        Dim Consulta As Recordset = New Recordset
        With Consulta
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' The filter includes CD_MATERIAL_PAI, so the same component reached under two different
        ' parents gets two separate link rows.
        sql = "SELECT * FROM DBO.TMP_ORDEM_PRODUCAO_CASCATA "
        sql = sql & "WHERE CD_MATERIAL = " & CInt(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value)
        sql = sql & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario
        sql = sql & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
        sql = sql & " AND CD_FILIAL = " & Variaveis.Codigo_Filial
        sql = sql & " AND CD_ENTRADA = " & CInt(txt_Codigo.Text)
        sql = sql & " AND CD_MATERIAL_PAI = " & CInt(codigoProdutoPai)
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Consulta, sql)
        sql = String.Empty
        ' Inserting only when no row exists means drilling into the same component again under the
        ' same parent adds no duplicate link.
        If Consulta.RecordCount < 1 Then
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_ORDEM_PRODUCAO_CASCATA (CD_USUARIO,           CD_ENTRADA,               CD_ITEM,                                                       CD_EMPRESA,             CD_FILIAL,            CD_MATERIAL,                                           CD_MATERIAL_PAI)SELECT                                    " & Variaveis.Codigo_Usuario & ", " & CInt(txt_Codigo.Text) & ", " & CInt(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value) & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & CInt(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value) & ", " & CInt(codigoProdutoPai))
        End If
        Consulta.Close()

        Dim CdItem = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
        Dim CdProduto = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
        Dim DsProduto = dgv_Detalhamento.CurrentRow.Cells("DS_MATERIAL").Value
        Dim QtdItem As Decimal = dgv_Detalhamento.CurrentRow.Cells("NR_QUANTIDADE_APONTADA").Value
        Dim VlCusto = dgv_Detalhamento.CurrentRow.Cells("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value
        ' The chosen component replaces the produced row and becomes the new level, which the back
        ' button can then leave.
        dgv_Produtos_Produzido.Rows.Clear()
        AdicionarProdutoProduzido(codigoProdutoPai, CdItem, CdProduto, DsProduto, QtdItem, VlCusto)
        btnVoltar.Visible = True

    End Sub
    ''' <summary>
    ''' Fills the detail grid with the current produced material's components, scaled by quantidade.
    ''' When the material has a technical sheet, its lines are used; otherwise the order's
    ''' consumption records for txt_Codigo are used. For example, quantidade 3 with a sheet line of
    ''' 2.5 units costing 4 gives 7.5 units and 12 in cost.
    ''' </summary>
    Private Sub buscarItensProduto(quantidade As Decimal)

        ' With no produced row, CurrentRow would be Nothing, so nothing is loaded and the detail
        ' grid keeps its contents.
        If dgv_Produtos_Produzido.Rows.Count > 0 Then
            Dim ListaConsumo As List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            ListaConsumo = New System.Collections.Generic.List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)

            Dim ListaFichaTecnica As List(Of Tabelas.Materiais.MateriaisFichaTecnica)
            Dim ListaFichaTecnica2 As List(Of Tabelas.Materiais.MateriaisFichaTecnica)
            ListaFichaTecnica = New System.Collections.Generic.List(Of Tabelas.Materiais.MateriaisFichaTecnica)
            ListaFichaTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value)
            ListaFichaTecnica2 = New System.Collections.Generic.List(Of Tabelas.Materiais.MateriaisFichaTecnica)

            dgv_Detalhamento.Rows.Clear()
            If ListaFichaTecnica.Count > 0 Then


                For Each FichaTecnicaAtual In ListaFichaTecnica

                    ' Used only to test whether this component has a sheet of its own, which sets
                    ' the "Sim"/"Não" flag that double-click checks.
                    ListaFichaTecnica2 = _ordemProducaoServico.BuscarMateriasFichaTecnica(FichaTecnicaAtual.CodigoMaterialFichaTecnica)

                    AdicionarMateriaisConsumo(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value,
                                              FichaTecnicaAtual.CodigoItem,
                                              FichaTecnicaAtual.CodigoMaterialFichaTecnica,
                                              _ordemProducaoServico.BuscarMaterial(FichaTecnicaAtual.CodigoMaterialFichaTecnica).Descricao,
                                              IIf(ListaFichaTecnica2.Count > 0, "Sim", "Não"),
                                              quantidade * FichaTecnicaAtual.NumeroQuantidade,
                                              quantidade * FichaTecnicaAtual.ValorCusto,
                                              FichaTecnicaAtual.Codigo)
                Next
            Else
                ' The order code is passed as the raw text of txt_Codigo.
                ListaConsumo = _ordemProducaoServico.BuscarOrdemProducaoConsumo(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value, txt_Codigo.Text)

                For Each itemConsumo In ListaConsumo
                    ListaFichaTecnica2 = _ordemProducaoServico.BuscarMateriasFichaTecnica(itemConsumo.CodigoMaterial)
                    AdicionarMateriaisConsumo(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value,
                  itemConsumo.CodigoItem,
                  itemConsumo.CodigoMaterial,
                                          _ordemProducaoServico.BuscarMaterial(itemConsumo.CodigoMaterial).Descricao,
                                          IIf(ListaFichaTecnica2.Count > 0, "Sim", "Não"),
                                          quantidade * itemConsumo.NumeroQuantidadeApontada,
                                          quantidade * itemConsumo.ValorTotalQuantidadeApontada,
                                          itemConsumo.Codigo)
                Next
            End If

        End If


    End Sub
    Private Sub btnVoltar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoltar.Click
        btnVoltar.Visible = False
        ' Rebuilds the level above the current produced material from the recorded links.
        ConsultaItensDatatable(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value)
    End Sub
    ''' <summary>
    ''' Shows the material codigoPai as the produced row and decides whether another level exists
    ''' above it. codigoProduto is the material being left.
    ''' </summary>
    Private Sub BuscarProdutoPai(codigoProduto As Integer, codigoPai As Integer)
        Dim ObjetoMaterialPai = New Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica
        ObjetoMaterialPai = _ordemProducaoServico.BuscarProdutoPai(codigoPai)

        Dim quantidadeApontada As Decimal = 0

        dgv_Produtos_Produzido.Rows.Clear()

        ' With no parent record, or when the record points to codigoPai itself, the level is
        ' treated as the top, so the order's produced quantity is used instead of a per-unit sheet
        ' quantity.
        If ObjetoMaterialPai Is Nothing OrElse codigoPai = ObjetoMaterialPai.CodigoMaterial Then
            quantidadeApontada = _quantidadeProduzidaOP
        Else
            quantidadeApontada = ObjetoMaterialPai.NumeroQuantidade
        End If


        ' When no parent record is found, the produced grid stays empty after the clear above.
        If ObjetoMaterialPai IsNot Nothing Then
            AdicionarProdutoProduzido(codigoPai, ObjetoMaterialPai.CodigoItem.ToString, ObjetoMaterialPai.CodigoMaterial, _ordemProducaoServico.BuscarMaterial(ObjetoMaterialPai.CodigoMaterial).Descricao, quantidadeApontada, ObjetoMaterialPai.ValorCusto.ToString)

        End If
        Dim sql As String = ""
        Dim Consulta As Recordset = New Recordset
        With Consulta
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' Looks up the link recorded for codigoPai to see whether a level sits above it.
        sql = "SELECT * FROM DBO.TMP_ORDEM_PRODUCAO_CASCATA "
        sql = sql & "WHERE CD_MATERIAL = " & codigoPai
        sql = sql & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario
        sql = sql & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
        sql = sql & " AND CD_FILIAL = " & Variaveis.Codigo_Filial
        sql = sql & " AND CD_ENTRADA = " & CInt(txt_Codigo.Text)
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Consulta, sql)
        sql = String.Empty

        ' For the chain A to B to C, going back from C shows B, and B's link to A differs from C,
        ' so back stays visible. Going back from B shows A, which has no link row, so back is
        ' hidden.
        If Consulta.RecordCount > 0 Then
            If Consulta.Fields("CD_MATERIAL_PAI").Value IsNot Nothing Then
                If Consulta.Fields("CD_MATERIAL_PAI").Value <> codigoProduto Then
                    btnVoltar.Visible = True
                Else
                    btnVoltar.Visible = False
                End If
            Else
                btnVoltar.Visible = False
            End If

        Else
            btnVoltar.Visible = False
        End If
        Consulta.Close()
    End Sub
    ''' <summary>
    ''' Only the first matching link row is read, because the query does not filter by parent.
    ''' </summary>
    Private Sub ConsultaItensDatatable(codigoPoduto As Integer)
        Dim sql As String = ""
        Dim Consulta As Recordset = New Recordset
        With Consulta
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        sql = "SELECT * FROM DBO.TMP_ORDEM_PRODUCAO_CASCATA "
        sql = sql & "WHERE CD_MATERIAL = " & codigoPoduto
        sql = sql & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario
        sql = sql & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
        sql = sql & " AND CD_FILIAL = " & Variaveis.Codigo_Filial
        sql = sql & " AND CD_ENTRADA = " & CInt(txt_Codigo.Text)
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Consulta, sql)
        sql = String.Empty

        ' Without a recorded link, the material is taken to be the order's top product, so the
        ' order's own produced product is reloaded through BuscarProdutoProduzido.
        If Consulta.RecordCount > 0 Then
            If Consulta.Fields("CD_MATERIAL_PAI").Value IsNot Nothing Then
                BuscarProdutoPai(codigoPoduto, Consulta.Fields("CD_MATERIAL_PAI").Value)
            Else
                BuscarProdutoProduzido(txt_Codigo.Text, 0)
            End If
        Else
            BuscarProdutoProduzido(txt_Codigo.Text, 0)
            btnVoltar.Visible = False
        End If
        Consulta.Close()
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        ' A failed stock check does not block generation. It only changes the question the user
        ' must confirm.
        If ValidarQuantidades() = False Then
            If MessageBox.Show("Existem itens sem estoque suficiente para produção, verifique!" & vbNewLine &
                   "Deseja gerar as ordens em cascata?", "Atenção!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        Else
            If MessageBox.Show("Deseja gerar todas as ordens em cascata?", "Atenção!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If
        frm_Principal.st_Status.Text = "Aguarde... Gerand Ordens em cascata."
        ' DoEvents repaints the status bar before the call below runs on the UI thread.
        Application.DoEvents()
        GerarOrdensCasacata()
        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()
    End Sub

    Private Sub btn_Executar_Verificacao_Click(sender As Object, e As EventArgs) Handles btn_Executar_Verificacao.Click
        ' Nothing is shown when validation passes. The status reset and repaint happen before the
        ' modal question appears.
        If Not ValidarQuantidades() Then
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            If MessageBox.Show("Existem itens de Ordens de Produção e/ou itens de Fichas de Consumo com quantidades insuficientes." & vbNewLine &
                           "Deseja visualizar as quantidades de forma expandida?",
                           "Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                CarregarVisaoExpandida()
            End If
        End If
    End Sub

    Private Sub CarregarVisaoExpandida()
        Dim form As New frm_Ordem_Producao_Cascata_Visao_Expandida()
        ' The order code is copied before the new form's loader runs, so that loader sees the same
        ' order.
        form.txt_Codigo.Text = txt_Codigo.Text
        form.Show()
        form.WindowState = FormWindowState.Maximized
        form.CarregarVisaoExpandida()
    End Sub
End Class
